Imports SyviVex
Imports BLData60.BLHTableAccountant

Public Class GuestAccountsTests
    Private ReadOnly Conn As SqlClient.SqlConnection = Db.Open()

    ''' <summary>
    ''' Treats the last n IDs as the rows just inserted, assuming they are consecutive. For example,
    ''' max ID 120 with n 2 gives {119, 120}.
    ''' </summary>
    Private Function LastIDs(table As String, n As Integer) As Integer()
        Dim last = CInt(Db.Scalar(Conn, "SELECT max(ID) FROM " & table))
        Return Enumerable.Range(last - n + 1, n).ToArray()
    End Function

    Private Shared Sub Pick(f As Form, name As String, text As String)
        Dim cbo = CType(Dialogs.Control(f, name), ComboBox)
        ' An unknown text gives index -1, which clears the selection.
        cbo.SelectedIndex = cbo.FindStringExact(text)
    End Sub

    <Fact>
    Public Sub GuestDiscountsAreSavedWithTheirGuestAndUserAndABadDateIsRefused()
        Dim col As New BLHColDiscountGuest With {.DBWork = Conn}
        Using d As New Dialogs(Sub(f)
                                   Pick(f, "cboGuest", "John Smith")
                                   Pick(f, "cboNguoiDung", "admin")
                                   ' The unparsable date is refused first. The next fill completes
                                   ' the first guest's entry with every field.
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "not a date")(f)
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "2008-02-03", "txtDiscountRoom", "12", "txtDiscountFB", "5", "txtCapDo", "2",
                                                "txtTGTN", "2008-02-03 09:30", "txtFlagType", "1", "txtStatus", "3", "txtGhiChu", "VIP")(f)
                                   Pick(f, "cboGuest", "Tanaka Hiroshi")
                                   ' The second entry sets only the date and the room discount,
                                   ' and keeps the user chosen earlier.
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "2008-02-04", "txtDiscountRoom", "8")(f)
                                   CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                               End Sub)
            Assert.True(col.InputData("Guest discounts"))
            Assert.Equal({"NgayThang sai"}, d.Messages)
        End Using
        Dim ids = LastIDs("DATA_CHDiscountGuest", 2)
        Dim first As New BLHDiscountGuest With {.DBWork = Conn, .ID = ids(0)}
        first.Load()
        Assert.Equal({#2/3/2008#, #2/3/2008 9:30:00 AM#}, {first.NgayThang, first.TGTN})
        Assert.Equal({12.0, 5.0, 2, 1, 3}, {first.DiscountRoom, first.DiscountFB, first.CapDo, first.FlagType, first.Status})
        Assert.Equal("VIP", first.GhiChu)
        Dim second As New BLHDiscountGuest With {.DBWork = Conn, .ID = ids(1)}
        second.Load()
        Assert.Equal(8.0, second.DiscountRoom)
        ' The guest is known only by ID, so its name is read from the guest table.
        Assert.Equal("Tanaka Hiroshi", Db.Scalar(Conn, "SELECT HoTen FROM DATA_FOGuest WHERE ID = @p0", second.Guest.ID))
        ' cboNguoiDung was set only before the first entry, yet both rows are expected to record
        ' user 1.
        Assert.Equal({1, 1}, {first.NguoiDung.ID, second.NguoiDung.ID})
    End Sub

    <Fact>
    Public Sub DeductionAccountsAreSavedWithTheirUser()
        Dim col As New BLHColAccTaiKhoanGiamTru With {.DBWork = Conn}
        Using New Dialogs(Sub(f)
                              ' The first entry fills every text field; the second sets only code
                              ' and name.
                              Dialogs.Fill("cmdOk", "txtMa", "GT01", "txtTen", "Khuyến mãi", "txtGhiChu", "mùa hè", "txtParentOwners", "KM", "txtFlagType", "2", "txtStatus", "1")(f)
                              Dialogs.Fill("cmdOk", "txtMa", "GT02", "txtTen", "Hoa hồng")(f)
                              CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                          End Sub)
            ' The user passed in has no DBWork; only its ID 1 is expected on the saved rows.
            Assert.True(col.InputData("Deduction accounts", True, New PRINOVO.BSNguoiDung With {.ID = 1}))
        End Using
        Dim ids = LastIDs("DMUC_TaiKhoanGiamTru", 2)
        Dim first As New BLHAccTaiKhoanGiamTru With {.DBWork = Conn, .ID = ids(0)}
        first.Load()
        Assert.Equal({"GT01", "Khuyến mãi", "mùa hè", "KM"}, {first.Ma, first.Ten, first.GhiChu, first.ParentOwners})
        Assert.Equal({2, 1, 1}, {first.FlagType, first.Status, first.NguoiDung.ID})
        Dim second As New BLHAccTaiKhoanGiamTru With {.DBWork = Conn, .ID = ids(1)}
        second.Load()
        Assert.Equal({"GT02", "Hoa hồng"}, {second.Ma, second.Ten})
        Assert.Equal(1, second.NguoiDung.ID)
    End Sub
End Class
