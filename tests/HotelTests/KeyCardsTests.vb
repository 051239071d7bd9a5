Imports BeldeLor
Imports BLData60.BNHEnumData

Public Class KeyCardsTests
    Private ReadOnly Conn As SqlClient.SqlConnection = Db.Open()

    Private Function Card(room As String, Optional status As DATA_FOLogKeyCard_CLS.LockStatus = 0, Optional server As String = "FO1", Optional minutesAgo As Integer = 0) As DATA_FOLogKeyCard_CLS
        Dim now As Date
        BSHotelSercurity.BSHSubFunctions.GetServeDate(now, Conn)
        ' The status goes into Parent, and TGTN is set minutesAgo before the server clock. This
        ' lets the time-window loads below be measured against server time.
        Dim c As New DATA_FOLogKeyCard_CLS With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer, .SoPhong = room, .GuestName = "Lan",
            .CardNo = New Random().Next(1000, 99999), .RoomPass = "1234", .DateIn = #4/1/2009#, .Parent = status, .FOServer = server, .TGTN = now.AddMinutes(-minutesAgo)}
        ' NguoiDung is set by ID after construction, and loads read it back as admin.
        c.NguoiDung.ID = 1
        Assert.True(c.Save())
        Return c
    End Function

    Private Function Loaded(load As Func(Of DATA_FOLogKeyCard_COLL, Boolean)) As DATA_FOLogKeyCard_COLL
        Dim col As New DATA_FOLogKeyCard_COLL With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer}
        Assert.True(load(col))
        Return col
    End Function

    <Fact>
    Public Sub AKeyCardIsStoredLoadedByIDAndCardNoAndItsRoomLookedUp()
        ' The room name is unique to this run, so the per-room lookups below see only this test's
        ' cards.
        Dim room = Db.Unique("R")
        Dim saved = Card(room)
        Dim byID As New DATA_FOLogKeyCard_CLS With {.DBWork = Conn, .ID = saved.ID}
        Assert.True(byID.Load())
        Assert.Equal({room, "Lan", "1234", "FO1", "admin"}, {byID.SoPhong, byID.GuestName, byID.RoomPass, byID.FOServer, byID.NguoiDung.UserName})
        ' A card saved without a DateOut reads back as Date.MinValue.
        Assert.Equal({#4/1/2009#, Date.MinValue}, {byID.DateIn, byID.DateOut})
        Dim byCard As New DATA_FOLogKeyCard_CLS With {.DBWork = Conn}
        Assert.True(byCard.LoadByCardNo(saved.CardNo))
        Assert.Equal(saved.ID, byCard.ID)
        Using New Dialogs(Dialogs.Fill("cmdOk", "txtGuestName", "Lan Anh"))
            ' Show is expected to apply the edited guest name to byID in memory.
            Assert.True(DATA_FOLogKeyCard_Ctrl.Show(byID, "Key card"))
        End Using
        Assert.Equal("Lan Anh", byID.GuestName)
        byID.RoomPass = "9876"
        Assert.True(byID.UpdateRoomPass())
        ' The new pass is found again through the room alone.
        Assert.Equal("9876", DATA_FOLogKeyCard_CLS.GetRoomPass_SoPhong(Conn, room))
        ' Copy with IsSave stores a new row, so the room's highest ID moves to the copy.
        Dim copy = byID.Copy(IsSave:=True)
        Assert.NotEqual(byID.ID, copy.ID)
        Assert.Equal(copy.ID, DATA_FOLogKeyCard_CLS.GetMaxID_SoPhong(Conn, room))
        ' Table-wide maxima are bounded only from below, since other rows may exceed them.
        Assert.InRange(DATA_FOLogKeyCard_CLS.GetMaxID(Conn), copy.ID, Integer.MaxValue)
        Assert.InRange(DATA_FOLogKeyCard_CLS.GetMaxCardNo(Conn), saved.CardNo, Integer.MaxValue)
        Assert.True(copy.Delete())
        ' Deleting the copy returns the room's highest ID to the first card. A room with no cards
        ' gives 0.
        Assert.Equal(saved.ID, DATA_FOLogKeyCard_CLS.GetMaxID_SoPhong(Conn, room))
        Assert.Equal(0, DATA_FOLogKeyCard_CLS.GetMaxID_SoPhong(Conn, Db.Unique("none")))
    End Sub

    <Fact>
    Public Sub PendingKeyActionsAreThoseOfTheStatusInTheLastMinutesForTheServer()
        Dim room = Db.Unique("P")
        ' All four cards share one room. One has the default status, one uses another server, one
        ' is stamped ten minutes back, and one is CheckOutKey.
        Dim mine = Card(room), otherServer = Card(room, server:="FO2"), old = Card(room, minutesAgo:=10)
        Dim otherStatus = Card(room, DATA_FOLogKeyCard_CLS.LockStatus.CheckOutKey)
        ' Results are narrowed to this room so that cards from other runs are ignored.
        Dim ids = Function(col As DATA_FOLogKeyCard_COLL) col.Cast(Of DATA_FOLogKeyCard_CLS).Where(Function(c) c.SoPhong = room).Select(Function(c) c.ID)
        ' The arguments are status, minutes and server. Within 5 minutes on FO1, only the default
        ' card matches.
        Assert.Equal({mine.ID}, ids(Loaded(Function(c) c.LoadByParent(DATA_FOLogKeyCard_CLS.LockStatus.CreateKey, 5, "FO1"))))
        ' Without minutes or a server both recent cards match, so the default window leaves out
        ' the ten-minute-old card.
        Assert.Equal({mine.ID, otherServer.ID}, ids(Loaded(Function(c) c.LoadByParent(DATA_FOLogKeyCard_CLS.LockStatus.CreateKey))))
        ' A 15-minute window takes in the older card as well. The CheckOutKey card never matches a
        ' CreateKey load.
        Assert.Equal({mine.ID, otherServer.ID, old.ID}, ids(Loaded(Function(c) c.LoadByParent(DATA_FOLogKeyCard_CLS.LockStatus.CreateKey, 15))))
    End Sub

    <Fact>
    Public Sub KeyCardsEnteredInTheDialogAreListedAndABadDateIsRefused()
        Dim room = Db.Unique("D")
        Using d As New Dialogs(Sub(f)
                                   ' The first confirm fails on "soon" with the single DateIn
                                   ' message. The next fill changes only the date.
                                   Dialogs.Fill("cmdOk", "txtSoPhong", room, "txtGuestName", "An", "txtCardNo", "42", "txtDateIn", "soon")(f)
                                   Dialogs.Fill("cmdOk", "txtDateIn", "2009-05-01")(f)
                                   ' An empty DateIn is accepted, unlike unparsable text.
                                   Dialogs.Fill("cmdOk", "txtSoPhong", room, "txtGuestName", "Binh", "txtCardNo", "43", "txtDateIn", "")(f)
                                   CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                               End Sub)
            Dim col As New DATA_FOLogKeyCard_COLL With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer}
            Assert.True(DATA_FOLogKeyCard_Ctrl.InputData(col, New PRINOVO.BSNguoiDung With {.DBWork = Conn, .ID = 1, .UserName = "admin"}))
            Assert.Equal({"DateIn sai"}, d.Messages)
            Assert.Equal(2, col.Count)
        End Using
        Dim all = Loaded(Function(c) c.LoadAll())
        Dim mine = all.Cast(Of DATA_FOLogKeyCard_CLS).Where(Function(c) c.SoPhong = room).ToList()
        Assert.Equal({"An", "Binh"}, mine.Select(Function(c) c.GuestName))
        Assert.Equal({"admin", "admin"}, mine.Select(Function(c) c.NguoiDung.UserName))
        ' The room's second card is expected to be the last row LoadAll returns.
        Assert.Same(all(all.Count - 1), mine(1))
        Dim lv As New ListView With {.View = View.Details}
        lv.Columns.AddRange({New ColumnHeader, New ColumnHeader, New ColumnHeader, New ColumnHeader})
        Assert.True(DATA_FOLogKeyCard_Ctrl.ShowToListView(mine(0), lv))
        ' The columns are expected to read room, guest, card number and DateIn in the current
        ' culture's default format.
        Assert.Equal({room, "An", "42", #5/1/2009#.ToString}, lv.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Sub
End Class
