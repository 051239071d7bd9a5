Partial Class frmTaiKhoanGiamTru
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdNone As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Friend WithEvents lblParentOwners As System.Windows.Forms.Label
	Public WithEvents txtParentOwners As System.Windows.Forms.TextBox
	Friend WithEvents lblFlagType As System.Windows.Forms.Label
	Public WithEvents txtFlagType As System.Windows.Forms.TextBox
	Friend WithEvents lblMa As System.Windows.Forms.Label
	Public WithEvents txtMa As System.Windows.Forms.TextBox
	Friend WithEvents lblTen As System.Windows.Forms.Label
	Public WithEvents txtTen As System.Windows.Forms.TextBox
	Friend WithEvents lblGhiChu As System.Windows.Forms.Label
	Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
	Friend WithEvents lblStatus As System.Windows.Forms.Label
	Public WithEvents txtStatus As System.Windows.Forms.TextBox
	Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
	Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
	Friend WithEvents lblCapDo As System.Windows.Forms.Label
	Public WithEvents txtCapDo As System.Windows.Forms.TextBox
	Friend WithEvents lblTGTN As System.Windows.Forms.Label
	Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.lblParentOwners = New System.Windows.Forms.Label
		Me.txtParentOwners = New System.Windows.Forms.TextBox
		Me.lblFlagType = New System.Windows.Forms.Label
		Me.txtFlagType = New System.Windows.Forms.TextBox
		Me.lblMa = New System.Windows.Forms.Label
		Me.txtMa = New System.Windows.Forms.TextBox
		Me.lblTen = New System.Windows.Forms.Label
		Me.txtTen = New System.Windows.Forms.TextBox
		Me.lblGhiChu = New System.Windows.Forms.Label
		Me.txtGhiChu = New System.Windows.Forms.TextBox
		Me.lblStatus = New System.Windows.Forms.Label
		Me.txtStatus = New System.Windows.Forms.TextBox
		Me.lblNguoiDung = New System.Windows.Forms.Label
		Me.cboNguoiDung = New System.Windows.Forms.ComboBox
		Me.lblCapDo = New System.Windows.Forms.Label
		Me.txtCapDo = New System.Windows.Forms.TextBox
		Me.lblTGTN = New System.Windows.Forms.Label
		Me.txtTGTN = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(378, 154)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "&Bỏ qua"
		'
		'cmdOk
		'
		Me.cmdOk.Location = New System.Drawing.Point(258, 154)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(80, 25)
		Me.cmdOk.TabIndex = 4
		Me.cmdOk.Text = "&Nhận"
		'
		'cmdNone
		'
		Me.cmdNone.Location = New System.Drawing.Point(466, 154)
		Me.cmdNone.Name = "cmdNone"
		Me.cmdNone.Size = New System.Drawing.Size(80, 25)
		Me.cmdNone.TabIndex = 12
		Me.cmdNone.Text = "&Dừng"
		'
		'cmdPrint
		'
		Me.cmdPrint.Enabled = False
		Me.cmdPrint.Location = New System.Drawing.Point(32, 200)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
		Me.cmdPrint.TabIndex = 13
		Me.cmdPrint.Text = "&In"
		Me.cmdPrint.Visible = False
		'
		'lblParentOwners
		'
		Me.lblParentOwners.AutoSize = True
		Me.lblParentOwners.Location = New System.Drawing.Point(232, 76)
		Me.lblParentOwners.Name = "lblParentOwners"
		Me.lblParentOwners.Size = New System.Drawing.Size(93, 19)
		Me.lblParentOwners.TabIndex = 3
		Me.lblParentOwners.Text = "ParentOwners"
		'
		'txtParentOwners
		'
		Me.txtParentOwners.Location = New System.Drawing.Point(358, 76)
		Me.txtParentOwners.MaxLength = 30
		Me.txtParentOwners.Name = "txtParentOwners"
		Me.txtParentOwners.Size = New System.Drawing.Size(116, 23)
		Me.txtParentOwners.TabIndex = 2
		Me.txtParentOwners.Text = "txtParentOwners"
		Me.txtParentOwners.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblFlagType
		'
		Me.lblFlagType.AutoSize = True
		Me.lblFlagType.Location = New System.Drawing.Point(24, 72)
		Me.lblFlagType.Name = "lblFlagType"
		Me.lblFlagType.Size = New System.Drawing.Size(62, 19)
		Me.lblFlagType.TabIndex = 4
		Me.lblFlagType.Text = "FlagType"
		'
		'txtFlagType
		'
		Me.txtFlagType.Location = New System.Drawing.Point(92, 70)
		Me.txtFlagType.MaxLength = 30
		Me.txtFlagType.Name = "txtFlagType"
		Me.txtFlagType.Size = New System.Drawing.Size(116, 23)
		Me.txtFlagType.TabIndex = 3
		Me.txtFlagType.Text = "txtFlagType"
		Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblMa
		'
		Me.lblMa.AutoSize = True
		Me.lblMa.Location = New System.Drawing.Point(14, 6)
		Me.lblMa.Name = "lblMa"
		Me.lblMa.Size = New System.Drawing.Size(24, 19)
		Me.lblMa.TabIndex = 5
		Me.lblMa.Text = "Ma"
		'
		'txtMa
		'
		Me.txtMa.Location = New System.Drawing.Point(46, 4)
		Me.txtMa.MaxLength = 10
		Me.txtMa.Name = "txtMa"
		Me.txtMa.Size = New System.Drawing.Size(116, 23)
		Me.txtMa.TabIndex = 4
		Me.txtMa.Text = "txtMa"
		'
		'lblTen
		'
		Me.lblTen.AutoSize = True
		Me.lblTen.Location = New System.Drawing.Point(174, 4)
		Me.lblTen.Name = "lblTen"
		Me.lblTen.Size = New System.Drawing.Size(29, 19)
		Me.lblTen.TabIndex = 6
		Me.lblTen.Text = "Ten"
		'
		'txtTen
		'
		Me.txtTen.Location = New System.Drawing.Point(244, 4)
		Me.txtTen.MaxLength = 100
		Me.txtTen.Name = "txtTen"
		Me.txtTen.Size = New System.Drawing.Size(116, 23)
		Me.txtTen.TabIndex = 5
		Me.txtTen.Text = "txtTen"
		'
		'lblGhiChu
		'
		Me.lblGhiChu.AutoSize = True
		Me.lblGhiChu.Location = New System.Drawing.Point(16, 38)
		Me.lblGhiChu.Name = "lblGhiChu"
		Me.lblGhiChu.Size = New System.Drawing.Size(52, 19)
		Me.lblGhiChu.TabIndex = 7
		Me.lblGhiChu.Text = "GhiChu"
		'
		'txtGhiChu
		'
		Me.txtGhiChu.Location = New System.Drawing.Point(80, 38)
		Me.txtGhiChu.MaxLength = 100
		Me.txtGhiChu.Multiline = True
		Me.txtGhiChu.Name = "txtGhiChu"
		Me.txtGhiChu.Size = New System.Drawing.Size(116, 23)
		Me.txtGhiChu.TabIndex = 6
		Me.txtGhiChu.Text = "txtGhiChu"
		'
		'lblStatus
		'
		Me.lblStatus.AutoSize = True
		Me.lblStatus.Location = New System.Drawing.Point(24, 98)
		Me.lblStatus.Name = "lblStatus"
		Me.lblStatus.Size = New System.Drawing.Size(44, 19)
		Me.lblStatus.TabIndex = 8
		Me.lblStatus.Text = "Status"
		'
		'txtStatus
		'
		Me.txtStatus.Location = New System.Drawing.Point(84, 102)
		Me.txtStatus.MaxLength = 30
		Me.txtStatus.Name = "txtStatus"
		Me.txtStatus.Size = New System.Drawing.Size(116, 23)
		Me.txtStatus.TabIndex = 7
		Me.txtStatus.Text = "txtStatus"
		Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblNguoiDung
		'
		Me.lblNguoiDung.AutoSize = True
		Me.lblNguoiDung.Enabled = False
		Me.lblNguoiDung.Location = New System.Drawing.Point(106, 206)
		Me.lblNguoiDung.Name = "lblNguoiDung"
		Me.lblNguoiDung.Size = New System.Drawing.Size(74, 19)
		Me.lblNguoiDung.TabIndex = 9
		Me.lblNguoiDung.Text = "NguoiDung"
		Me.lblNguoiDung.Visible = False
		'
		'cboNguoiDung
		'
		Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboNguoiDung.Enabled = False
		Me.cboNguoiDung.Location = New System.Drawing.Point(216, 204)
		Me.cboNguoiDung.Name = "cboNguoiDung"
		Me.cboNguoiDung.Size = New System.Drawing.Size(116, 24)
		Me.cboNguoiDung.TabIndex = 8
		Me.cboNguoiDung.Visible = False
		'
		'lblCapDo
		'
		Me.lblCapDo.AutoSize = True
		Me.lblCapDo.Enabled = False
		Me.lblCapDo.Location = New System.Drawing.Point(106, 206)
		Me.lblCapDo.Name = "lblCapDo"
		Me.lblCapDo.Size = New System.Drawing.Size(48, 19)
		Me.lblCapDo.TabIndex = 10
		Me.lblCapDo.Text = "CapDo"
		Me.lblCapDo.Visible = False
		'
		'txtCapDo
		'
		Me.txtCapDo.Enabled = False
		Me.txtCapDo.Location = New System.Drawing.Point(216, 204)
		Me.txtCapDo.MaxLength = 30
		Me.txtCapDo.Name = "txtCapDo"
		Me.txtCapDo.Size = New System.Drawing.Size(116, 23)
		Me.txtCapDo.TabIndex = 9
		Me.txtCapDo.Text = "txtCapDo"
		Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtCapDo.Visible = False
		'
		'lblTGTN
		'
		Me.lblTGTN.AutoSize = True
		Me.lblTGTN.Enabled = False
		Me.lblTGTN.Location = New System.Drawing.Point(106, 206)
		Me.lblTGTN.Name = "lblTGTN"
		Me.lblTGTN.Size = New System.Drawing.Size(42, 19)
		Me.lblTGTN.TabIndex = 11
		Me.lblTGTN.Text = "TGTN"
		Me.lblTGTN.Visible = False
		'
		'txtTGTN
		'
		Me.txtTGTN.Enabled = False
		Me.txtTGTN.Location = New System.Drawing.Point(216, 204)
		Me.txtTGTN.MaxLength = 30
		Me.txtTGTN.Name = "txtTGTN"
		Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
		Me.txtTGTN.TabIndex = 10
		Me.txtTGTN.Text = "txtTGTN"
		Me.txtTGTN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtTGTN.Visible = False
		'
		'frmTaiKhoanGiamTru
		'
		Me.AcceptButton = Me.cmdOk
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(557, 191)
		Me.Controls.Add(Me.txtParentOwners)
		Me.Controls.Add(Me.lblParentOwners)
		Me.Controls.Add(Me.txtFlagType)
		Me.Controls.Add(Me.lblFlagType)
		Me.Controls.Add(Me.txtMa)
		Me.Controls.Add(Me.lblMa)
		Me.Controls.Add(Me.txtTen)
		Me.Controls.Add(Me.lblTen)
		Me.Controls.Add(Me.txtGhiChu)
		Me.Controls.Add(Me.lblGhiChu)
		Me.Controls.Add(Me.txtStatus)
		Me.Controls.Add(Me.lblStatus)
		Me.Controls.Add(Me.cboNguoiDung)
		Me.Controls.Add(Me.lblNguoiDung)
		Me.Controls.Add(Me.txtCapDo)
		Me.Controls.Add(Me.lblCapDo)
		Me.Controls.Add(Me.txtTGTN)
		Me.Controls.Add(Me.lblTGTN)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.cmdPrint)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmTaiKhoanGiamTru"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmTaiKhoanGiamTru"
		Me.ResumeLayout(False)

	End Sub

End Class
