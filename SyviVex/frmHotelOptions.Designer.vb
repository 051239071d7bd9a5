Option Strict Off
Option Explicit On 

Partial Friend Class frmHotelOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblTen As System.Windows.Forms.Label
    Public WithEvents txtTen As System.Windows.Forms.TextBox
    Friend WithEvents lblGiaTri As System.Windows.Forms.Label
    Public WithEvents txtGiaTri As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblMa = New System.Windows.Forms.Label
        Me.txtMa = New System.Windows.Forms.TextBox
        Me.lblTen = New System.Windows.Forms.Label
        Me.txtTen = New System.Windows.Forms.TextBox
        Me.lblGiaTri = New System.Windows.Forms.Label
        Me.txtGiaTri = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(284, 152)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(192, 152)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(374, 152)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 7
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.Enabled = False
        Me.cmdPrint.Location = New System.Drawing.Point(34, 162)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 8
        Me.cmdPrint.Text = "&In"
        Me.cmdPrint.Visible = False
        '
        'lblMa
        '
        Me.lblMa.AutoSize = True
        Me.lblMa.Location = New System.Drawing.Point(16, 12)
        Me.lblMa.Name = "lblMa"
        Me.lblMa.Size = New System.Drawing.Size(38, 19)
        Me.lblMa.TabIndex = 3
        Me.lblMa.Text = "Code"
        '
        'txtMa
        '
        Me.txtMa.Location = New System.Drawing.Point(68, 10)
        Me.txtMa.MaxLength = 10
        Me.txtMa.Name = "txtMa"
        Me.txtMa.TabIndex = 2
        Me.txtMa.Text = "txtMa"
        '
        'lblTen
        '
        Me.lblTen.AutoSize = True
        Me.lblTen.Location = New System.Drawing.Point(16, 40)
        Me.lblTen.Name = "lblTen"
        Me.lblTen.Size = New System.Drawing.Size(42, 19)
        Me.lblTen.TabIndex = 4
        Me.lblTen.Text = "Name"
        '
        'txtTen
        '
        Me.txtTen.Location = New System.Drawing.Point(68, 38)
        Me.txtTen.MaxLength = 50
        Me.txtTen.Name = "txtTen"
        Me.txtTen.Size = New System.Drawing.Size(386, 23)
        Me.txtTen.TabIndex = 3
        Me.txtTen.Text = "txtTen"
        '
        'lblGiaTri
        '
        Me.lblGiaTri.AutoSize = True
        Me.lblGiaTri.Location = New System.Drawing.Point(16, 68)
        Me.lblGiaTri.Name = "lblGiaTri"
        Me.lblGiaTri.Size = New System.Drawing.Size(40, 19)
        Me.lblGiaTri.TabIndex = 5
        Me.lblGiaTri.Text = "Value"
        '
        'txtGiaTri
        '
        Me.txtGiaTri.Location = New System.Drawing.Point(68, 66)
        Me.txtGiaTri.MaxLength = 30
        Me.txtGiaTri.Name = "txtGiaTri"
        Me.txtGiaTri.TabIndex = 4
        Me.txtGiaTri.Text = "txtGiaTri"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(16, 108)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(53, 19)
        Me.lblGhiChu.TabIndex = 6
        Me.lblGhiChu.Text = "Remark"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(68, 97)
        Me.txtGhiChu.MaxLength = 100
        Me.txtGhiChu.Multiline = True
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(386, 40)
        Me.txtGhiChu.TabIndex = 5
        Me.txtGhiChu.Text = "txtGhiChu"
        '
        'frmHotelOptions
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(464, 185)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtTen)
        Me.Controls.Add(Me.lblTen)
        Me.Controls.Add(Me.txtGiaTri)
        Me.Controls.Add(Me.lblGiaTri)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHotelOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmHotelOptions"
        Me.ResumeLayout(False)

    End Sub

End Class
