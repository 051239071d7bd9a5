Partial Class frmTheoDoiGiaTri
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.lblOldValue = New System.Windows.Forms.Label
        Me.txtOldValue = New System.Windows.Forms.TextBox
        Me.lblNewValue = New System.Windows.Forms.Label
        Me.txtNewValue = New System.Windows.Forms.TextBox
        Me.lblFlagType = New System.Windows.Forms.Label
        Me.txtFlagType = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.lblNguoiDung = New System.Windows.Forms.Label
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox
        Me.lblTGTN = New System.Windows.Forms.Label
        Me.txtTGTN = New System.Windows.Forms.TextBox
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
        'lblNgayThang
        '
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(10, 12)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(87, 19)
        Me.lblNgayThang.Text = "NgayThang"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.Location = New System.Drawing.Point(100, 10)
        Me.txtNgayThang.MaxLength = 15
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayThang.TabIndex = 2
        Me.txtNgayThang.Text = "txtNgayThang"
        '
        'lblOldValue
        '
        Me.lblOldValue.AutoSize = True
        Me.lblOldValue.Location = New System.Drawing.Point(10, 42)
        Me.lblOldValue.Name = "lblOldValue"
        Me.lblOldValue.Size = New System.Drawing.Size(87, 19)
        Me.lblOldValue.Text = "OldValue"
        '
        'txtOldValue
        '
        Me.txtOldValue.Location = New System.Drawing.Point(100, 40)
        Me.txtOldValue.MaxLength = 30
        Me.txtOldValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOldValue.Name = "txtOldValue"
        Me.txtOldValue.Size = New System.Drawing.Size(116, 23)
        Me.txtOldValue.TabIndex = 3
        Me.txtOldValue.Text = "txtOldValue"
        '
        'lblNewValue
        '
        Me.lblNewValue.AutoSize = True
        Me.lblNewValue.Location = New System.Drawing.Point(10, 72)
        Me.lblNewValue.Name = "lblNewValue"
        Me.lblNewValue.Size = New System.Drawing.Size(87, 19)
        Me.lblNewValue.Text = "NewValue"
        '
        'txtNewValue
        '
        Me.txtNewValue.Location = New System.Drawing.Point(100, 70)
        Me.txtNewValue.MaxLength = 30
        Me.txtNewValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNewValue.Name = "txtNewValue"
        Me.txtNewValue.Size = New System.Drawing.Size(116, 23)
        Me.txtNewValue.TabIndex = 4
        Me.txtNewValue.Text = "txtNewValue"
        '
        'lblFlagType
        '
        Me.lblFlagType.AutoSize = True
        Me.lblFlagType.Location = New System.Drawing.Point(10, 102)
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Size = New System.Drawing.Size(87, 19)
        Me.lblFlagType.Text = "FlagType"
        '
        'txtFlagType
        '
        Me.txtFlagType.Location = New System.Drawing.Point(100, 100)
        Me.txtFlagType.MaxLength = 30
        Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Size = New System.Drawing.Size(116, 23)
        Me.txtFlagType.TabIndex = 5
        Me.txtFlagType.Text = "txtFlagType"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(280, 12)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(87, 19)
        Me.lblStatus.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(370, 10)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 6
        Me.txtStatus.Text = "txtStatus"
        '
        'lblNguoiDung
        '
        Me.lblNguoiDung.AutoSize = True
        Me.lblNguoiDung.Location = New System.Drawing.Point(280, 42)
        Me.lblNguoiDung.Name = "lblNguoiDung"
        Me.lblNguoiDung.Size = New System.Drawing.Size(87, 19)
        Me.lblNguoiDung.Text = "NguoiDung"
        '
        'cboNguoiDung
        '
        Me.cboNguoiDung.Location = New System.Drawing.Point(370, 40)
        Me.cboNguoiDung.Name = "cboNguoiDung"
        Me.cboNguoiDung.Size = New System.Drawing.Size(116, 23)
        Me.cboNguoiDung.TabIndex = 7
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung.Text = "cboNguoiDung"
        '
        'lblTGTN
        '
        Me.lblTGTN.AutoSize = True
        Me.lblTGTN.Location = New System.Drawing.Point(280, 72)
        Me.lblTGTN.Name = "lblTGTN"
        Me.lblTGTN.Size = New System.Drawing.Size(87, 19)
        Me.lblTGTN.Text = "TGTN"
        '
        'txtTGTN
        '
        Me.txtTGTN.Location = New System.Drawing.Point(370, 70)
        Me.txtTGTN.MaxLength = 15
        Me.txtTGTN.Name = "txtTGTN"
        Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN.TabIndex = 8
        Me.txtTGTN.Text = "txtTGTN"
        '
        'frmTheoDoiGiaTri
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 194)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtOldValue)
        Me.Controls.Add(Me.lblOldValue)
        Me.Controls.Add(Me.txtNewValue)
        Me.Controls.Add(Me.lblNewValue)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.lblNguoiDung)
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
        Me.Name = "frmTheoDoiGiaTri"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmTheoDoiGiaTri"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblOldValue As System.Windows.Forms.Label
    Public WithEvents txtOldValue As System.Windows.Forms.TextBox
    Friend WithEvents lblNewValue As System.Windows.Forms.Label
    Public WithEvents txtNewValue As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
End Class
