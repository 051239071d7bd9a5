Option Strict Off
Option Explicit On
Imports System.Globalization
Imports System.Resources
Imports System.Threading
#Region "Imports"
Imports BLData60
Imports BL05KhachHang1
Imports PRINOVO
Imports BSHotelSercurity
Imports System.Windows.Forms
#End Region
''' <summary>
''' Edits one discount record in mObject. In input mode OK adds records to Col; otherwise OK just
''' closes the dialog.
''' </summary>
Friend Class frmDiscountComAgent
    Inherits System.Windows.Forms.Form

#Region "Khai bao bien "
    Private mvarCol As SyviVex.BLHColDiscountComAgent
    Private mvarInputData As Boolean
    Private mvarObjCurrent As SyviVex.BLHDiscountComAgent
    Private mvarIsSaveInput As Boolean
    Private mvarColKhachHang1 As BL05KhachHang1.BLColKhachHang1
#End Region

#Region "Menh de Khoi tao va huy cac bien "
    Dim sPreferredUICulture As String

    Public Sub New()
        sPreferredUICulture = SOLVIZADefine05.ZENLETECDefineApps.ReadRegistryKeyLangauge()
        ' Cai dat ngon ngu
        Try
            ' The culture is set before InitializeComponent so ApplyResources loads the matching
            ' texts. A bad culture name falls back to the invariant culture.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch ex As System.Exception
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try

        ' This call is required by the Win Form Designer.
        InitializeComponent()
    End Sub

    Public Sub New(ByRef sUI As String)
        ' khoi tao gia tri cho ngon ngu 
        sPreferredUICulture = sUI
        ' Cai dat ngon ngu
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch ex As System.Exception
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        ' This call is required by the Win Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Khai bao cac thuoc tinh "
    ''' <summary>
    ''' Thuoc tinh cung cap khai bao 
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ColKhachHang1() As BL05KhachHang1.BLColKhachHang1
        Get
            ColKhachHang1 = mvarColKhachHang1
        End Get
        Set(ByVal value As BL05KhachHang1.BLColKhachHang1)
            mvarColKhachHang1 = value
        End Set
    End Property
    ''' <summary>
    ''' mvarIsSaveInput cho phep co luu du lieu hay khong Input vao khong 
    ''' Su dung cho bao gia dat phong, vi khi bao gia dat phong toi co the 
    ''' luu cac thong tin cua khach hang
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property mObject() As BLHDiscountComAgent
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLHDiscountComAgent)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Kiem tra du lieu truoc khi Update vao db
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckValid() As Boolean
        Dim sMsg As String
        Try
            If Me.txtNgayThang.Text.Trim <> "" Then
                ' Under Option Strict Off this assignment converts the text using the current
                ' culture. Text that is not a date throws, and the catch turns that into the error
                ' message. An empty box is accepted here.
                Dim dTemp As Date = Me.txtNgayThang.Text.Trim
            End If
        Catch ex As Exception
            sMsg = "NgayThang sai"
            GoTo TheEnd
        End Try

        Try
            'Chi de dam bao kiem tra Valid
        Catch ex As Exception

        End Try
        Return True
TheEnd:
        ' Every message box in this form reads mvarObjCurrent.Title, so mObject must be set before
        ' the form is used.
        MessageBox.Show(sMsg, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function


#End Region

    Public Property Col() As SyviVex.BLHColDiscountComAgent
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As SyviVex.BLHColDiscountComAgent)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' Order matters: validate, copy the controls into the object, and only then use it. In input
    ''' mode the object gets the collection's database links before Save. After it is added, it is
    ''' replaced by a fresh object so later edits do not touch the added one.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'Kiem tra tinh len ve du lieu cap vao truoc khi update vao db
        If CheckValid() = False Then Exit Sub
        'Lay du lieu tren cac control vao cac thuoc tinh doi tuong truoc khi update
        If TakeObject() = False Then Exit Sub
        ' Co thu them vao collection khong
        If mvarInputData = True Then
            'Khoi tao cac lien ket csdl
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            ' Without IsSaveInput the record only goes into the collection in memory.
            If mvarIsSaveInput AndAlso Not mvarObjCurrent.Save() Then Exit Sub
            'Add them vao dien
            mvarCol.Add(mvarObjCurrent)
            ' The next discount is entered by the same user.
            mvarObjCurrent = New BLHDiscountComAgent(mvarCol.TableName) With {.NguoiDung = mvarObjCurrent.NguoiDung}
            'Khoa tao lien ket iolib
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ' dua du lieu tu doi tuong hien tai vao con tro doi tuong hien tai
            ShowObject()
            ' ShowObject writes non-empty text into the boxes, and each TextChanged re-enables OK.
            ' So OK must be disabled after ShowObject, not before. Cancel stays disabled after an
            ' add, leaving cmdNone as the way out.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Dua ket qua tra ve la Ok
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' This closes with OK without validating or copying the controls into the object.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' OK starts disabled and is enabled only by a text or combo change. cmdNone is shown only in
    ''' input mode.
    ''' </summary>
    Private Sub frmDiscountComAgent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Che do mac dinh thi mac dinh confirm cu la Ok
        cmdOk.NotifyDefault(True)
        ' Che do mac dinh thi vo hieu hoa nut Ok
        cmdOk.Enabled = False

        ' Lay du lieu tren con tro doi tuong.
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' Thay doi vi tri cua hai nut lenh
            cmdOk.Location = cmdCancel.Location
            ' OK is moved first, while Cancel still holds its original place. Swapping these two
            ' lines would put both buttons on the same spot.
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub


    ''' <summary>
    ''' This always returns True.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            SetStatusControls = True
        Catch ex As Exception
            ' Xu ly ngoai le
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#Region "Lay du lieu ghi len grid "
    ''' <summary>
    ''' The customer list is loaded only when ColKhachHang1 was not supplied. It is loaded by the
    ''' current object's FlagType with its database links, so mObject must already carry them. The
    ''' function returns False after an error.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            If mvarColKhachHang1 Is Nothing Then
                mvarColKhachHang1 = New BL05KhachHang1.BLColKhachHang1("DMUC_CHKhachHang")
                mvarColKhachHang1.DBWork = mvarObjCurrent.DBWork
                mvarColKhachHang1.DataIOMethod = mvarObjCurrent.DataIOMethod
                mvarColKhachHang1.LoadByFlagType(mvarObjCurrent.FlagType, Nothing)
            End If

            'Load company agent not room
            Call mvarColKhachHang1.ShowToComboBox(Me.cboComAgent)
            PrepareControls = True
        Catch ex As Exception
            ' Neu co loi thi hien ra thong bao
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged, cboComAgent.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is Me.cboComAgent
                    mvarObjCurrent.ComAgent = Me.cboComAgent.SelectedItem
                Case sender Is Me.cboNguoiDung
                    mvarObjCurrent.NguoiDung = Me.cboNguoiDung.SelectedItem
            End Select
            cmdOk.Enabled = True
        Catch ex As Exception
            ' Xu ly ngoai le
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region


#Region "Cac ham va su kien cua form"
    Private Sub txt_KeyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNgayThang.TextChanged, _
            txtDiscountFB.TextChanged, txtDiscountRoom.TextChanged, txtDiscountMiniBar.TextChanged, txtDiscountLaundry.TextChanged, txtDiscountOtherSerices.TextChanged, txtCapDo.TextChanged, txtTGTN.TextChanged, txtFlagType.TextChanged, txtStatus.TextChanged, txtGhiChu.TextChanged
        ' Clearing a box never disables OK again.
        If sender.text.trim <> "" Then cmdOk.Enabled = True
    End Sub
    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDiscountFB.KeyDown, txtNgayThang.KeyDown, txtDiscountRoom.KeyDown, txtDiscountMiniBar.KeyDown, txtDiscountLaundry.KeyDown, txtDiscountOtherSerices.KeyDown, txtCapDo.KeyDown, txtTGTN.KeyDown, txtFlagType.KeyDown, txtStatus.KeyDown, txtGhiChu.KeyDown
        If e.KeyCode = Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNgayThang.GotFocus, txtDiscountFB.GotFocus, txtDiscountRoom.GotFocus, txtDiscountMiniBar.GotFocus, txtDiscountLaundry.GotFocus, txtDiscountOtherSerices.GotFocus, txtCapDo.GotFocus, txtTGTN.GotFocus, txtFlagType.GotFocus, txtStatus.GotFocus, txtGhiChu.GotFocus
        ' Read-only boxes keep their colour.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNgayThang.LostFocus, txtDiscountFB.LostFocus, txtDiscountRoom.LostFocus, txtDiscountMiniBar.LostFocus, txtDiscountLaundry.LostFocus, txtDiscountOtherSerices.LostFocus, txtCapDo.LostFocus, txtTGTN.LostFocus, txtFlagType.LostFocus, txtStatus.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
    Private Sub Check_NumberData(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDayFrom.KeyPress, txtDayTo.KeyPress, txtDiscountFB.KeyPress, txtDiscountRoom.KeyPress, txtDiscountMiniBar.KeyPress, txtDiscountLaundry.KeyPress, txtDiscountOtherSerices.KeyPress, txtCapDo.KeyPress, txtFlagType.KeyPress, txtStatus.KeyPress
        ' This filters only typed characters; pasted text still gets through. Date, TGTN and note
        ' boxes are not filtered, so the conversions in TakeObject can still fail.
        If Not BNHDataLibrary.IsNumber(e) Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Assigning 0 sets the text "0". The resulting TextChanged enables OK, because the text is not
    ''' empty.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            Me.cboComAgent.Text = ""
            Me.txtNgayThang.Text = ""
            Me.txtDiscountFB.Text = 0
            Me.txtDiscountRoom.Text = 0
            Me.txtDiscountMiniBar.Text = 0
            Me.txtDiscountLaundry.Text = 0
            Me.txtDiscountOtherSerices.Text = 0
            Me.cboNguoiDung.Text = ""
            Me.txtCapDo.Text = 0
            Me.txtTGTN.Text = ""
            Me.txtFlagType.Text = 0
            Me.txtStatus.Text = 0
            Me.txtGhiChu.Text = ""
            Return True
        Catch ex As Exception
            ' Xu ly ngoai le
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' dua du lieu tu con tro mvarObjCurrent vao cac controls tren grid 
    ''' </summary>
    ''' <returns>Tra ve true neu thuc hien thanh cong</returns>
    ''' <remarks></remarks>
    Friend Function ShowObject() As Boolean
        Try
            ' FindStringExact gives -1 when no item matches, which clears the selection.
            Me.cboComAgent.SelectedIndex = Me.cboComAgent.FindStringExact(mvarObjCurrent.ComAgent.Ten.Trim)
            ' 1/1/1900 is the "no date" value that TakeObject stores for an empty box. Such a
            ' record is shown as today's date instead.
            Me.txtNgayThang.Text = IIf(mvarObjCurrent.NgayThang <> #1/1/1900#, mvarObjCurrent.NgayThang, Date.Today)
            ' The rates show in full, so a fractional rate is saved back unchanged. The custom format
            ' "######" of the whole numbers below prints nothing for zero, which is why zero takes
            ' the 0 branch.
            Me.txtDiscountFB.Text = IIf(mvarObjCurrent.DiscountFB <> 0, mvarObjCurrent.DiscountFB.ToString(), 0)
            Me.txtDiscountRoom.Text = IIf(mvarObjCurrent.DiscountRoom <> 0, mvarObjCurrent.DiscountRoom.ToString(), 0)
            Me.txtDiscountMiniBar.Text = IIf(mvarObjCurrent.DiscountMiniBar <> 0, mvarObjCurrent.DiscountMiniBar.ToString(), 0)
            Me.txtDiscountLaundry.Text = IIf(mvarObjCurrent.DiscountLaundry <> 0, mvarObjCurrent.DiscountLaundry.ToString(), 0)
            Me.txtDiscountOtherSerices.Text = IIf(mvarObjCurrent.DiscountOtherSerices <> 0, mvarObjCurrent.DiscountOtherSerices.ToString(), 0)
            Me.cboNguoiDung.SelectedIndex = Me.cboNguoiDung.FindStringExact(mvarObjCurrent.NguoiDung.UserName)
            Me.txtCapDo.Text = IIf(mvarObjCurrent.CapDo <> 0, mvarObjCurrent.CapDo.ToString("######"), 0)
            Me.txtDayFrom.Text = IIf(mvarObjCurrent.DayFrom <> 0, mvarObjCurrent.DayFrom.ToString("######"), 0)
            Me.txtDayTo.Text = IIf(mvarObjCurrent.DayTo <> 0, mvarObjCurrent.DayTo.ToString("######"), 0)
            Me.txtGhiChu.Text = mvarObjCurrent.GhiChu
            ' kiem tra neu la co update thanh cong thi in vao
            If mvarObjCurrent.ID = 0 Then
                cmdPrint.Enabled = False
            End If
            Return True
        Catch ex As Exception
            ' Xu ly ngoai le
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Dua du lieu tu form cua chuong trinh vao hien tai con tro (mvarObjCurrent)
    ''' De save vao db
    ''' </summary>
    ''' <returns>Tra ve true la thuc hien thanh cong </returns>
    ''' <remarks></remarks>
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                'NgayThang
                If Me.txtNgayThang.Text.Trim <> "" Then
                    .NgayThang = Me.txtNgayThang.Text.Trim
                Else
                    .NgayThang = #1/1/1900#
                End If
                ' An empty box counts as 0. Text that CDbl cannot convert goes to the catch, and
                ' the function returns False.
                .DiscountFB = If(Me.txtDiscountFB.Text.Trim <> "", CDbl(Me.txtDiscountFB.Text.Trim), 0)
                .DiscountRoom = If(Me.txtDiscountRoom.Text.Trim <> "", CDbl(Me.txtDiscountRoom.Text.Trim), 0)
                .DiscountMiniBar = If(Me.txtDiscountMiniBar.Text.Trim <> "", CDbl(Me.txtDiscountMiniBar.Text.Trim), 0)
                .DiscountLaundry = If(Me.txtDiscountLaundry.Text.Trim <> "", CDbl(Me.txtDiscountLaundry.Text.Trim), 0)
                .DiscountOtherSerices = If(Me.txtDiscountOtherSerices.Text.Trim <> "", CDbl(Me.txtDiscountOtherSerices.Text.Trim), 0)
                .CapDo = If(Me.txtCapDo.Text.Trim <> "", CInt(Me.txtCapDo.Text.Trim), 0)
                .GhiChu = Me.txtGhiChu.Text.Trim
                .DayFrom = If(Me.txtDayFrom.Text.Trim <> "", CInt(Me.txtDayFrom.Text.Trim), 0)
                .DayTo = If(Me.txtDayTo.Text.Trim <> "", CInt(Me.txtDayTo.Text.Trim), 0)
            End With
            Return True
        Catch ex As Exception
            ' Xu ly ngoai le
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region


    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        Try
            ' The day boxes must hold whole numbers and a company or agent must be selected. An ID
            ' of 0 afterwards is treated as no match, and the controls are left unchanged.
            mvarObjCurrent.LoadByComAgentAndDay(mvarObjCurrent.ComAgent.ID, CInt(txtDayFrom.Text), CInt(txtDayTo.Text))
            If mvarObjCurrent.ID <> 0 Then ShowObject()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
End Class
