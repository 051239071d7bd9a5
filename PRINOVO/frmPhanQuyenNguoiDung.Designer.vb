Partial Class frmPhanQuyenNguoiDung
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
    Friend WithEvents lblNhom As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    Public WithEvents cmdAddAll As System.Windows.Forms.Button
    Public WithEvents cmdRemoveAll As System.Windows.Forms.Button
    Public WithEvents lvRightsAvaible As System.Windows.Forms.ListView
    Public WithEvents lvQuyen As System.Windows.Forms.ListView
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox
        Me.lblNhom = New System.Windows.Forms.Label
        Me.lvRightsAvaible = New System.Windows.Forms.ListView
        Me.lvQuyen = New System.Windows.Forms.ListView
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.cmdAddAll = New System.Windows.Forms.Button
        Me.cmdRemoveAll = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(441, 325)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Dừng"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(353, 325)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&Nhận"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(528, 325)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 6
        Me.cmdNone.Text = "Dừng 1"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(8, 326)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 7
        Me.cmdPrint.Text = "&In"
        '
        'cboNguoiDung
        '
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung.Location = New System.Drawing.Point(60, 6)
        Me.cboNguoiDung.Name = "cboNguoiDung"
        Me.cboNguoiDung.Size = New System.Drawing.Size(218, 24)
        Me.cboNguoiDung.TabIndex = 8
        '
        'lblNhom
        '
        Me.lblNhom.AutoSize = True
        Me.lblNhom.Location = New System.Drawing.Point(9, 8)
        Me.lblNhom.Name = "lblNhom"
        Me.lblNhom.Size = New System.Drawing.Size(34, 19)
        Me.lblNhom.TabIndex = 9
        Me.lblNhom.Text = "User"
        '
        'lvRightsAvaible
        '
        Me.lvRightsAvaible.FullRowSelect = True
        Me.lvRightsAvaible.GridLines = True
        Me.lvRightsAvaible.Location = New System.Drawing.Point(9, 66)
        Me.lvRightsAvaible.Name = "lvRightsAvaible"
        Me.lvRightsAvaible.Size = New System.Drawing.Size(265, 244)
        Me.lvRightsAvaible.TabIndex = 41
        Me.lvRightsAvaible.View = System.Windows.Forms.View.Details
        '
        'lvQuyen
        '
        Me.lvQuyen.FullRowSelect = True
        Me.lvQuyen.GridLines = True
        Me.lvQuyen.Location = New System.Drawing.Point(342, 66)
        Me.lvQuyen.Name = "lvQuyen"
        Me.lvQuyen.Size = New System.Drawing.Size(265, 244)
        Me.lvQuyen.TabIndex = 42
        Me.lvQuyen.View = System.Windows.Forms.View.Details
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 19)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Danh sách các quyền"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(342, 6)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(265, 24)
        Me.txtDescription.TabIndex = 44
        Me.txtDescription.Text = ""
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(288, 9)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(39, 19)
        Me.lblDescription.TabIndex = 45
        Me.lblDescription.Text = "Mô tả"
        '
        'cmdAdd
        '
        Me.cmdAdd.Enabled = False
        Me.cmdAdd.Location = New System.Drawing.Point(289, 100)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(37, 25)
        Me.cmdAdd.TabIndex = 46
        Me.cmdAdd.Text = ">"
        '
        'cmdRemove
        '
        Me.cmdRemove.Enabled = False
        Me.cmdRemove.Location = New System.Drawing.Point(289, 215)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(37, 25)
        Me.cmdRemove.TabIndex = 47
        Me.cmdRemove.Text = "<"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.Enabled = False
        Me.cmdAddAll.Location = New System.Drawing.Point(289, 129)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(37, 25)
        Me.cmdAddAll.TabIndex = 48
        Me.cmdAddAll.Text = ">>"
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Enabled = False
        Me.cmdRemoveAll.Location = New System.Drawing.Point(289, 245)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(37, 25)
        Me.cmdRemoveAll.TabIndex = 49
        Me.cmdRemoveAll.Text = "<<"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(342, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 19)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Các quyền đã có"
        '
        'frmPhanQuyenNguoiDung
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(616, 357)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNhom)
        Me.Controls.Add(Me.cmdRemoveAll)
        Me.Controls.Add(Me.cmdAddAll)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.lvQuyen)
        Me.Controls.Add(Me.lvRightsAvaible)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPhanQuyenNguoiDung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmPhanQuyenNguoiDung"
        Me.ResumeLayout(False)

    End Sub

End Class
