Imports BSHotelSercurity
Imports PRINOVO
Imports BLData60.BNHEnumData

Public Class RightsTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test opens its own
    ''' connection through Db.Open and uses it for both the code under test and the direct SQL
    ''' checks.
    ''' </summary>
    Private ReadOnly Conn As SqlClient.SqlConnection = Db.Open()
    Private Const SQLServer As BNHDatabeseIOMethod = BNHDatabeseIOMethod.SQLServer

    ''' <summary>
    ''' Selects the entry whose text matches exactly and returns it. If nothing matches,
    ''' FindStringExact gives -1, the selection is cleared and the result is Nothing.
    ''' </summary>
    Private Shared Function Pick(f As Form, name As String, text As String) As Object
        Dim cbo = CType(Dialogs.Control(f, name), ComboBox)
        cbo.SelectedIndex = cbo.FindStringExact(text)
        Return cbo.SelectedItem
    End Function

    ''' <summary>
    ''' Clicks the named buttons one after another in the order given. For example, ("cmdAdd",
    ''' "cmdOk") first moves the selection and then confirms the dialog.
    ''' </summary>
    Private Shared Sub Click(f As Form, ParamArray buttons As String())
        For Each name In buttons
            CType(Dialogs.Control(f, name), Button).PerformClick()
        Next
    End Sub

    Private Shared Function List(f As Form, name As String) As ListView
        Return CType(Dialogs.Control(f, name), ListView)
    End Function

    ''' <summary>
    ''' Each call stores a new user under a name made unique by Db.Unique (prefix plus 8 hex
    ''' characters), in the group with ID 1, so tests never meet each other's rows.
    ''' </summary>
    Private Function NewUser() As BSNguoiDung
        Dim user As New BSNguoiDung With {.DBWork = Conn, .DataIOMethod = SQLServer, .UserName = Db.Unique("rights"), .Password = "pw"}
        user.Nhom.ID = 1
        Assert.True(user.Save())
        Return user
    End Function

    ''' <summary>
    ''' Builds a fresh object from the ID alone and loads its record and rights. CheckRight then
    ''' answers from what was stored, not from the in-memory user that the dialog edited.
    ''' </summary>
    Private Function Reloaded(user As BSNguoiDung) As BSNguoiDung
        Dim loaded As New BSNguoiDung With {.DBWork = Conn, .ID = user.ID}
        loaded.Load()
        loaded.LoadRight()
        Return loaded
    End Function

    <Fact>
    Public Sub ARightGivenIsFoundByCheckRightAndARightTakenAwayIsNot()
        Dim user = NewUser()
        Dim rights As New List(Of Integer)
        ' The step is handed the first modal dialog that the call below opens. It chooses the
        ' user, selects the first two available rights, moves them across and confirms.
        Using New Dialogs(Sub(f)
                              Pick(f, "cboNguoiDung", user.UserName)
                              Dim available = List(f, "lvRightsAvaible")
                              available.Items(0).Selected = True
                              available.Items(1).Selected = True
                              ' The IDs are read from the items' Tag before the clicks run, so the
                              ' later checks refer to the two rights that were actually chosen.
                              rights.AddRange({available.Items(0).Tag.ID, available.Items(1).Tag.ID})
                              Click(f, "cmdAdd", "cmdOk")
                          End Sub)
            Assert.True(BSHSubFunctions.SetPermissionUser(user, Conn, SQLServer))
        End Using
        ' Each assertion reloads the user, so each one reads the database state left by the
        ' dialog.
        Assert.True(Reloaded(user).CheckRight(rights(0), False))
        Assert.True(Reloaded(user).CheckRight(rights(1), False))
        Using New Dialogs(Sub(f)
                              Pick(f, "cboNguoiDung", user.UserName)
                              ' Removing the first granted item is expected to take away rights(0)
                              ' only. This relies on the granted list showing the first chosen
                              ' right first.
                              List(f, "lvQuyen").Items(0).Selected = True
                              Click(f, "cmdRemove", "cmdOk")
                          End Sub)
            Assert.True(BSHSubFunctions.SetPermissionUser(user, Conn, SQLServer))
        End Using
        ' After the removal, the first right is gone and the second is still granted, so a removal
        ' touches only the selected item.
        Assert.False(Reloaded(user).CheckRight(rights(0), False))
        Assert.True(Reloaded(user).CheckRight(rights(1), False))
    End Sub

    <Fact>
    Public Sub AGroupGetsAllRights()
        ' The group is saved first so that it has an ID and can be picked by name in the
        ' permission dialog.
        Dim group As New BSNhom With {.DBWork = Conn, .GroupName = Db.Unique("group"), .GroupCode = "G", .Description = ""}
        Assert.True(group.Save())
        Using New Dialogs(Sub(f)
                              Pick(f, "cboNguoiDung", group.GroupName)
                              Click(f, "cmdAddAll", "cmdOk")
                          End Sub)
            Assert.True(BSHSubFunctions.SetPermissionGroup(Nothing, Conn, SQLServer))
        End Using
        Dim loaded As New BSNhom With {.DBWork = Conn, .ID = group.ID}
        loaded.LoadRight()
        ' Adding every right is checked by count: the group's loaded rights must equal the number
        ' of rows in BS_DMUC_Quyen.
        Assert.Equal(CInt(Db.Scalar(Conn, "SELECT count(*) FROM BS_DMUC_Quyen")), loaded.Rights.Count)
    End Sub

    <Fact>
    Public Sub TheRightsListAddsAndDeletesARight()
        Dim code = Db.Unique("R")
        Dim rights As New BLData60.BLColMaTenParent("BS_DMUC_Quyen") With {.DBWork = Conn}
        rights.LoadAll()
        BSSubFunction.UpdateDataRights(rights, Nothing)
        ' UpdateDataRights leaves its list form open, so the form is taken as the last open
        ' frmListviewBS.
        Dim form = Application.OpenForms.OfType(Of frmListviewBS).Last()
        Dim lv = List(form, "lvListview")
        lv.Items(0).Selected = True
        Using New Dialogs(Sub(f)
                              ' In the edit dialog opened by the double-click, the code and text
                              ' are typed and OK is clicked. Then cmdNone closes the dialog so
                              ' that the call can return.
                              Dialogs.Fill("cmdOK", "txtMa", code, "txtTen", "Bán hàng")(f)
                              Click(f, "cmdNone")
                          End Sub)
            form.lvListview_DoubleClick(Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(1L, Db.Scalar(Conn, "SELECT count(*) FROM BS_DMUC_Quyen WHERE Ma = @p0", code))
        lv.SelectedItems.Clear()
        ' The new right is expected at the end of the list, so the last item is the one deleted.
        lv.Items(lv.Items.Count - 1).Selected = True
        ' No steps are given here, so every message box is answered with its first button and any
        ' other modal dialog is cancelled.
        Using New Dialogs()
            form.mnuGroupDelete_Click(Nothing, EventArgs.Empty)
        End Using
        Assert.Equal(0L, Db.Scalar(Conn, "SELECT count(*) FROM BS_DMUC_Quyen WHERE Ma = @p0", code))
        ' The list keeps its three columns after the add and the delete.
        Assert.Equal(3, lv.Columns.Count)
        form.Close()
    End Sub

    <Fact>
    Public Sub AccessTimesAreWrittenAtLogInAndLogOutAndListedByDay()
        ' RecordAccess reads the connection and the logged-in user from Program's shared fields,
        ' so both are set before the two calls that write the log-in and log-out times.
        HotelMain.Program.DBWork = Conn
        HotelMain.Program.UserLogin = NewUser()
        HotelMain.Program.RecordAccess(True)
        HotelMain.Program.RecordAccess(False)
        BSSubFunction.ShowSpyTracerTime(Conn, SQLServer, Date.Today, Date.Today.AddDays(1))
        Dim form = Application.OpenForms.OfType(Of frmListviewBS).Last()
        ' Single fails if the unique user name matches zero rows or more than one row in the day's
        ' list.
        Dim row = List(form, "lvListview").Items.Cast(Of ListViewItem).Single(Function(i) i.Text = HotelMain.Program.UserLogin.UserName)
        Assert.NotEqual("", row.SubItems(3).Text)
        form.Close()
        Dim none As New BSColThoiGianTruyNhap With {.DBWork = Conn}
        ' A day range with no records still loads successfully and gives an empty collection.
        Assert.True(none.LoadByLogIn(#1/1/1999#, #1/2/1999#))
        Assert.Equal(0, none.Count)
    End Sub

    <Fact>
    Public Sub AnAccessTimeIsEnteredOrEditedInItsFormAndABadTimeIsRefused()
        Dim user = NewUser()
        Dim times As New BSColThoiGianTruyNhap With {.DBWork = Conn}
        Dim overlaps As List(Of String) = Nothing
        ' One step drives the whole entry. It measures the layout, picks the user, has an
        ' unparseable time refused, stores a 08:00 log-in with an empty log-out, and ends the
        ' entry loop with cmdNone.
        Using d As New Dialogs(Sub(f)
                                   overlaps = Dialogs.Overlaps(f)
                                   Pick(f, "cboUserName", user.UserName)
                                   Dialogs.Fill("cmdOk", "txtLogIn", "not a date")(f)
                                   Dialogs.Fill("cmdOk", "txtLogIn", "2003-01-05 08:00", "txtLogOut", "")(f)
                                   Click(f, "cmdNone")
                               End Sub)
            Assert.True(times.InputData())
            ' Only the bad time produces a message; the valid entry adds none.
            Assert.Equal({"LogIn sai"}, d.Messages)
        End Using
        Assert.Empty(overlaps)
        Dim day As New BSColThoiGianTruyNhap With {.DBWork = Conn}
        day.LoadByLogIn(#1/5/2003#, #1/6/2003#)
        ' The stored record is found by user ID and its exact log-in time, 5 Jan 2003 08:00.
        Dim record = day.Cast(Of BSThoiGianTruyNhap).Single(Function(t) t.UserName.ID = user.ID AndAlso t.LogIn = #1/5/2003 8:00:00 AM#)
        ' Editing it (as the access-time list does): a bad time is refused and stores nothing, a good one is stored.
        Dim stayedOpen As Boolean, storedAfterBad As Object = Nothing
        Using d As New Dialogs(Sub(f)
                                   ' The selection is cleared first, so Pick's assignment is a
                                   ' real change even if the user was already selected.
                                   CType(Dialogs.Control(f, "cboUserName"), ComboBox).SelectedIndex = -1
                                   Pick(f, "cboUserName", user.UserName)
                                   Dialogs.Fill("cmdOk", "txtLogOut", "xyz")(f)
                                   ' This is captured right after the refused log-out. A still
                                   ' visible dialog with DialogResult None means the bad entry
                                   ' kept it open.
                                   stayedOpen = f.Visible AndAlso f.DialogResult = DialogResult.None
                                   ' The database is read between the bad and the good entry. A
                                   ' DBNull here shows that the refused value was never written.
                                   storedAfterBad = Db.Scalar(Conn, "SELECT LogOut FROM BS_DATA_ThoiGianTruyNhap WHERE ID = @p0", record.ID)
                                   Dialogs.Fill("cmdOk", "txtLogOut", "2003-01-05 17:00")(f)
                               End Sub)
            ' AndAlso saves only when Show returns True.
            Assert.True(record.Show() AndAlso record.Save())
            Assert.Equal({"LogOut sai"}, d.Messages)
        End Using
        Assert.True(stayedOpen)
        Assert.True(IsDBNull(storedAfterBad))
        Assert.Equal(#1/5/2003 5:00:00 PM#, Db.Scalar(Conn, "SELECT LogOut FROM BS_DATA_ThoiGianTruyNhap WHERE ID = @p0", record.ID))
    End Sub
End Class
