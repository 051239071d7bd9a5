Imports BSHotelSercurity
Imports PRINOVO
Imports BLData60.BNHEnumData

Public Class ActionsTests
    ''' <summary>
    ''' Each object and helper below uses this connection as its DBWork. xUnit builds a new instance
    ''' of the class for every test, so each test gets its own connection.
    ''' </summary>
    Private ReadOnly Conn As SqlClient.SqlConnection = Db.Open()
    ''' <summary>
    ''' User 1 is the Parent of every recorded action. The list form is expected to show that user
    ''' as "admin".
    ''' </summary>
    Private ReadOnly Admin As New BSNguoiDung With {.DBWork = Conn, .ID = 1}
    ''' <summary>
    ''' Today to Tonight spans one calendar day. The date-filtered loads use this window to find
    ''' actions stamped by the server clock.
    ''' </summary>
    Private ReadOnly Today As Date = Date.Today
    Private ReadOnly Tonight As Date = Date.Today.AddDays(1)

    ''' <summary>Records an action of the administrator as SyviVex does: the date is the server's, or the one given.</summary>
    Private Function Record(actionID As Integer, objectID As Integer, Optional day As Date = Nothing) As BSTheoDoiHanhDong
        ' TableID is always BSTable.TuyChon, so between calls only the ActionID, the ObjectID and
        ' the date vary.
        Dim action As New BSTheoDoiHanhDong With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer, .Parent = Admin,
                                                  .TableID = BSTable.TuyChon, .ActionID = actionID, .ObjectID = objectID}
        ' Comparing with Nothing tests for Date.MinValue, the default of the optional argument. A
        ' caller therefore cannot pass that exact value as an explicit day.
        If day = Nothing Then Assert.True(BSHSubFunctions.GetServeDate(action.NgayThang, Conn)) Else action.NgayThang = day
        Assert.True(action.Save())
        Return action
    End Function

    ''' <summary>
    ''' Runs one loader on a fresh collection and fails the test if the loader returns False. It
    ''' returns the IDs in load order, so callers can use Equal, Contains or Subset on them.
    ''' </summary>
    Private Function Loaded(load As Func(Of BSColTheoDoiHanhDong, Boolean)) As List(Of Integer)
        Dim col As New BSColTheoDoiHanhDong With {.DBWork = Conn}
        Assert.True(load(col))
        Return col.Cast(Of BSTheoDoiHanhDong).Select(Function(a) a.ID).ToList()
    End Function

    <Fact>
    Public Sub TheServerDateIsTheDatabaseClock()
        Dim serverDate As Date
        Assert.True(BSHSubFunctions.GetServeDate(serverDate, Conn))
        ' Allowing one minute either way means the check holds only while the machine clock and
        ' the database clock agree within that margin.
        Assert.InRange(serverDate, Date.Now.AddMinutes(-1), Date.Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub EachFilterListsOnlyItsOwnActions()
        ' A random six-digit ObjectID keeps these rows apart from rows left by earlier runs. Next
        ' excludes its upper bound, so objectID + 1 is at most 999999.
        Dim objectID = New Random().Next(100000, 999999)
        Dim mine = Record(BSActionEnum.UpdateTTMayIn, objectID)
        Dim otherKind = Record(BSHotelEnumConst.SystemActionID.CheckIn, objectID)
        Dim otherObject = Record(BSActionEnum.UpdateTTMayIn, objectID + 1)
        ' This action is stamped long before Today. It must be missing from every load filtered to
        ' today's window but present in the unfiltered LoadByObjectID.
        Dim old = Record(BSActionEnum.UpdateTTMayIn, objectID, #1/2/2001#)
        Dim inDay = Loaded(Function(c) c.LoadByNgayThang(Today, Tonight))
        ' The check uses Subset rather than Equal because other runs may also have recorded
        ' actions today. The day's list can therefore hold more than these three.
        Assert.Subset(New HashSet(Of Integer)(inDay), New HashSet(Of Integer)({mine.ID, otherKind.ID, otherObject.ID}))
        Assert.DoesNotContain(old.ID, inDay)
        ' Only membership is checked here, for the same reason.
        Dim ofKind = Loaded(Function(c) c.LoadByNgayThangVaHanhDong(BSActionEnum.UpdateTTMayIn, Today, Tonight))
        Assert.Contains(mine.ID, ofKind)
        Assert.DoesNotContain(otherKind.ID, ofKind)
        ' Equal also checks order. Two rows are expected, in the order they were saved: the one
        ' that matches kind and object, then the one that matches only the object. The old action
        ' falls outside the window.
        Assert.Equal({mine.ID, otherKind.ID}, Loaded(Function(c) c.LoadByNgayThangVaObjectID(objectID, Today, Tonight)))
        ' Without a date filter the old action joins the list. It comes last, matching the order
        ' of the saves.
        Assert.Equal({mine.ID, otherKind.ID, old.ID}, Loaded(Function(c) c.LoadByObjectID(objectID)))
        Assert.Contains(mine.ID, Loaded(Function(c) c.LoadByNgayThangVaUser(Today, Tonight, 1)))
        ' A load for user -1 must still return True; an empty result counts as success.
        Assert.Empty(Loaded(Function(c) c.LoadByNgayThangVaUser(Today, Tonight, -1)))
        ' This window closes before even the old action's stamp, so none of the four rows falls
        ' inside it.
        Assert.Empty(Loaded(Function(c) c.LoadByNgayThangVaObjectID(objectID, #1/1/2000#, #1/1/2001#)))
    End Sub

    <Fact>
    Public Sub TheActionListShowsUserActionTableAndObject()
        Dim objectID = New Random().Next(100000, 999999)
        Record(BSActionEnum.UpdateTTMayIn, objectID)
        ' The helper opens a frmListviewBS for this object. The test finds it as the last open
        ' form of that type, so no other such form may still be open.
        Assert.True(BSHSubFunctions.ShowSpyTracerObjectID(objectID, Conn, BNHDatabeseIOMethod.SQLServer))
        Dim list = Application.OpenForms.OfType(Of frmListviewBS).Last()
        Dim row = CType(Dialogs.Control(list, "lvListview"), ListView).Items(0)
        ' Only one action carries this ObjectID, so it is row 0. Its first four columns are
        ' expected to read user, action text, table name and object ID.
        Assert.Equal({"admin", "Change System Options", "DMUC_CHTuyChon", CStr(objectID)}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(4).Select(Function(c) c.Text))
        ' The row is redrawn from its item, alone and at its position.
        Dim action = CType(row.Tag, BSTheoDoiHanhDong), item As Object = row
        ' The object changes only in memory, with no Save. This shows that ShowToListView rewrites
        ' the row from the object, not from the database.
        action.ObjectID += 1
        Using New Dialogs()
            ' Passing the existing row as an Object makes ShowToListView update that row in place.
            ' The second call below does the same with an explicit position of 0.
            Assert.True(action.ShowToListView(item))
        End Using
        ' SubItems(3) is the object column checked above.
        Assert.Equal(CStr(objectID + 1), row.SubItems(3).Text)
        action.ObjectID += 1
        Using New Dialogs()
            Assert.True(action.ShowToListView(item, 0))
        End Using
        Assert.Equal(CStr(objectID + 2), row.SubItems(3).Text)
        list.Close()
    End Sub

    <Fact>
    Public Sub ActionsEnteredByHandAreStoredAndReviewed()
        Dim objectID = New Random().Next(100000, 999999)
        Dim col As New BSColTheoDoiHanhDong With {.DBWork = Conn}
        Using d As New Dialogs(Sub(f)
                              ' Both fills use the same table, action and object values as the
                              ' direct insert further down. Each fill is confirmed with cmdOK, and
                              ' input then ends with cmdNone.
                              Dialogs.Fill("cmdOK", "txtTableID", "49", "txtActionID", "73", "txtObjectID", CStr(objectID))(f)
                              CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                          End Sub)
            ' A valid entry must make InputData return True, and d.Messages must stay empty.
            Assert.True(col.InputData("Actions"))
            Assert.Empty(d.Messages)
        End Using
        ' A failed save keeps the action out of the list.
        Dim unsaved As New BSColTheoDoiHanhDong With {.DBWork = New SqlClient.SqlConnection}
        Using New Dialogs(Sub(f)
                              Dialogs.Fill("cmdOK", "txtTableID", "49", "txtActionID", "73", "txtObjectID", "1")(f)
                              CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                          End Sub)
            ' The return value is not checked; only the resulting count matters.
            unsaved.InputData("Actions")
        End Using
        Assert.Equal(0, unsaved.Count)
        Dim stored = Loaded(Function(c) c.LoadByObjectID(objectID))
        ' The object ID is random, so exactly one stored row shows that the first InputData saved
        ' the entry once.
        Assert.Single(stored)
        Dim action As New BSTheoDoiHanhDong With {.DBWork = Conn, .ID = stored(0)}
        action.Load()
        Dim shown As String = Nothing
        Using d As New Dialogs(Sub(f)
                              ' The text is read before the fill, so it captures what Show
                              ' displayed for the loaded entry.
                              shown = CType(Dialogs.Control(f, "txtObjectID"), TextBox).Text
                              ' Blanking txtTableID is expected to give TableID 0. Action 5 is
                              ' expected to display as the text asserted below.
                              Dialogs.Fill("cmdOK", "txtActionID", "5", "txtTableID", "")(f)
                          End Sub)
            Assert.True(action.Show())
            Assert.Empty(d.Messages)
        End Using
        ' The object ID is expected with digit grouping, for example 123456 shown as "123,456"
        ' under a culture that uses a comma separator.
        Assert.Equal(objectID.ToString("###,###"), shown)
        Assert.Equal("Cancellation", action.ActionShow)
        Assert.Equal(0, action.TableID)
        ' A copy is a new entry; the original keeps its ID.
        Dim twin = action.Copy()
        Assert.Equal({0, stored(0)}, {twin.ID, action.ID})
        ' An entry without a date is read, and the connection stays usable.
        Dim undated As New BSTheoDoiHanhDong With {.DBWork = Conn, .ID = CInt(Db.Scalar(Conn, "INSERT INTO BS_DATA_TheoDoiHoatDong (Parent, TableID, ActionID, ObjectID) VALUES (1, 49, 73, @p0) RETURNING ID", objectID))}
        Using New Dialogs()
            Assert.True(undated.Load())
        End Using
        ' The missing date comes back as Nothing, which for a Date is Date.MinValue.
        Assert.Equal(Nothing, undated.NgayThang)
        Assert.Equal(1L, Db.Scalar(Conn, "SELECT count(*) FROM BS_DATA_TheoDoiHoatDong WHERE ID = @p0", undated.ID))
    End Sub
End Class
