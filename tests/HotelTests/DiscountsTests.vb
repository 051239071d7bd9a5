Imports SyviVex
Imports PRINOVO

Public Class DiscountsTests
    Private ReadOnly Conn As SqlClient.SqlConnection = Db.Open()
    ''' <summary>
    ''' The constructor loads the customers of flag type 0 once per test. Customer and the agent
    ''' boxes in the form look agents up among them by display name.
    ''' </summary>
    Private ReadOnly Customers As New BL05KhachHang1.BLColKhachHang1("DMUC_CHKhachHang") With {.DBWork = Conn}

    Public Sub New()
        Customers.LoadByFlagType(0, Nothing)
    End Sub

    Private Function Customer(name As String) As BL05KhachHang1.BLKhachHang1
        Dim cbo As New ComboBox
        Customers.ShowToComboBox(cbo)
        ' FindStringExact returns -1 for an unknown name. Items(-1) then throws, which fails the
        ' test at this point.
        Return CType(cbo.Items(cbo.FindStringExact(name)), BL05KhachHang1.BLKhachHang1)
    End Function

    Private Function NewCol() As BLHColDiscountComAgent
        Return New BLHColDiscountComAgent With {.DBWork = Conn, .DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLServer}
    End Function

    ''' <summary>
    ''' Saves one discount directly, bypassing the form. parent and flag default to 0, so only the
    ''' grouping test has to set them.
    ''' </summary>
    Private Function Saved(agent As String, day As Date, room As Double, dayFrom As Integer, dayTo As Integer, Optional parent As Integer = 0, Optional flag As Integer = 0) As BLHDiscountComAgent
        Dim discount As New BLHDiscountComAgent With {.DBWork = Conn, .DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLServer, .ComAgent = Customer(agent),
            .NgayThang = day, .DiscountRoom = room, .DayFrom = dayFrom, .DayTo = dayTo, .Parent = parent, .FlagType = flag}
        Assert.True(discount.Save())
        Return discount
    End Function

    Private Shared Sub Pick(f As Form, name As String)
        Dim cbo = CType(Dialogs.Control(f, "cboComAgent"), ComboBox)
        ' An unknown name gives index -1, which clears the selection instead of throwing.
        cbo.SelectedIndex = cbo.FindStringExact(name)
    End Sub

    <Fact>
    Public Sub DiscountsEnteredInTheFormKeepTheirAgentDaysAndUserAndABadDateIsRefused()
        Dim shown As Boolean
        Using d As New Dialogs(Sub(f)
                                   Dim box = CType(Dialogs.Control(f, "txtNgayThang"), TextBox)
                                   ' The layout check is only captured here. It is asserted after
                                   ' the Using block ends.
                                   shown = box.Visible AndAlso box.Width > 0 AndAlso box.Left > CType(Dialogs.Control(f, "lblNgayThang"), Label).Left
                                   Pick(f, "Saigontourist")
                                   ' This first confirm carries an unparsable date and must
                                   ' produce the single message asserted below. The next fill
                                   ' keeps the agent that is already picked.
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "not a date")(f)
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "2005-06-01", "txtDiscountRoom", "10", "txtDayFrom", "1", "txtDayTo", "3")(f)
                                   Pick(f, "Vietravel")
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "2005-06-01", "txtDiscountRoom", "15", "txtDayFrom", "4", "txtDayTo", "7")(f)
                                   ' cmdNone ends input after the two accepted discounts.
                                   CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                               End Sub)
            ' User 1 is passed in as the user recorded on each discount; it is read back as admin
            ' below.
            Assert.True(NewCol().InputData(Customers, "Discounts", True, New BSNguoiDung With {.DBWork = Conn, .ID = 1}))
            Assert.Equal({"NgayThang sai"}, d.Messages)
        End Using
        Assert.True(shown)
        Dim col = NewCol()
        ' Both entries share one day, so a one-day window is expected to return exactly these two,
        ' in the order they were entered.
        Assert.True(col.LoadByNgayThang(#6/1/2005#, #6/2/2005#))
        ' ToString is expected to give the agent name followed by DayFrom-DayTo. For example, days
        ' 1 to 3 give "<name> 1-3".
        Assert.Equal({"Saigontourist 1-3", "Vietravel 4-7"}, col.Cast(Of BLHDiscountComAgent).Select(Function(x) x.ToString))
        Assert.Equal({10.0, 15.0}, col.Cast(Of BLHDiscountComAgent).Select(Function(x) x.DiscountRoom))
        Assert.All(col.Cast(Of BLHDiscountComAgent), Sub(x) Assert.Equal("admin", x.NguoiDung.UserName))
        ' A stored discount shown in the form (Show) and taken back keeps its fraction.
        Dim stored = Saved("Vietravel", #8/1/2008#, 12.5, 50, 60)
        Using New Dialogs(Sub(f)
                              Pick(f, "Vietravel")
                              ' cmdShow with days 55 and 56 is expected to bring up the stored
                              ' discount whose 50–60 range holds them. The following cmdOk writes
                              ' the note "kept".
                              Dialogs.Fill("cmdShow", "txtDayFrom", "55", "txtDayTo", "56")(f)
                              Dialogs.Fill("cmdOk", "txtGhiChu", "kept")(f)
                              CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                          End Sub)
            NewCol().InputData(Customers, "Discounts", True, New BSNguoiDung With {.DBWork = Conn, .ID = 1})
        End Using
        ' Afterwards the stored value must still read 12.5, and exactly one row may carry the
        ' note.
        Assert.Equal({12.5, 1.0}, {CDbl(Db.Scalar(Conn, "SELECT DiscountRoom FROM DATA_CHDiscountComAgent WHERE ID = @p0", stored.ID)),
                                  CDbl(Db.Scalar(Conn, "SELECT count(*) FROM DATA_CHDiscountComAgent WHERE GhiChu = 'kept'"))})
    End Sub

    <Fact>
    Public Sub TheDiscountForAStayIsTheOneWhoseDayRangeHoldsItAndNoneOutsideEveryRange()
        Dim agent = Customer("Hanoi Tourist")
        Saved("Hanoi Tourist", #1/1/2006#, 10, 1, 3)
        Saved("Hanoi Tourist", #1/1/2006#, 15, 4, 7)
        ' Each tuple is (day from, day to, expected discount). Days 2–3 lie in 1–3 and give 10.
        ' Days 5–6 lie in 4–7 and give 15. Days 8–9 lie in no range and give 0, yet the load must
        ' still return True.
        For Each c In {(2, 3, 10.0), (5, 6, 15.0), (8, 9, 0.0)}
            Dim found As New BLHDiscountComAgent With {.DBWork = Conn}
            Assert.True(found.LoadByComAgentAndDay(agent.ID, c.Item1, c.Item2))
            Assert.Equal(c.Item3, found.DiscountRoom)
        Next
        ' Each tuple is (day, date, expected count). Day 5 on a date after the discounts' date
        ' matches the 4–7 discount. Day 9 matches no range. A date before the discounts' date
        ' matches nothing.
        For Each c In {(5, #1/2/2006#, 1), (9, #1/2/2006#, 0), (5, #12/31/2005#, 0)}
            Dim col = NewCol()
            Assert.True(col.LoadByComAgentAndDayTrongKhoang(agent.ID, c.Item1, c.Item2))
            Assert.Equal(c.Item3, col.Count)
            ' The agent ID is converted to Double only so that both values fit in one array for a
            ' single Equal.
            If c.Item3 = 1 Then Assert.Equal({15.0, agent.ID}, {col(0).DiscountRoom, CDbl(col(0).ComAgent.ID)})
        Next
    End Sub

    <Fact>
    Public Sub ListedDiscountsFilterByFlagShowInTheGridAndAreDeletedTogether()
        ' A random parent groups just this test's two discounts.
        Dim parent = New Random().Next(100000, 999999)
        Saved("FPT Software", #3/1/2007#, 5, 1, 2, parent, 7)
        Saved("FPT Software", #3/1/2007#, 6, 3, 4, parent, 7)
        Dim col = NewCol()
        Assert.True(col.LoadByParent(parent))
        ' Index 1 holding the second save's value shows that LoadByParent keeps save order.
        Assert.Equal(6.0, col(1).DiscountRoom)
        Assert.Equal(2, col.FindAllChildrent(parent).Count)
        Dim ofFlag = NewCol(), otherFlag = NewCol()
        ' The overload with a flag filters by FlagType: 7 matches both discounts and 8 matches
        ' none.
        ofFlag.LoadByNgayThang(7, #3/1/2007#, #3/2/2007#)
        otherFlag.LoadByNgayThang(8, #3/1/2007#, #3/2/2007#)
        Assert.Equal({2, 0}, {ofFlag.Count, otherFlag.Count})
        Dim grid As New Xceed.Grid.GridControl
        ' True is expected to add an "<Add New...>" row first. Discounts therefore start at row 1,
        ' and each row's Tag holds its own discount object.
        Assert.True(col.ShowToXceedGrid(grid, True))
        Assert.Equal({"<Add New...>", "FPT Software", "FPT Software"}, grid.DataRows.Select(Function(r) CStr(r.Cells(0).Value)))
        Assert.Same(col(1), grid.DataRows(2).Tag)
        ' The flag overload goes through every discount (no Access here, so none is deleted).
        Dim flagged = NewCol()
        flagged.LoadByParent(parent)
        Using New Dialogs()
            Assert.True(flagged.Delete(False))
        End Using
        ' The flag overload leaves this collection empty even though the rows remain. The
        ' parameterless Delete below is what removes them.
        Assert.Equal(0, flagged.Count)
        Assert.True(col.Delete())
        Dim after = NewCol()
        after.LoadByParent(parent)
        ' A fresh load by parent confirms the rows themselves are gone.
        Assert.Equal(0, after.Count)
    End Sub
End Class
