''' <summary>The main MDI window: its menu opens each job through the parts' own entry points.</summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form
    Private ReadOnly mnuMain As New MenuStrip

    Public Sub New()
        ' Being an MDI container lets ShowList and ShowDiscountGrid open their windows inside this
        ' one through MdiParent = Me.
        IsMdiContainer = True
        Size = New Size(1024, 700)
        MainMenuStrip = mnuMain
        Controls.Add(mnuMain)
        ' Each Entry holds a lambda that runs only when its item is clicked. Hotel options calls
        ' Ask with an empty String value and no dates, so v is the code the user typed.
        AddMenu("&Hệ thống", {
            Entry("Đổi người dùng", AddressOf ChangeUser),
            Entry("Đổi mật khẩu", Sub() UserLogin.ChangePassword()),
            Entry("Hotel options", Sub() Ask("Option code", Sub(d1, d2, v) EditOption(CStr(v)), "", False)),
            Entry("Thoát", Sub() Close())})
        ' The user and group entries build new collections on each click, so every window reads
        ' current data.
        AddMenu("&Người dùng", {
            Entry("Danh sách người dùng", AddressOf ShowUsers),
            Entry("Nhập người dùng", Sub() NewUsers().InputData("Người dùng")),
            Entry("Danh sách nhóm", Sub() LoadedGroups().UpdateData(UserLogin, Me)),
            Entry("Nhập nhóm", Sub() NewGroups().InputData("Nhóm")),
            Entry("Danh sách quyền", AddressOf ShowRights),
            Entry("Phân quyền người dùng", Sub() BSHSubFunctions.SetPermissionUser(UserLogin, DBWork, DataIO)),
            Entry("Phân quyền nhóm", Sub() BSHSubFunctions.SetPermissionGroup(UserLogin, DBWork, DataIO)),
            Entry("Thời gian truy nhập", Sub() Ask("Thời gian truy nhập", Sub(d1, d2, v) PRINOVO.BSSubFunction.ShowSpyTracerTime(DBWork, DataIO, d1, d2, Me)))})
        ' The rate list asks for a date range and loads only rates within it; All exchange rates
        ' loads every row.
        AddMenu("&Tỷ giá", {
            Entry("Enter exchange rates", Sub() Prepared(New SyviVex.BLColTheoDoiTyGia).InputData(Currencies(), "Exchange rates")),
            Entry("Exchange rate list", Sub() Ask("Exchange rates", Sub(d1, d2, v) ShowRates(Sub(c) c.LoadByNgayThang(d1, d2)))),
            Entry("All exchange rates", Sub() ShowRates(Sub(c) c.LoadAll())),
            Entry("Latest rate", AddressOf ShowLatestRate)})
        ' Discount for a stay nests two prompts: first an agent picked from Customers, then a
        ' typed day count, and it loads that agent's discount for today. In Discount list, a blank
        ' flag loads by date only and any other text is passed as a flag with the dates.
        AddMenu("&Giảm giá", {
            Entry("Enter agent discounts", Sub() Prepared(New SyviVex.BLHColDiscountComAgent).InputData(Customers(), "Discounts", True, UserLogin)),
            Entry("Discount for a stay", Sub() Ask("Company/agent", Sub(d1, d2, agent) Ask("Days of stay", Sub(e1, e2, days) ShowDiscounts(Sub(c) c.LoadByComAgentAndDayTrongKhoang(agent.ID, CInt(days), Date.Today)), "", False), Customers(), False)),
            Entry("Discount list", Sub() Ask("Flag type", Sub(d1, d2, flag) ShowDiscounts(Sub(c) If CStr(flag).Trim = "" Then c.LoadByNgayThang(d1, d2) Else c.LoadByNgayThang(CInt(flag), d1, d2)), "")),
            Entry("All discounts", Sub() ShowDiscounts(Sub(c) c.LoadAll())),
            Entry("Discounts of a parent", Sub() Ask("Parent ID", Sub(d1, d2, v) ShowDiscounts(Sub(c) c.LoadByParent(CInt(v))), "", False)),
            Entry("Discounts in a grid", AddressOf ShowDiscountGrid),
            Entry("Guest discounts", Sub() Prepared(New SyviVex.BLHColDiscountGuest).InputData("Guest discounts")),
            Entry("Deduction accounts", Sub() Prepared(New BLData60.BLHTableAccountant.BLHColAccTaiKhoanGiamTru).InputData("Deduction accounts", True, UserLogin))})
        ' Pending key actions turns the typed number into a lock status and calls LoadByParent
        ' with its defaults: 5 minutes and an empty FO server.
        AddMenu("Thẻ &khóa", {
            Entry("Enter key cards", Sub() BeldeLor.DATA_FOLogKeyCard_Ctrl.InputData(Prepared(New BeldeLor.DATA_FOLogKeyCard_COLL), UserLogin, "Key cards")),
            Entry("Key card log", Sub() ShowKeyCards(Sub(c) c.LoadAll())),
            Entry("Pending key actions", Sub() Ask("Lock status", Sub(d1, d2, v) ShowKeyCards(Sub(c) c.LoadByParent(CInt(v))), "", False))})
        ' The tracing entries pass the program's connection and IO mode; the Review entries load
        ' one record by a typed ID.
        AddMenu("&Theo dõi", {
            Entry("Actions in a date range", Sub() Ask("Actions", Sub(d1, d2, v) BSHSubFunctions.ShowSpyTracerAction(DBWork, DataIO, d1, d2, Me))),
            Entry("Actions of one kind", Sub() Ask("Action code", Sub(d1, d2, v) BSHSubFunctions.ShowSpyTracerAction(CInt(v), DBWork, DataIO, d1, d2, Me), "")),
            Entry("Actions of one user", AddressOf ShowUserActions),
            Entry("Actions of one object", Sub() Ask("Object ID", Sub(d1, d2, v) BSHSubFunctions.ShowSpyTracerObjectID(CInt(v), DBWork, DataIO, d1, d2, Me), "")),
            Entry("All actions of one object", Sub() Ask("Object ID", Sub(d1, d2, v) BSHSubFunctions.ShowSpyTracerObjectID(CInt(v), DBWork, DataIO, Me), "", False)),
            Entry("Enter actions", Sub() NewActions().InputData("Actions")),
            Entry("Value trace", Sub() Prepared(New BSColTheoDoiGiaTri With {.NguoiDung = UserLogin}).InputData("Value trace")),
            Entry("Review a value trace", Sub() Ask("Value trace ID", Sub(d1, d2, v) Review(New BSTheoDoiGiaTri, CInt(v)), "", False)),
            Entry("Shift trace", Sub() Prepared(New BS_DATA_TraceShift_COLL).InputData("Shift trace")),
            Entry("Review a shift", Sub() Ask("Shift ID", Sub(d1, d2, v) Review(New BS_DATA_TraceShift, CInt(v)), "", False))})
        ' The title is set once here and again by ChangeUser.
        ShowUserInTitle()
    End Sub

    Private Sub AddMenu(ByVal Caption As String, ByVal Items As ToolStripItem())
        Dim menu As New ToolStripMenuItem(Caption)
        menu.DropDownItems.AddRange(Items)
        mnuMain.Items.Add(menu)
    End Sub

    ''' <summary>
    ''' Wrapping Action in Sub() fits it to the menu item's click handler, which takes sender and
    ''' event arguments.
    ''' </summary>
    Private Shared Function Entry(ByVal Caption As String, ByVal Action As Action) As ToolStripItem
        Return New ToolStripMenuItem(Caption, Nothing, Sub() Action())
    End Function

    Private Sub ShowUserInTitle()
        Text = "Hotel management - " & UserLogin.UserName
    End Sub

    Private Sub ChangeUser()
        Dim newUser As PRINOVO.BSNguoiDung = Nothing
        ' ChangeUser fills newUser and returns True only when the switch went ahead.
        If UserLogin.ChangeUser(newUser) Then
            ' The log-out must be written before UserLogin changes, because RecordAccess(False)
            ' completes the access time that was opened for the old user.
            RecordAccess(False)
            UserLogin = newUser
            RecordAccess(True)
            ShowUserInTitle()
        End If
    End Sub

    Private Function NewUsers() As PRINOVO.BSColNguoiDung
        Return New PRINOVO.BSColNguoiDung With {.DBWork = DBWork, .DataIOMethod = DataIO}
    End Function

    Private Function NewGroups() As PRINOVO.BSColNhom
        Return New PRINOVO.BSColNhom With {.DBWork = DBWork, .DataIOMethod = DataIO}
    End Function

    Private Function LoadedGroups() As PRINOVO.BSColNhom
        Dim groups = NewGroups()
        groups.LoadAll()
        Return groups
    End Function

    ''' <summary>Record with the program's connection and data-IO mode.</summary>
    Private Shared Function Prepared(Of T As BLData60.BNHBaseDataClass)(ByVal Record As T) As T
        Record.DBWork = DBWork
        Record.DataIOMethod = DataIO
        Return Record
    End Function

    ''' <summary>Loads the record of this ID, shows it, and saves it on OK.</summary>
    Private Shared Sub Review(ByVal Record As Object, ByVal ID As Integer)
        ' Record is typed Object, so ID, Show and Save bind late; AndAlso makes Show run only
        ' after a successful Load and Save only when Show returns True.
        Record.ID = ID
        If Prepared(Of BLData60.BNHBaseDataClass)(Record).Load() AndAlso Record.Show() Then Record.Save()
    End Sub

    Private Function NewActions() As BSColTheoDoiHanhDong
        Return New BSColTheoDoiHanhDong With {.DBWork = DBWork, .DataIOMethod = DataIO}
    End Function

    ''' <summary>Edits the hotel option of this code and saves it with the logged-in user (which records the action).</summary>
    Private Sub EditOption(ByVal Code As String)
        Dim opt As New SyviVex.BLHotelOptions With {.DBWork = DBWork, .DataIOMethod = DataIO, .Ma = Code.Trim}
        opt.LoadByMa()
        ' An ID equal to SystemOptions.TuyChonVoId after LoadByMa is taken to mean no option has
        ' this code.
        If opt.ID = BHMSystemConstDefine.SystemOptions.TuyChonVoId Then
            MessageBox.Show("No hotel option has the code " & Code, "Hotel options", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf opt.Show("Hotel options") Then
            opt.Save(UserLogin)
        End If
    End Sub

    Private Shared Function Currencies() As BLData60.BLColIndex
        ' Each call loads the currency list again; ShowLatestRate loads it once and shares it
        ' between both prompts.
        Dim col = Prepared(New BLData60.BLColIndex("DMUC_CHDonViTienTe"))
        col.LoadAll()
        Return col
    End Function

    Private Sub ShowRates(ByVal Load As Action(Of SyviVex.BLColTheoDoiTyGia))
        Dim rates = Prepared(New SyviVex.BLColTheoDoiTyGia)
        Load(rates)
        ' AddNew enters rates into a new collection and appends only those to the list, so rows
        ' already shown are not drawn twice.
        ShowList("Exchange rates", {"Ngày", "Tiền tệ 1", "Tiền tệ 2", "Tỷ giá", "Nguồn"}, Sub(lv) rates.ShowToListView(lv, True),
                 Sub(lv)
                     Dim added = Prepared(New SyviVex.BLColTheoDoiTyGia)
                     added.InputData(Currencies(), "Exchange rates")
                     added.ShowToListView(lv)
                 End Sub)
    End Sub

    Private Shared Function Customers() As BL05KhachHang1.BLColKhachHang1
        Dim col = Prepared(New BL05KhachHang1.BLColKhachHang1("DMUC_CHKhachHang"))
        col.LoadByFlagType(0, Nothing)
        Return col
    End Function

    ''' <summary>
    ''' The list view and the grid use the same headers, so both show the same columns.
    ''' </summary>
    Private Shared ReadOnly DiscountHeaders As String() = {"Công ty/Đại lý", "Ngày", "Số ngày", "Phòng", "Ăn uống", "Minibar", "Giặt là", "Khác", "Ghi chú"}

    ''' <summary>Lists the discounts that Load loads; the list's buttons save or delete them all.</summary>
    Private Sub ShowDiscounts(ByVal Load As Action(Of SyviVex.BLHColDiscountComAgent))
        Dim discounts = Prepared(New SyviVex.BLHColDiscountComAgent)
        Load(discounts)
        ' The list is cleared only when Delete returns True.
        ShowList("Discounts", DiscountHeaders, Sub(lv) discounts.ShowToListView(lv), Nothing,
                 {("Save", Sub(lv) discounts.Save()), ("Delete", Sub(lv)
                                                                      If discounts.Delete() Then lv.Items.Clear()
                                                                  End Sub)})
    End Sub

    Private Sub ShowDiscountGrid()
        Dim discounts = Prepared(New SyviVex.BLHColDiscountComAgent)
        discounts.LoadAll()
        Dim grid As New Xceed.Grid.GridControl With {.Dock = DockStyle.Fill}
        For Each header In DiscountHeaders
            grid.Columns.Add(header, 100)
        Next
        discounts.ShowToXceedGrid(grid, True)
        Dim frm As New Form With {.Text = "Discounts", .MdiParent = Me, .Size = New Size(900, 400)}
        frm.Controls.Add(grid)
        frm.Show()
    End Sub

    ''' <summary>Lists the key card records that Load loads; double-clicking one shows it and saves it on OK.</summary>
    Private Sub ShowKeyCards(ByVal Load As Action(Of BeldeLor.DATA_FOLogKeyCard_COLL))
        Dim cards = Prepared(New BeldeLor.DATA_FOLogKeyCard_COLL)
        Load(cards)
        ' Passing True adds the Add New row, whose Tag is the String ADD_NEW_ITEM; that String tag
        ' is what makes ShowList run AddNew on double-click.
        ShowList("Key cards", {"Phòng", "Khách", "Số thẻ", "Ngày đến", "Ngày đi", "Trạng thái", "Người dùng", "Thời gian", "Ghi chú"},
                 Sub(lv) BeldeLor.DATA_FOLogKeyCard_Ctrl.ShowToListView(cards, lv, True),
                 Sub(lv)
                     ' A new collection for each add keeps the appended rows to the cards entered
                     ' in this dialog.
                     Dim added = Prepared(New BeldeLor.DATA_FOLogKeyCard_COLL)
                     BeldeLor.DATA_FOLogKeyCard_Ctrl.InputData(added, UserLogin, "Key cards")
                     BeldeLor.DATA_FOLogKeyCard_Ctrl.ShowToListView(added, lv)
                 End Sub,
                 Open:=Sub(item)
                           ' ShowToItem stores the record itself in Tag, so the card edited here
                           ' is the one shown in the row.
                           Dim card As BeldeLor.DATA_FOLogKeyCard_CLS = item.Tag
                           ' The row is redrawn in place at its index, and only when the dialog
                           ' closes with OK and the save returns True.
                           If BeldeLor.DATA_FOLogKeyCard_Ctrl.Show(card, "Key card", UserLogin) AndAlso card.Save() Then
                               BeldeLor.DATA_FOLogKeyCard_Ctrl.ShowToListView(card, item.ListView, item.Index)
                           End If
                       End Sub)
    End Sub

    Private Sub ShowLatestRate()
        Dim list = Currencies()
        ' Both prompts have no dates, and c1 and c2 are the currencies picked from the list, read
        ' late-bound for ID and Ma.
        Ask("Currency 1", Sub(d1, d2, c1) Ask("Currency 2", Sub(e1, e2, c2)
                                                                 Dim rate As Double
                                                                 If SyviVex.BHMSubFunctions.GetLastesExchangeRate(rate, DBWork, c1.ID, c2.ID) Then
                                                                     MessageBox.Show(c1.Ma & "/" & c2.Ma & ": " & rate, "Latest rate")
                                                                 End If
                                                             End Sub, list, False), list, False)
    End Sub

    ''' <summary>A list window in the main window: one column per header, filled by Fill; double-clicking the add-new row runs AddNew on the list (which appends what it entered), another row Open on that row (which redraws it); each button runs its action on the list.</summary>
    Private Sub ShowList(ByVal Caption As String, ByVal Headers As String(), ByVal Fill As Action(Of ListView), Optional ByVal AddNew As Action(Of ListView) = Nothing,
                         Optional ByVal Buttons As (Text As String, Click As Action(Of ListView))() = Nothing, Optional ByVal Open As Action(Of ListViewItem) = Nothing)
        ' FullRowSelect lets a click on any column select the row that the double-click handler
        ' reads.
        Dim lv As New ListView With {.View = View.Details, .Dock = DockStyle.Fill, .FullRowSelect = True}
        For Each header In Headers
            lv.Columns.Add(header, 120)
        Next
        Fill(lv)
        ' A double-click chooses by tag type: a String tag, as on the Add New row, runs AddNew;
        ' any other tag, Nothing included, runs Open.
        AddHandler lv.DoubleClick, Sub()
                                       If lv.SelectedItems.Count = 0 Then Return
                                       Dim tag = lv.SelectedItems(0).Tag
                                       If TypeOf tag Is String Then
                                           If AddNew IsNot Nothing Then AddNew(lv)
                                       ElseIf Open IsNot Nothing Then
                                           Open(lv.SelectedItems(0))
                                       End If
                                   End Sub
        ' The window opens modeless as an MDI child, so ShowList returns at once while its lambdas
        ' keep the collection alive.
        Dim frm As New Form With {.Text = Caption, .MdiParent = Me, .Size = New Size(900, 400)}
        frm.Controls.Add(lv)
        ' If(Buttons, {}) lets callers omit the buttons.
        For Each b In If(Buttons, {})
            Dim button As New Button With {.Text = b.Text, .Dock = DockStyle.Bottom}
            ' A VB For Each variable is new on each pass, so every button runs its own action.
            AddHandler button.Click, Sub() b.Click(lv)
            frm.Controls.Add(button)
        Next
        frm.Show()
    End Sub

    Private Sub ShowRights()
        Dim rights As New BLData60.BLColMaTenParent("BS_DMUC_Quyen") With {.DBWork = DBWork, .DataIOMethod = DataIO}
        rights.LoadAll()
        PRINOVO.BSSubFunction.UpdateDataRights(rights, Me)
    End Sub

    Private Sub ShowUserActions()
        Dim users = NewUsers()
        users.LoadAll()
        ' The user picked in the combo arrives as v and is cast back to a user.
        Ask("User", Sub(d1, d2, v) BSHSubFunctions.ShowSpyTracerAction(CType(v, PRINOVO.BSNguoiDung), DBWork, DataIO, d1, d2, Me), users)
    End Sub

    ''' <summary>
    ''' Asks for a date range (today from 00:00 to 23:59 unless changed) and, when Value is given, one
    ''' more value: one picked from Value's list (users, currencies), or a number typed when Value is a String. Runs
    ''' Job with them on OK.
    ''' </summary>
    Private Sub Ask(ByVal Caption As String, ByVal Job As Action(Of Date, Date, Object), Optional ByVal Value As Object = Nothing, Optional ByVal bDates As Boolean = True)
        Dim frm As New Form With {.Text = Caption, .FormBorderStyle = FormBorderStyle.FixedDialog, .ClientSize = New Size(320, 140)}
        ' The range defaults to today from 00:00 to 23:59: Today plus one day minus one minute.
        ' Hidden boxes keep these defaults, so the CDate calls below still succeed when bDates is
        ' False.
        Dim txtFrom As New TextBox With {.Text = Today.ToString("yyyy-MM-dd HH:mm"), .Bounds = New Rectangle(110, 10, 200, 23), .Visible = bDates}
        Dim txtTo As New TextBox With {.Text = Today.AddDays(1).AddMinutes(-1).ToString("yyyy-MM-dd HH:mm"), .Bounds = New Rectangle(110, 40, 200, 23), .Visible = bDates}
        Dim cboValue As New ComboBox With {.Bounds = New Rectangle(110, 70, 200, 23), .Visible = Value IsNot Nothing}
        ' A String Value leaves the combo editable for typing; any other Value fills a drop-down
        ' list through its ShowToComboBox, bound late.
        If Value IsNot Nothing AndAlso TypeOf Value IsNot String Then
            cboValue.DropDownStyle = ComboBoxStyle.DropDownList
            Value.ShowToComboBox(cboValue)
        End If
        Dim cmdOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(230, 105, 80, 25)}
        frm.Controls.AddRange({New Label With {.Text = "Từ", .Location = New Point(10, 13), .Visible = bDates}, txtFrom,
                               New Label With {.Text = "Đến", .Location = New Point(10, 43), .Visible = bDates}, txtTo,
                               New Label With {.Text = Caption, .Location = New Point(10, 73), .Visible = Value IsNot Nothing}, cboValue, cmdOk})
        frm.AcceptButton = cmdOk
        If frm.ShowDialog(Me) = DialogResult.OK Then
            ' Job gets the picked object when there is one, otherwise the typed text.
            Job(CDate(txtFrom.Text), CDate(txtTo.Text), If(cboValue.SelectedItem, cboValue.Text))
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm.Dispose()
    End Sub

    Private Sub ShowUsers()
        Dim users = NewUsers()
        users.LoadAll()
        ' The user list gets the logged-in user and a freshly loaded group list.
        users.UpdateData(UserLogin, LoadedGroups(), Me)
    End Sub
End Class
