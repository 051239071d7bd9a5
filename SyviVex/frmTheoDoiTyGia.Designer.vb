Partial Class frmTheoDoiTyGia
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrency1 As System.Windows.Forms.Label
    Public WithEvents cboCurrency1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCurrency2 As System.Windows.Forms.Label
    Public WithEvents cboCurrency2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblGiaTri As System.Windows.Forms.Label
    Public WithEvents txtGiaTri As System.Windows.Forms.TextBox
    Friend WithEvents lblNguonGoc As System.Windows.Forms.Label
    Public WithEvents txtNguonGoc As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTheoDoiTyGia))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.lblCurrency1 = New System.Windows.Forms.Label
        Me.cboCurrency1 = New System.Windows.Forms.ComboBox
        Me.lblCurrency2 = New System.Windows.Forms.Label
        Me.cboCurrency2 = New System.Windows.Forms.ComboBox
        Me.lblGiaTri = New System.Windows.Forms.Label
        Me.txtGiaTri = New System.Windows.Forms.TextBox
        Me.lblNguonGoc = New System.Windows.Forms.Label
        Me.txtNguonGoc = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.AccessibleDescription = resources.GetString("cmdCancel.AccessibleDescription")
        Me.cmdCancel.AccessibleName = resources.GetString("cmdCancel.AccessibleName")
        Me.cmdCancel.Anchor = CType(resources.GetObject("cmdCancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackgroundImage = CType(resources.GetObject("cmdCancel.BackgroundImage"), System.Drawing.Image)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Dock = CType(resources.GetObject("cmdCancel.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdCancel.Enabled = CType(resources.GetObject("cmdCancel.Enabled"), Boolean)
        Me.cmdCancel.FlatStyle = CType(resources.GetObject("cmdCancel.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdCancel.Font = CType(resources.GetObject("cmdCancel.Font"), System.Drawing.Font)
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = CType(resources.GetObject("cmdCancel.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdCancel.ImageIndex = CType(resources.GetObject("cmdCancel.ImageIndex"), Integer)
        Me.cmdCancel.ImeMode = CType(resources.GetObject("cmdCancel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdCancel.Location = CType(resources.GetObject("cmdCancel.Location"), System.Drawing.Point)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = CType(resources.GetObject("cmdCancel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdCancel.Size = CType(resources.GetObject("cmdCancel.Size"), System.Drawing.Size)
        Me.cmdCancel.TabIndex = CType(resources.GetObject("cmdCancel.TabIndex"), Integer)
        Me.cmdCancel.Text = resources.GetString("cmdCancel.Text")
        Me.cmdCancel.TextAlign = CType(resources.GetObject("cmdCancel.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdCancel.Visible = CType(resources.GetObject("cmdCancel.Visible"), Boolean)
        '
        'cmdOk
        '
        Me.cmdOk.AccessibleDescription = resources.GetString("cmdOk.AccessibleDescription")
        Me.cmdOk.AccessibleName = resources.GetString("cmdOk.AccessibleName")
        Me.cmdOk.Anchor = CType(resources.GetObject("cmdOk.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.BackgroundImage = CType(resources.GetObject("cmdOk.BackgroundImage"), System.Drawing.Image)
        Me.cmdOk.Dock = CType(resources.GetObject("cmdOk.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdOk.Enabled = CType(resources.GetObject("cmdOk.Enabled"), Boolean)
        Me.cmdOk.FlatStyle = CType(resources.GetObject("cmdOk.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdOk.Font = CType(resources.GetObject("cmdOk.Font"), System.Drawing.Font)
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = CType(resources.GetObject("cmdOk.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdOk.ImageIndex = CType(resources.GetObject("cmdOk.ImageIndex"), Integer)
        Me.cmdOk.ImeMode = CType(resources.GetObject("cmdOk.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdOk.Location = CType(resources.GetObject("cmdOk.Location"), System.Drawing.Point)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = CType(resources.GetObject("cmdOk.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdOk.Size = CType(resources.GetObject("cmdOk.Size"), System.Drawing.Size)
        Me.cmdOk.TabIndex = CType(resources.GetObject("cmdOk.TabIndex"), Integer)
        Me.cmdOk.Text = resources.GetString("cmdOk.Text")
        Me.cmdOk.TextAlign = CType(resources.GetObject("cmdOk.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdOk.Visible = CType(resources.GetObject("cmdOk.Visible"), Boolean)
        '
        'cmdNone
        '
        Me.cmdNone.AccessibleDescription = resources.GetString("cmdNone.AccessibleDescription")
        Me.cmdNone.AccessibleName = resources.GetString("cmdNone.AccessibleName")
        Me.cmdNone.Anchor = CType(resources.GetObject("cmdNone.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdNone.BackgroundImage = CType(resources.GetObject("cmdNone.BackgroundImage"), System.Drawing.Image)
        Me.cmdNone.Dock = CType(resources.GetObject("cmdNone.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdNone.Enabled = CType(resources.GetObject("cmdNone.Enabled"), Boolean)
        Me.cmdNone.FlatStyle = CType(resources.GetObject("cmdNone.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdNone.Font = CType(resources.GetObject("cmdNone.Font"), System.Drawing.Font)
        Me.cmdNone.Image = CType(resources.GetObject("cmdNone.Image"), System.Drawing.Image)
        Me.cmdNone.ImageAlign = CType(resources.GetObject("cmdNone.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdNone.ImageIndex = CType(resources.GetObject("cmdNone.ImageIndex"), Integer)
        Me.cmdNone.ImeMode = CType(resources.GetObject("cmdNone.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdNone.Location = CType(resources.GetObject("cmdNone.Location"), System.Drawing.Point)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.RightToLeft = CType(resources.GetObject("cmdNone.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdNone.Size = CType(resources.GetObject("cmdNone.Size"), System.Drawing.Size)
        Me.cmdNone.TabIndex = CType(resources.GetObject("cmdNone.TabIndex"), Integer)
        Me.cmdNone.Text = resources.GetString("cmdNone.Text")
        Me.cmdNone.TextAlign = CType(resources.GetObject("cmdNone.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdNone.Visible = CType(resources.GetObject("cmdNone.Visible"), Boolean)
        '
        'cmdPrint
        '
        Me.cmdPrint.AccessibleDescription = resources.GetString("cmdPrint.AccessibleDescription")
        Me.cmdPrint.AccessibleName = resources.GetString("cmdPrint.AccessibleName")
        Me.cmdPrint.Anchor = CType(resources.GetObject("cmdPrint.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.BackgroundImage = CType(resources.GetObject("cmdPrint.BackgroundImage"), System.Drawing.Image)
        Me.cmdPrint.Dock = CType(resources.GetObject("cmdPrint.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdPrint.Enabled = CType(resources.GetObject("cmdPrint.Enabled"), Boolean)
        Me.cmdPrint.FlatStyle = CType(resources.GetObject("cmdPrint.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdPrint.Font = CType(resources.GetObject("cmdPrint.Font"), System.Drawing.Font)
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = CType(resources.GetObject("cmdPrint.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdPrint.ImageIndex = CType(resources.GetObject("cmdPrint.ImageIndex"), Integer)
        Me.cmdPrint.ImeMode = CType(resources.GetObject("cmdPrint.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdPrint.Location = CType(resources.GetObject("cmdPrint.Location"), System.Drawing.Point)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = CType(resources.GetObject("cmdPrint.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdPrint.Size = CType(resources.GetObject("cmdPrint.Size"), System.Drawing.Size)
        Me.cmdPrint.TabIndex = CType(resources.GetObject("cmdPrint.TabIndex"), Integer)
        Me.cmdPrint.Text = resources.GetString("cmdPrint.Text")
        Me.cmdPrint.TextAlign = CType(resources.GetObject("cmdPrint.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdPrint.Visible = CType(resources.GetObject("cmdPrint.Visible"), Boolean)
        '
        'lblNgayThang
        '
        Me.lblNgayThang.AccessibleDescription = resources.GetString("lblNgayThang.AccessibleDescription")
        Me.lblNgayThang.AccessibleName = resources.GetString("lblNgayThang.AccessibleName")
        Me.lblNgayThang.Anchor = CType(resources.GetObject("lblNgayThang.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblNgayThang.AutoSize = CType(resources.GetObject("lblNgayThang.AutoSize"), Boolean)
        Me.lblNgayThang.Dock = CType(resources.GetObject("lblNgayThang.Dock"), System.Windows.Forms.DockStyle)
        Me.lblNgayThang.Enabled = CType(resources.GetObject("lblNgayThang.Enabled"), Boolean)
        Me.lblNgayThang.Font = CType(resources.GetObject("lblNgayThang.Font"), System.Drawing.Font)
        Me.lblNgayThang.Image = CType(resources.GetObject("lblNgayThang.Image"), System.Drawing.Image)
        Me.lblNgayThang.ImageAlign = CType(resources.GetObject("lblNgayThang.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblNgayThang.ImageIndex = CType(resources.GetObject("lblNgayThang.ImageIndex"), Integer)
        Me.lblNgayThang.ImeMode = CType(resources.GetObject("lblNgayThang.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblNgayThang.Location = CType(resources.GetObject("lblNgayThang.Location"), System.Drawing.Point)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.RightToLeft = CType(resources.GetObject("lblNgayThang.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblNgayThang.Size = CType(resources.GetObject("lblNgayThang.Size"), System.Drawing.Size)
        Me.lblNgayThang.TabIndex = CType(resources.GetObject("lblNgayThang.TabIndex"), Integer)
        Me.lblNgayThang.Text = resources.GetString("lblNgayThang.Text")
        Me.lblNgayThang.TextAlign = CType(resources.GetObject("lblNgayThang.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblNgayThang.Visible = CType(resources.GetObject("lblNgayThang.Visible"), Boolean)
        '
        'txtNgayThang
        '
        Me.txtNgayThang.AccessibleDescription = resources.GetString("txtNgayThang.AccessibleDescription")
        Me.txtNgayThang.AccessibleName = resources.GetString("txtNgayThang.AccessibleName")
        Me.txtNgayThang.Anchor = CType(resources.GetObject("txtNgayThang.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtNgayThang.AutoSize = CType(resources.GetObject("txtNgayThang.AutoSize"), Boolean)
        Me.txtNgayThang.BackgroundImage = CType(resources.GetObject("txtNgayThang.BackgroundImage"), System.Drawing.Image)
        Me.txtNgayThang.Dock = CType(resources.GetObject("txtNgayThang.Dock"), System.Windows.Forms.DockStyle)
        Me.txtNgayThang.Enabled = CType(resources.GetObject("txtNgayThang.Enabled"), Boolean)
        Me.txtNgayThang.Font = CType(resources.GetObject("txtNgayThang.Font"), System.Drawing.Font)
        Me.txtNgayThang.ImeMode = CType(resources.GetObject("txtNgayThang.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtNgayThang.Location = CType(resources.GetObject("txtNgayThang.Location"), System.Drawing.Point)
        Me.txtNgayThang.MaxLength = CType(resources.GetObject("txtNgayThang.MaxLength"), Integer)
        Me.txtNgayThang.Multiline = CType(resources.GetObject("txtNgayThang.Multiline"), Boolean)
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.PasswordChar = CType(resources.GetObject("txtNgayThang.PasswordChar"), Char)
        Me.txtNgayThang.RightToLeft = CType(resources.GetObject("txtNgayThang.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtNgayThang.ScrollBars = CType(resources.GetObject("txtNgayThang.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtNgayThang.Size = CType(resources.GetObject("txtNgayThang.Size"), System.Drawing.Size)
        Me.txtNgayThang.TabIndex = CType(resources.GetObject("txtNgayThang.TabIndex"), Integer)
        Me.txtNgayThang.Text = resources.GetString("txtNgayThang.Text")
        Me.txtNgayThang.TextAlign = CType(resources.GetObject("txtNgayThang.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtNgayThang.Visible = CType(resources.GetObject("txtNgayThang.Visible"), Boolean)
        Me.txtNgayThang.WordWrap = CType(resources.GetObject("txtNgayThang.WordWrap"), Boolean)
        '
        'lblCurrency1
        '
        Me.lblCurrency1.AccessibleDescription = resources.GetString("lblCurrency1.AccessibleDescription")
        Me.lblCurrency1.AccessibleName = resources.GetString("lblCurrency1.AccessibleName")
        Me.lblCurrency1.Anchor = CType(resources.GetObject("lblCurrency1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCurrency1.AutoSize = CType(resources.GetObject("lblCurrency1.AutoSize"), Boolean)
        Me.lblCurrency1.Dock = CType(resources.GetObject("lblCurrency1.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCurrency1.Enabled = CType(resources.GetObject("lblCurrency1.Enabled"), Boolean)
        Me.lblCurrency1.Font = CType(resources.GetObject("lblCurrency1.Font"), System.Drawing.Font)
        Me.lblCurrency1.Image = CType(resources.GetObject("lblCurrency1.Image"), System.Drawing.Image)
        Me.lblCurrency1.ImageAlign = CType(resources.GetObject("lblCurrency1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCurrency1.ImageIndex = CType(resources.GetObject("lblCurrency1.ImageIndex"), Integer)
        Me.lblCurrency1.ImeMode = CType(resources.GetObject("lblCurrency1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCurrency1.Location = CType(resources.GetObject("lblCurrency1.Location"), System.Drawing.Point)
        Me.lblCurrency1.Name = "lblCurrency1"
        Me.lblCurrency1.RightToLeft = CType(resources.GetObject("lblCurrency1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblCurrency1.Size = CType(resources.GetObject("lblCurrency1.Size"), System.Drawing.Size)
        Me.lblCurrency1.TabIndex = CType(resources.GetObject("lblCurrency1.TabIndex"), Integer)
        Me.lblCurrency1.Text = resources.GetString("lblCurrency1.Text")
        Me.lblCurrency1.TextAlign = CType(resources.GetObject("lblCurrency1.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCurrency1.Visible = CType(resources.GetObject("lblCurrency1.Visible"), Boolean)
        '
        'cboCurrency1
        '
        Me.cboCurrency1.AccessibleDescription = resources.GetString("cboCurrency1.AccessibleDescription")
        Me.cboCurrency1.AccessibleName = resources.GetString("cboCurrency1.AccessibleName")
        Me.cboCurrency1.Anchor = CType(resources.GetObject("cboCurrency1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cboCurrency1.BackgroundImage = CType(resources.GetObject("cboCurrency1.BackgroundImage"), System.Drawing.Image)
        Me.cboCurrency1.Dock = CType(resources.GetObject("cboCurrency1.Dock"), System.Windows.Forms.DockStyle)
        Me.cboCurrency1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrency1.Enabled = CType(resources.GetObject("cboCurrency1.Enabled"), Boolean)
        Me.cboCurrency1.Font = CType(resources.GetObject("cboCurrency1.Font"), System.Drawing.Font)
        Me.cboCurrency1.ImeMode = CType(resources.GetObject("cboCurrency1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cboCurrency1.IntegralHeight = CType(resources.GetObject("cboCurrency1.IntegralHeight"), Boolean)
        Me.cboCurrency1.ItemHeight = CType(resources.GetObject("cboCurrency1.ItemHeight"), Integer)
        Me.cboCurrency1.Location = CType(resources.GetObject("cboCurrency1.Location"), System.Drawing.Point)
        Me.cboCurrency1.MaxDropDownItems = CType(resources.GetObject("cboCurrency1.MaxDropDownItems"), Integer)
        Me.cboCurrency1.MaxLength = CType(resources.GetObject("cboCurrency1.MaxLength"), Integer)
        Me.cboCurrency1.Name = "cboCurrency1"
        Me.cboCurrency1.RightToLeft = CType(resources.GetObject("cboCurrency1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cboCurrency1.Size = CType(resources.GetObject("cboCurrency1.Size"), System.Drawing.Size)
        Me.cboCurrency1.TabIndex = CType(resources.GetObject("cboCurrency1.TabIndex"), Integer)
        Me.cboCurrency1.Text = resources.GetString("cboCurrency1.Text")
        Me.cboCurrency1.Visible = CType(resources.GetObject("cboCurrency1.Visible"), Boolean)
        '
        'lblCurrency2
        '
        Me.lblCurrency2.AccessibleDescription = resources.GetString("lblCurrency2.AccessibleDescription")
        Me.lblCurrency2.AccessibleName = resources.GetString("lblCurrency2.AccessibleName")
        Me.lblCurrency2.Anchor = CType(resources.GetObject("lblCurrency2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCurrency2.AutoSize = CType(resources.GetObject("lblCurrency2.AutoSize"), Boolean)
        Me.lblCurrency2.Dock = CType(resources.GetObject("lblCurrency2.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCurrency2.Enabled = CType(resources.GetObject("lblCurrency2.Enabled"), Boolean)
        Me.lblCurrency2.Font = CType(resources.GetObject("lblCurrency2.Font"), System.Drawing.Font)
        Me.lblCurrency2.Image = CType(resources.GetObject("lblCurrency2.Image"), System.Drawing.Image)
        Me.lblCurrency2.ImageAlign = CType(resources.GetObject("lblCurrency2.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCurrency2.ImageIndex = CType(resources.GetObject("lblCurrency2.ImageIndex"), Integer)
        Me.lblCurrency2.ImeMode = CType(resources.GetObject("lblCurrency2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCurrency2.Location = CType(resources.GetObject("lblCurrency2.Location"), System.Drawing.Point)
        Me.lblCurrency2.Name = "lblCurrency2"
        Me.lblCurrency2.RightToLeft = CType(resources.GetObject("lblCurrency2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblCurrency2.Size = CType(resources.GetObject("lblCurrency2.Size"), System.Drawing.Size)
        Me.lblCurrency2.TabIndex = CType(resources.GetObject("lblCurrency2.TabIndex"), Integer)
        Me.lblCurrency2.Text = resources.GetString("lblCurrency2.Text")
        Me.lblCurrency2.TextAlign = CType(resources.GetObject("lblCurrency2.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCurrency2.Visible = CType(resources.GetObject("lblCurrency2.Visible"), Boolean)
        '
        'cboCurrency2
        '
        Me.cboCurrency2.AccessibleDescription = resources.GetString("cboCurrency2.AccessibleDescription")
        Me.cboCurrency2.AccessibleName = resources.GetString("cboCurrency2.AccessibleName")
        Me.cboCurrency2.Anchor = CType(resources.GetObject("cboCurrency2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cboCurrency2.BackgroundImage = CType(resources.GetObject("cboCurrency2.BackgroundImage"), System.Drawing.Image)
        Me.cboCurrency2.Dock = CType(resources.GetObject("cboCurrency2.Dock"), System.Windows.Forms.DockStyle)
        Me.cboCurrency2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrency2.Enabled = CType(resources.GetObject("cboCurrency2.Enabled"), Boolean)
        Me.cboCurrency2.Font = CType(resources.GetObject("cboCurrency2.Font"), System.Drawing.Font)
        Me.cboCurrency2.ImeMode = CType(resources.GetObject("cboCurrency2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cboCurrency2.IntegralHeight = CType(resources.GetObject("cboCurrency2.IntegralHeight"), Boolean)
        Me.cboCurrency2.ItemHeight = CType(resources.GetObject("cboCurrency2.ItemHeight"), Integer)
        Me.cboCurrency2.Location = CType(resources.GetObject("cboCurrency2.Location"), System.Drawing.Point)
        Me.cboCurrency2.MaxDropDownItems = CType(resources.GetObject("cboCurrency2.MaxDropDownItems"), Integer)
        Me.cboCurrency2.MaxLength = CType(resources.GetObject("cboCurrency2.MaxLength"), Integer)
        Me.cboCurrency2.Name = "cboCurrency2"
        Me.cboCurrency2.RightToLeft = CType(resources.GetObject("cboCurrency2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cboCurrency2.Size = CType(resources.GetObject("cboCurrency2.Size"), System.Drawing.Size)
        Me.cboCurrency2.TabIndex = CType(resources.GetObject("cboCurrency2.TabIndex"), Integer)
        Me.cboCurrency2.Text = resources.GetString("cboCurrency2.Text")
        Me.cboCurrency2.Visible = CType(resources.GetObject("cboCurrency2.Visible"), Boolean)
        '
        'lblGiaTri
        '
        Me.lblGiaTri.AccessibleDescription = resources.GetString("lblGiaTri.AccessibleDescription")
        Me.lblGiaTri.AccessibleName = resources.GetString("lblGiaTri.AccessibleName")
        Me.lblGiaTri.Anchor = CType(resources.GetObject("lblGiaTri.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblGiaTri.AutoSize = CType(resources.GetObject("lblGiaTri.AutoSize"), Boolean)
        Me.lblGiaTri.Dock = CType(resources.GetObject("lblGiaTri.Dock"), System.Windows.Forms.DockStyle)
        Me.lblGiaTri.Enabled = CType(resources.GetObject("lblGiaTri.Enabled"), Boolean)
        Me.lblGiaTri.Font = CType(resources.GetObject("lblGiaTri.Font"), System.Drawing.Font)
        Me.lblGiaTri.Image = CType(resources.GetObject("lblGiaTri.Image"), System.Drawing.Image)
        Me.lblGiaTri.ImageAlign = CType(resources.GetObject("lblGiaTri.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblGiaTri.ImageIndex = CType(resources.GetObject("lblGiaTri.ImageIndex"), Integer)
        Me.lblGiaTri.ImeMode = CType(resources.GetObject("lblGiaTri.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblGiaTri.Location = CType(resources.GetObject("lblGiaTri.Location"), System.Drawing.Point)
        Me.lblGiaTri.Name = "lblGiaTri"
        Me.lblGiaTri.RightToLeft = CType(resources.GetObject("lblGiaTri.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblGiaTri.Size = CType(resources.GetObject("lblGiaTri.Size"), System.Drawing.Size)
        Me.lblGiaTri.TabIndex = CType(resources.GetObject("lblGiaTri.TabIndex"), Integer)
        Me.lblGiaTri.Text = resources.GetString("lblGiaTri.Text")
        Me.lblGiaTri.TextAlign = CType(resources.GetObject("lblGiaTri.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblGiaTri.Visible = CType(resources.GetObject("lblGiaTri.Visible"), Boolean)
        '
        'txtGiaTri
        '
        Me.txtGiaTri.AccessibleDescription = resources.GetString("txtGiaTri.AccessibleDescription")
        Me.txtGiaTri.AccessibleName = resources.GetString("txtGiaTri.AccessibleName")
        Me.txtGiaTri.Anchor = CType(resources.GetObject("txtGiaTri.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtGiaTri.AutoSize = CType(resources.GetObject("txtGiaTri.AutoSize"), Boolean)
        Me.txtGiaTri.BackgroundImage = CType(resources.GetObject("txtGiaTri.BackgroundImage"), System.Drawing.Image)
        Me.txtGiaTri.Dock = CType(resources.GetObject("txtGiaTri.Dock"), System.Windows.Forms.DockStyle)
        Me.txtGiaTri.Enabled = CType(resources.GetObject("txtGiaTri.Enabled"), Boolean)
        Me.txtGiaTri.Font = CType(resources.GetObject("txtGiaTri.Font"), System.Drawing.Font)
        Me.txtGiaTri.ImeMode = CType(resources.GetObject("txtGiaTri.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtGiaTri.Location = CType(resources.GetObject("txtGiaTri.Location"), System.Drawing.Point)
        Me.txtGiaTri.MaxLength = CType(resources.GetObject("txtGiaTri.MaxLength"), Integer)
        Me.txtGiaTri.Multiline = CType(resources.GetObject("txtGiaTri.Multiline"), Boolean)
        Me.txtGiaTri.Name = "txtGiaTri"
        Me.txtGiaTri.PasswordChar = CType(resources.GetObject("txtGiaTri.PasswordChar"), Char)
        Me.txtGiaTri.RightToLeft = CType(resources.GetObject("txtGiaTri.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtGiaTri.ScrollBars = CType(resources.GetObject("txtGiaTri.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtGiaTri.Size = CType(resources.GetObject("txtGiaTri.Size"), System.Drawing.Size)
        Me.txtGiaTri.TabIndex = CType(resources.GetObject("txtGiaTri.TabIndex"), Integer)
        Me.txtGiaTri.Text = resources.GetString("txtGiaTri.Text")
        Me.txtGiaTri.TextAlign = CType(resources.GetObject("txtGiaTri.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtGiaTri.Visible = CType(resources.GetObject("txtGiaTri.Visible"), Boolean)
        Me.txtGiaTri.WordWrap = CType(resources.GetObject("txtGiaTri.WordWrap"), Boolean)
        '
        'lblNguonGoc
        '
        Me.lblNguonGoc.AccessibleDescription = resources.GetString("lblNguonGoc.AccessibleDescription")
        Me.lblNguonGoc.AccessibleName = resources.GetString("lblNguonGoc.AccessibleName")
        Me.lblNguonGoc.Anchor = CType(resources.GetObject("lblNguonGoc.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblNguonGoc.AutoSize = CType(resources.GetObject("lblNguonGoc.AutoSize"), Boolean)
        Me.lblNguonGoc.Dock = CType(resources.GetObject("lblNguonGoc.Dock"), System.Windows.Forms.DockStyle)
        Me.lblNguonGoc.Enabled = CType(resources.GetObject("lblNguonGoc.Enabled"), Boolean)
        Me.lblNguonGoc.Font = CType(resources.GetObject("lblNguonGoc.Font"), System.Drawing.Font)
        Me.lblNguonGoc.Image = CType(resources.GetObject("lblNguonGoc.Image"), System.Drawing.Image)
        Me.lblNguonGoc.ImageAlign = CType(resources.GetObject("lblNguonGoc.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblNguonGoc.ImageIndex = CType(resources.GetObject("lblNguonGoc.ImageIndex"), Integer)
        Me.lblNguonGoc.ImeMode = CType(resources.GetObject("lblNguonGoc.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblNguonGoc.Location = CType(resources.GetObject("lblNguonGoc.Location"), System.Drawing.Point)
        Me.lblNguonGoc.Name = "lblNguonGoc"
        Me.lblNguonGoc.RightToLeft = CType(resources.GetObject("lblNguonGoc.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblNguonGoc.Size = CType(resources.GetObject("lblNguonGoc.Size"), System.Drawing.Size)
        Me.lblNguonGoc.TabIndex = CType(resources.GetObject("lblNguonGoc.TabIndex"), Integer)
        Me.lblNguonGoc.Text = resources.GetString("lblNguonGoc.Text")
        Me.lblNguonGoc.TextAlign = CType(resources.GetObject("lblNguonGoc.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblNguonGoc.Visible = CType(resources.GetObject("lblNguonGoc.Visible"), Boolean)
        '
        'txtNguonGoc
        '
        Me.txtNguonGoc.AccessibleDescription = resources.GetString("txtNguonGoc.AccessibleDescription")
        Me.txtNguonGoc.AccessibleName = resources.GetString("txtNguonGoc.AccessibleName")
        Me.txtNguonGoc.Anchor = CType(resources.GetObject("txtNguonGoc.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtNguonGoc.AutoSize = CType(resources.GetObject("txtNguonGoc.AutoSize"), Boolean)
        Me.txtNguonGoc.BackgroundImage = CType(resources.GetObject("txtNguonGoc.BackgroundImage"), System.Drawing.Image)
        Me.txtNguonGoc.Dock = CType(resources.GetObject("txtNguonGoc.Dock"), System.Windows.Forms.DockStyle)
        Me.txtNguonGoc.Enabled = CType(resources.GetObject("txtNguonGoc.Enabled"), Boolean)
        Me.txtNguonGoc.Font = CType(resources.GetObject("txtNguonGoc.Font"), System.Drawing.Font)
        Me.txtNguonGoc.ImeMode = CType(resources.GetObject("txtNguonGoc.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtNguonGoc.Location = CType(resources.GetObject("txtNguonGoc.Location"), System.Drawing.Point)
        Me.txtNguonGoc.MaxLength = CType(resources.GetObject("txtNguonGoc.MaxLength"), Integer)
        Me.txtNguonGoc.Multiline = CType(resources.GetObject("txtNguonGoc.Multiline"), Boolean)
        Me.txtNguonGoc.Name = "txtNguonGoc"
        Me.txtNguonGoc.PasswordChar = CType(resources.GetObject("txtNguonGoc.PasswordChar"), Char)
        Me.txtNguonGoc.RightToLeft = CType(resources.GetObject("txtNguonGoc.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtNguonGoc.ScrollBars = CType(resources.GetObject("txtNguonGoc.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtNguonGoc.Size = CType(resources.GetObject("txtNguonGoc.Size"), System.Drawing.Size)
        Me.txtNguonGoc.TabIndex = CType(resources.GetObject("txtNguonGoc.TabIndex"), Integer)
        Me.txtNguonGoc.Text = resources.GetString("txtNguonGoc.Text")
        Me.txtNguonGoc.TextAlign = CType(resources.GetObject("txtNguonGoc.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtNguonGoc.Visible = CType(resources.GetObject("txtNguonGoc.Visible"), Boolean)
        Me.txtNguonGoc.WordWrap = CType(resources.GetObject("txtNguonGoc.WordWrap"), Boolean)
        '
        'frmTheoDoiTyGia
        '
        Me.AcceptButton = Me.cmdOk
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.cboCurrency1)
        Me.Controls.Add(Me.lblCurrency1)
        Me.Controls.Add(Me.cboCurrency2)
        Me.Controls.Add(Me.lblCurrency2)
        Me.Controls.Add(Me.txtGiaTri)
        Me.Controls.Add(Me.lblGiaTri)
        Me.Controls.Add(Me.txtNguonGoc)
        Me.Controls.Add(Me.lblNguonGoc)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmTheoDoiTyGia"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
