<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThoiGianTruyNhap
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Public WithEvents cboUserName As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblLogIn As System.Windows.Forms.Label
    Public WithEvents txtLogIn As System.Windows.Forms.TextBox
    Friend WithEvents lblLogOut As System.Windows.Forms.Label
    Public WithEvents txtLogOut As System.Windows.Forms.TextBox
    Friend WithEvents lblCacHanhDong As System.Windows.Forms.Label
    Public WithEvents lvCacHanhDong As System.Windows.Forms.ListView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblUserName = New System.Windows.Forms.Label
        Me.cboUserName = New System.Windows.Forms.ComboBox
        Me.lblLogIn = New System.Windows.Forms.Label
        Me.txtLogIn = New System.Windows.Forms.TextBox
        Me.lblLogOut = New System.Windows.Forms.Label
        Me.txtLogOut = New System.Windows.Forms.TextBox
        Me.lblCacHanhDong = New System.Windows.Forms.Label
        Me.lvCacHanhDong = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(369, 147)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Bá qua"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(285, 147)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&NhËn"
        '
        'cmdNone
        '
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(453, 147)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Dõng"
        '
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 147)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&In"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(37, 42)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(87, 19)
        Me.lblUserName.Text = "UserName"
        '
        'cboUserName
        '
        Me.cboUserName.Location = New System.Drawing.Point(147, 40)
        Me.cboUserName.Name = "cboUserName"
        Me.cboUserName.Size = New System.Drawing.Size(116, 23)
        Me.cboUserName.TabIndex = 2
        Me.cboUserName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUserName.Text = "cboUserName"
        '
        'lblLogIn
        '
        Me.lblLogIn.AutoSize = True
        Me.lblLogIn.Location = New System.Drawing.Point(37, 74)
        Me.lblLogIn.Name = "lblLogIn"
        Me.lblLogIn.Size = New System.Drawing.Size(87, 19)
        Me.lblLogIn.Text = "LogIn"
        '
        'txtLogIn
        '
        Me.txtLogIn.Location = New System.Drawing.Point(147, 72)
        Me.txtLogIn.MaxLength = 15
        Me.txtLogIn.Name = "txtLogIn"
        Me.txtLogIn.Size = New System.Drawing.Size(116, 23)
        Me.txtLogIn.TabIndex = 3
        Me.txtLogIn.Text = "txtLogIn"
        '
        'lblLogOut
        '
        Me.lblLogOut.AutoSize = True
        Me.lblLogOut.Location = New System.Drawing.Point(37, 106)
        Me.lblLogOut.Name = "lblLogOut"
        Me.lblLogOut.Size = New System.Drawing.Size(87, 19)
        Me.lblLogOut.Text = "LogOut"
        '
        'txtLogOut
        '
        Me.txtLogOut.Location = New System.Drawing.Point(147, 104)
        Me.txtLogOut.MaxLength = 15
        Me.txtLogOut.Name = "txtLogOut"
        Me.txtLogOut.Size = New System.Drawing.Size(116, 23)
        Me.txtLogOut.TabIndex = 4
        Me.txtLogOut.Text = "txtLogOut"
        '
        'lblCacHanhDong
        '
        Me.lblCacHanhDong.AutoSize = True
        Me.lblCacHanhDong.Location = New System.Drawing.Point(290, 10)
        Me.lblCacHanhDong.Name = "lblCacHanhDong"
        Me.lblCacHanhDong.Size = New System.Drawing.Size(87, 19)
        Me.lblCacHanhDong.Text = "CacHanhDong"
        '
        'lvCacHanhDong
        '
        Me.lvCacHanhDong.FullRowSelect = True
        Me.lvCacHanhDong.GridLines = True
        Me.lvCacHanhDong.Location = New System.Drawing.Point(290, 40)
        Me.lvCacHanhDong.Name = " lvCacHanhDong"
        Me.lvCacHanhDong.Size = New System.Drawing.Size(50, 50)
        Me.lvCacHanhDong.TabIndex = 5
        Me.lvCacHanhDong.View = System.Windows.Forms.View.Details
        '
        'frmThoiGianTruyNhap
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 194)
        Me.Controls.Add(Me.cboUserName)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.txtLogIn)
        Me.Controls.Add(Me.lblLogIn)
        Me.Controls.Add(Me.txtLogOut)
        Me.Controls.Add(Me.lblLogOut)
        Me.Controls.Add(Me.lvCacHanhDong)
        Me.Controls.Add(Me.lblCacHanhDong)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmThoiGianTruyNhap"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmThoiGianTruyNhap"
        Me.ResumeLayout(False)

    End Sub

End Class
