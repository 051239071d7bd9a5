Partial Class frmDiscountGuest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button

    Friend WithEvents lblGuest As System.Windows.Forms.Label
    Public WithEvents cboGuest As System.Windows.Forms.ComboBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscountFB As System.Windows.Forms.Label
    Public WithEvents txtDiscountFB As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscountRoom As System.Windows.Forms.Label
    Public WithEvents txtDiscountRoom As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscountMiniBar As System.Windows.Forms.Label
    Public WithEvents txtDiscountMiniBar As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscountLaundry As System.Windows.Forms.Label
    Public WithEvents txtDiscountLaundry As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscountOtherSerices As System.Windows.Forms.Label
    Public WithEvents txtDiscountOtherSerices As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    'required by the Windows Form Designer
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
        Me.lblGuest = New System.Windows.Forms.Label
        Me.cboGuest = New System.Windows.Forms.ComboBox
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.lblDiscountFB = New System.Windows.Forms.Label
        Me.txtDiscountFB = New System.Windows.Forms.TextBox
        Me.lblDiscountRoom = New System.Windows.Forms.Label
        Me.txtDiscountRoom = New System.Windows.Forms.TextBox
        Me.lblDiscountMiniBar = New System.Windows.Forms.Label
        Me.txtDiscountMiniBar = New System.Windows.Forms.TextBox
        Me.lblDiscountLaundry = New System.Windows.Forms.Label
        Me.txtDiscountLaundry = New System.Windows.Forms.TextBox
        Me.lblDiscountOtherSerices = New System.Windows.Forms.Label
        Me.txtDiscountOtherSerices = New System.Windows.Forms.TextBox
        Me.lblNguoiDung = New System.Windows.Forms.Label
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox
        Me.lblCapDo = New System.Windows.Forms.Label
        Me.txtCapDo = New System.Windows.Forms.TextBox
        Me.lblTGTN = New System.Windows.Forms.Label
        Me.txtTGTN = New System.Windows.Forms.TextBox
        Me.lblFlagType = New System.Windows.Forms.Label
        Me.txtFlagType = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(375, 195)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Bá qua"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(290, 195)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&NhËn"
        '
        'cmdNone
        '
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(460, 195)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Dõng"
        '
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(10, 195)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&In"
        '
        'lblGuest
        '
        Me.lblGuest.AutoSize = True
        Me.lblGuest.Location = New System.Drawing.Point(10, 10)
        Me.lblGuest.Name = "lblGuest"
        Me.lblGuest.Size = New System.Drawing.Size(87, 19)
        Me.lblGuest.Text = "Guest"
        '
        'cboGuest
        '
        Me.cboGuest.Location = New System.Drawing.Point(130, 8)
        Me.cboGuest.Name = "cboGuest"
        Me.cboGuest.Size = New System.Drawing.Size(116, 23)
        Me.cboGuest.TabIndex = 2
        Me.cboGuest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGuest.Text = "cboGuest"
        '
        'lblNgayThang
        '
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(10, 36)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(87, 19)
        Me.lblNgayThang.Text = "NgayThang"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.Location = New System.Drawing.Point(130, 34)
        Me.txtNgayThang.MaxLength = 15
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayThang.TabIndex = 3
        Me.txtNgayThang.Text = "txtNgayThang"
        '
        'lblDiscountFB
        '
        Me.lblDiscountFB.AutoSize = True
        Me.lblDiscountFB.Location = New System.Drawing.Point(10, 88)
        Me.lblDiscountFB.Name = "lblDiscountFB"
        Me.lblDiscountFB.Size = New System.Drawing.Size(87, 19)
        Me.lblDiscountFB.Text = "DiscountFB"
        '
        'txtDiscountFB
        '
        Me.txtDiscountFB.Location = New System.Drawing.Point(130, 86)
        Me.txtDiscountFB.MaxLength = 30
        Me.txtDiscountFB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDiscountFB.Name = "txtDiscountFB"
        Me.txtDiscountFB.Size = New System.Drawing.Size(116, 23)
        Me.txtDiscountFB.TabIndex = 4
        Me.txtDiscountFB.Text = "txtDiscountFB"
        '
        'lblDiscountRoom
        '
        Me.lblDiscountRoom.AutoSize = True
        Me.lblDiscountRoom.Location = New System.Drawing.Point(10, 62)
        Me.lblDiscountRoom.Name = "lblDiscountRoom"
        Me.lblDiscountRoom.Size = New System.Drawing.Size(87, 19)
        Me.lblDiscountRoom.Text = "DiscountRoom"
        '
        'txtDiscountRoom
        '
        Me.txtDiscountRoom.Location = New System.Drawing.Point(130, 60)
        Me.txtDiscountRoom.MaxLength = 30
        Me.txtDiscountRoom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDiscountRoom.Name = "txtDiscountRoom"
        Me.txtDiscountRoom.Size = New System.Drawing.Size(116, 23)
        Me.txtDiscountRoom.TabIndex = 5
        Me.txtDiscountRoom.Text = "txtDiscountRoom"
        '
        'lblDiscountMiniBar
        '
        Me.lblDiscountMiniBar.AutoSize = True
        Me.lblDiscountMiniBar.Location = New System.Drawing.Point(10, 114)
        Me.lblDiscountMiniBar.Name = "lblDiscountMiniBar"
        Me.lblDiscountMiniBar.Size = New System.Drawing.Size(87, 19)
        Me.lblDiscountMiniBar.Text = "DiscountMiniBar"
        '
        'txtDiscountMiniBar
        '
        Me.txtDiscountMiniBar.Location = New System.Drawing.Point(130, 112)
        Me.txtDiscountMiniBar.MaxLength = 30
        Me.txtDiscountMiniBar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDiscountMiniBar.Name = "txtDiscountMiniBar"
        Me.txtDiscountMiniBar.Size = New System.Drawing.Size(116, 23)
        Me.txtDiscountMiniBar.TabIndex = 6
        Me.txtDiscountMiniBar.Text = "txtDiscountMiniBar"
        '
        'lblDiscountLaundry
        '
        Me.lblDiscountLaundry.AutoSize = True
        Me.lblDiscountLaundry.Location = New System.Drawing.Point(10, 140)
        Me.lblDiscountLaundry.Name = "lblDiscountLaundry"
        Me.lblDiscountLaundry.Size = New System.Drawing.Size(87, 19)
        Me.lblDiscountLaundry.Text = "DiscountLaundry"
        '
        'txtDiscountLaundry
        '
        Me.txtDiscountLaundry.Location = New System.Drawing.Point(130, 138)
        Me.txtDiscountLaundry.MaxLength = 30
        Me.txtDiscountLaundry.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDiscountLaundry.Name = "txtDiscountLaundry"
        Me.txtDiscountLaundry.Size = New System.Drawing.Size(116, 23)
        Me.txtDiscountLaundry.TabIndex = 7
        Me.txtDiscountLaundry.Text = "txtDiscountLaundry"
        '
        'lblDiscountOtherSerices
        '
        Me.lblDiscountOtherSerices.AutoSize = True
        Me.lblDiscountOtherSerices.Location = New System.Drawing.Point(10, 166)
        Me.lblDiscountOtherSerices.Name = "lblDiscountOtherSerices"
        Me.lblDiscountOtherSerices.Size = New System.Drawing.Size(87, 19)
        Me.lblDiscountOtherSerices.Text = "DiscountOtherSerices"
        '
        'txtDiscountOtherSerices
        '
        Me.txtDiscountOtherSerices.Location = New System.Drawing.Point(130, 164)
        Me.txtDiscountOtherSerices.MaxLength = 30
        Me.txtDiscountOtherSerices.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDiscountOtherSerices.Name = "txtDiscountOtherSerices"
        Me.txtDiscountOtherSerices.Size = New System.Drawing.Size(116, 23)
        Me.txtDiscountOtherSerices.TabIndex = 8
        Me.txtDiscountOtherSerices.Text = "txtDiscountOtherSerices"
        '
        'lblNguoiDung
        '
        Me.lblNguoiDung.AutoSize = True
        Me.lblNguoiDung.Location = New System.Drawing.Point(280, 10)
        Me.lblNguoiDung.Name = "lblNguoiDung"
        Me.lblNguoiDung.Size = New System.Drawing.Size(87, 19)
        Me.lblNguoiDung.Text = "NguoiDung"
        '
        'cboNguoiDung
        '
        Me.cboNguoiDung.Location = New System.Drawing.Point(400, 8)
        Me.cboNguoiDung.Name = "cboNguoiDung"
        Me.cboNguoiDung.Size = New System.Drawing.Size(116, 23)
        Me.cboNguoiDung.TabIndex = 9
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung.Text = "cboNguoiDung"
        '
        'lblCapDo
        '
        Me.lblCapDo.AutoSize = True
        Me.lblCapDo.Location = New System.Drawing.Point(280, 36)
        Me.lblCapDo.Name = "lblCapDo"
        Me.lblCapDo.Size = New System.Drawing.Size(87, 19)
        Me.lblCapDo.Text = "CapDo"
        '
        'txtCapDo
        '
        Me.txtCapDo.Location = New System.Drawing.Point(400, 34)
        Me.txtCapDo.MaxLength = 30
        Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCapDo.Name = "txtCapDo"
        Me.txtCapDo.Size = New System.Drawing.Size(116, 23)
        Me.txtCapDo.TabIndex = 10
        Me.txtCapDo.Text = "txtCapDo"
        '
        'lblTGTN
        '
        Me.lblTGTN.AutoSize = True
        Me.lblTGTN.Location = New System.Drawing.Point(280, 62)
        Me.lblTGTN.Name = "lblTGTN"
        Me.lblTGTN.Size = New System.Drawing.Size(87, 19)
        Me.lblTGTN.Text = "TGTN"
        '
        'txtTGTN
        '
        Me.txtTGTN.Location = New System.Drawing.Point(400, 60)
        Me.txtTGTN.MaxLength = 15
        Me.txtTGTN.Name = "txtTGTN"
        Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN.TabIndex = 11
        Me.txtTGTN.Text = "txtTGTN"
        '
        'lblFlagType
        '
        Me.lblFlagType.AutoSize = True
        Me.lblFlagType.Location = New System.Drawing.Point(280, 88)
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Size = New System.Drawing.Size(87, 19)
        Me.lblFlagType.Text = "FlagType"
        '
        'txtFlagType
        '
        Me.txtFlagType.Location = New System.Drawing.Point(400, 86)
        Me.txtFlagType.MaxLength = 30
        Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Size = New System.Drawing.Size(116, 23)
        Me.txtFlagType.TabIndex = 12
        Me.txtFlagType.Text = "txtFlagType"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(280, 114)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(87, 19)
        Me.lblStatus.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(400, 112)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 13
        Me.txtStatus.Text = "txtStatus"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(280, 140)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(87, 19)
        Me.lblGhiChu.Text = "GhiChu"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(400, 138)
        Me.txtGhiChu.MaxLength = 50
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(116, 23)
        Me.txtGhiChu.TabIndex = 14
        Me.txtGhiChu.Text = "txtGhiChu"
        Me.txtGhiChu.Multiline = True
        '
        'frmDiscountGuest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 230)
        Me.Controls.Add(Me.cboGuest)
        Me.Controls.Add(Me.lblGuest)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtDiscountFB)
        Me.Controls.Add(Me.lblDiscountFB)
        Me.Controls.Add(Me.txtDiscountRoom)
        Me.Controls.Add(Me.lblDiscountRoom)
        Me.Controls.Add(Me.txtDiscountMiniBar)
        Me.Controls.Add(Me.lblDiscountMiniBar)
        Me.Controls.Add(Me.txtDiscountLaundry)
        Me.Controls.Add(Me.lblDiscountLaundry)
        Me.Controls.Add(Me.txtDiscountOtherSerices)
        Me.Controls.Add(Me.lblDiscountOtherSerices)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtCapDo)
        Me.Controls.Add(Me.lblCapDo)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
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
        Me.Name = "frmDiscountGuest"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDiscountGuest"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
