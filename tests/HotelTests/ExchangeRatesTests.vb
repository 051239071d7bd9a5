Imports SyviVex

Public Class ExchangeRatesTests
    Private ReadOnly Conn As SqlClient.SqlConnection = Db.Open()
    ''' <summary>
    ''' The constructor loads the currencies once. Currency and the form's currency boxes both pick
    ''' from this list.
    ''' </summary>
    Private ReadOnly Currencies As New BLData60.BLColIndex("DMUC_CHDonViTienTe") With {.DBWork = Conn}

    Public Sub New()
        Currencies.LoadAll()
    End Sub

    Private Function Currency(code As String) As BLData60.BLIndex
        Dim cbo As New ComboBox
        Currencies.ShowToComboBox(cbo)
        ' Single fails the test unless exactly one currency has the given code.
        Return cbo.Items.Cast(Of BLData60.BLIndex).Single(Function(c) c.Ma = code)
    End Function

    Private Function Rates(load As Func(Of BLColTheoDoiTyGia, Boolean)) As List(Of Double)
        Dim col As New BLColTheoDoiTyGia With {.DBWork = Conn, .DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLServer}
        Assert.True(load(col))
        ' Only rates whose NguonGoc is "test" are kept, so rows from other sources cannot disturb
        ' the exact comparisons. Values are returned in load order.
        Return col.Cast(Of BLTheoDoiTyGia).Where(Function(r) r.NguonGoc = "test").Select(Function(r) r.GiaTri).ToList()
    End Function

    <Fact>
    Public Sub RatesEnteredInTheFormAreSavedListedByDateAndABadDateOrRateIsRefused()
        Dim col As New BLColTheoDoiTyGia With {.DBWork = Conn, .DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLServer}
        Dim shown As Boolean
        Using d As New Dialogs(Sub(f)
                                   Dim date1 = CType(Dialogs.Control(f, "txtNgayThang"), TextBox)
                                   shown = date1.Visible AndAlso date1.Width > 0 AndAlso CType(Dialogs.Control(f, "cmdOk"), Button).Visible
                                   ' USD to VND is chosen once. Every entry confirmed below is
                                   ' expected to use this pair.
                                   For Each pair In {({"cboCurrency1", "USD"}), ({"cboCurrency2", "VND"})}
                                       Dim cbo = CType(Dialogs.Control(f, pair(0)), ComboBox)
                                       cbo.SelectedIndex = cbo.FindStringExact(pair(1))
                                   Next
                                   ' The unparsable date gives the first message and the rate
                                   ' "abc" gives a second one that names the text. The two
                                   ' remaining entries are saved.
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "not a date")(f)
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "2001-05-02", "txtGiaTri", "abc", "txtNguonGoc", "test")(f)
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "2001-05-01", "txtGiaTri", "15000", "txtNguonGoc", "test")(f)
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "2001-05-03", "txtGiaTri", "15100", "txtNguonGoc", "test")(f)
                                   CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                               End Sub)
            Assert.True(col.InputData(Currencies, "Exchange rates"))
            Assert.Equal(2, d.Messages.Count)
            Assert.Equal("NgayThang sai", d.Messages(0))
            Assert.Contains("abc", d.Messages(1))
        End Using
        Assert.True(shown)
        ' A one-day window lists only the first rate. Widening the window to the third date adds
        ' the second rate.
        Assert.Equal({15000.0}, Rates(Function(c) c.LoadByNgayThang(#5/1/2001#, #5/2/2001#)))
        ' The entry refused for its rate left no row on its date.
        Assert.Equal(0L, Db.Scalar(Conn, "SELECT count(*) FROM DATA_CHTheoDoiTyGia WHERE NgayThang = @p0", #5/2/2001#))
        Assert.Equal({15000.0, 15100.0}, Rates(Function(c) c.LoadByNgayThang(#5/1/2001#, #5/3/2001#)))
        Assert.Equal({15000.0, 15100.0}, Rates(Function(c) c.LoadAll()))
        Dim lv As New ListView With {.View = View.Details}
        lv.Columns.AddRange({New ColumnHeader, New ColumnHeader, New ColumnHeader})
        ' True is expected to put an "<Add New...>" item first. The first rate's row then shows
        ' the two currency codes in columns 1 and 2.
        col.ShowToListView(lv, True)
        Assert.Equal({"<Add New...>", "USD", "VND"}, {lv.Items(0).Text, lv.Items(1).SubItems(1).Text, lv.Items(1).SubItems(2).Text})
    End Sub

    <Fact>
    Public Sub TheLatestRateIsThePairsNewestAndNotAnotherPairs()
        ' There are two JPY→EUR rates on different dates and one EUR→JPY rate dated later. The
        ' pair's newest rate is 2, and 9 must be ignored because its pair is reversed.
        For Each r In {(#1/1/2002#, "JPY", "EUR", 1.0), (#2/1/2002#, "JPY", "EUR", 2.0), (#3/1/2003#, "EUR", "JPY", 9.0)}
            Dim rate As New BLTheoDoiTyGia With {.DBWork = Conn, .NgayThang = r.Item1, .Currency1 = Currency(r.Item2), .Currency2 = Currency(r.Item3), .GiaTri = r.Item4}
            Assert.True(rate.Save())
        Next
        Dim latest As Double
        Assert.True(BHMSubFunctions.GetLastesExchangeRate(latest, Conn, Currency("JPY").ID, Currency("EUR").ID))
        Assert.Equal(2.0, latest)
    End Sub

    <Fact>
    Public Sub TheListTakesARateAfterARemovalAndTheFlagDeleteGoesThroughEveryRate()
        ' None of these objects has a DBWork, so only in-memory behaviour is exercised.
        Dim col As New BLColTheoDoiTyGia, last As New BLTheoDoiTyGia
        Using d As New Dialogs()
            col.Add(New BLTheoDoiTyGia)
            col.Add(New BLTheoDoiTyGia)
            ' Removing index 0 leaves one rate, so the rate added next lands at index 1.
            col.Remove(CObj(0))
            col.Add(last)
            Assert.Empty(d.Messages)
        End Using
        Assert.Equal(2, col.Count)
        Assert.Same(last, col(1))
        Dim byID As New BLColTheoDoiTyGia
        byID.Add(New BLTheoDoiTyGia With {.ID = 7}, True)
        byID.Add(New BLTheoDoiTyGia With {.ID = 8}, True)
        Using New Dialogs()
            ' The flag Delete with False must return True and leave the collection empty.
            Assert.True(byID.Delete(False))
        End Using
        Assert.Equal(0, byID.Count)
    End Sub
End Class
