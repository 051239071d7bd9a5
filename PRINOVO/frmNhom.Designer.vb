Option Strict Off
Option Explicit On 

Partial Class frmNhom
#Region "Windows Form Designer generated code "
	Inherits System.Windows.Forms.Form
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdNone As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Friend WithEvents lblGroupName As System.Windows.Forms.Label
	Public WithEvents txtGroupName As System.Windows.Forms.TextBox
	Friend WithEvents lblDescription As System.Windows.Forms.Label
	Public WithEvents txtDescription As System.Windows.Forms.TextBox
	Friend WithEvents lblCapDo As System.Windows.Forms.Label
	Public WithEvents txtCapDo As System.Windows.Forms.TextBox
	Friend WithEvents picIcon As System.Windows.Forms.PictureBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txtGroupCode As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNhom))
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.lblGroupName = New System.Windows.Forms.Label
		Me.txtGroupName = New System.Windows.Forms.TextBox
		Me.lblDescription = New System.Windows.Forms.Label
		Me.txtDescription = New System.Windows.Forms.TextBox
		Me.lblCapDo = New System.Windows.Forms.Label
		Me.txtCapDo = New System.Windows.Forms.TextBox
		Me.picIcon = New System.Windows.Forms.PictureBox
		Me.txtGroupCode = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(288, 122)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "&Bỏ qua"
		'
		'cmdOk
		'
		Me.cmdOk.Location = New System.Drawing.Point(202, 122)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(80, 25)
		Me.cmdOk.TabIndex = 4
		Me.cmdOk.Text = "&Nhận"
		'
		'cmdNone
		'
		Me.cmdNone.Location = New System.Drawing.Point(374, 122)
		Me.cmdNone.Name = "cmdNone"
		Me.cmdNone.Size = New System.Drawing.Size(80, 25)
		Me.cmdNone.TabIndex = 6
		Me.cmdNone.Text = "&Dừng"
		'
		'cmdPrint
		'
		Me.cmdPrint.Enabled = False
		Me.cmdPrint.Location = New System.Drawing.Point(10, 122)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(114, 25)
		Me.cmdPrint.TabIndex = 7
		Me.cmdPrint.Text = "Phân quyền"
		Me.cmdPrint.Visible = False
		'
		'lblGroupName
		'
		Me.lblGroupName.AutoSize = True
		Me.lblGroupName.Location = New System.Drawing.Point(64, 38)
		Me.lblGroupName.Name = "lblGroupName"
		Me.lblGroupName.Size = New System.Drawing.Size(67, 19)
		Me.lblGroupName.TabIndex = 2
		Me.lblGroupName.Text = "Tên nhóm"
		'
		'txtGroupName
		'
		Me.txtGroupName.Location = New System.Drawing.Point(142, 36)
		Me.txtGroupName.MaxLength = 50
		Me.txtGroupName.Name = "txtGroupName"
		Me.txtGroupName.Size = New System.Drawing.Size(312, 23)
		Me.txtGroupName.TabIndex = 1
		Me.txtGroupName.Text = "txtGroupName"
		'
		'lblDescription
		'
		Me.lblDescription.AutoSize = True
		Me.lblDescription.Location = New System.Drawing.Point(64, 76)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(39, 19)
		Me.lblDescription.TabIndex = 3
		Me.lblDescription.Text = "Mô tả"
		'
		'txtDescription
		'
		Me.txtDescription.Location = New System.Drawing.Point(142, 66)
		Me.txtDescription.MaxLength = 100
		Me.txtDescription.Multiline = True
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.Size = New System.Drawing.Size(312, 40)
		Me.txtDescription.TabIndex = 2
		Me.txtDescription.Text = "txtDescription"
		'
		'lblCapDo
		'
		Me.lblCapDo.AutoSize = True
		Me.lblCapDo.Enabled = False
		Me.lblCapDo.Location = New System.Drawing.Point(14, 152)
		Me.lblCapDo.Name = "lblCapDo"
		Me.lblCapDo.Size = New System.Drawing.Size(48, 19)
		Me.lblCapDo.TabIndex = 4
		Me.lblCapDo.Text = "CapDo"
		Me.lblCapDo.Visible = False
		'
		'txtCapDo
		'
		Me.txtCapDo.Enabled = False
		Me.txtCapDo.Location = New System.Drawing.Point(84, 138)
		Me.txtCapDo.MaxLength = 30
		Me.txtCapDo.Name = "txtCapDo"
		Me.txtCapDo.Size = New System.Drawing.Size(116, 23)
		Me.txtCapDo.TabIndex = 3
		Me.txtCapDo.Text = "txtCapDo"
		Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtCapDo.Visible = False
		'
		'picIcon
		'
		Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
		Me.picIcon.Location = New System.Drawing.Point(14, 16)
		Me.picIcon.Name = "picIcon"
		Me.picIcon.Size = New System.Drawing.Size(32, 32)
		Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.picIcon.TabIndex = 8
		Me.picIcon.TabStop = False
		'
		'txtGroupCode
		'
		Me.txtGroupCode.Location = New System.Drawing.Point(142, 6)
		Me.txtGroupCode.MaxLength = 15
		Me.txtGroupCode.Name = "txtGroupCode"
		Me.txtGroupCode.Size = New System.Drawing.Size(144, 23)
		Me.txtGroupCode.TabIndex = 0
		Me.txtGroupCode.Text = "txtGroupCode"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(64, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(62, 19)
		Me.Label1.TabIndex = 10
		Me.Label1.Text = "Mã nhóm"
		'
		'frmNhom
		'
		Me.AcceptButton = Me.cmdOk
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(462, 157)
		Me.Controls.Add(Me.txtGroupCode)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.picIcon)
		Me.Controls.Add(Me.txtGroupName)
		Me.Controls.Add(Me.lblGroupName)
		Me.Controls.Add(Me.txtDescription)
		Me.Controls.Add(Me.lblDescription)
		Me.Controls.Add(Me.txtCapDo)
		Me.Controls.Add(Me.lblCapDo)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.cmdPrint)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmNhom"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmNhom"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
