Imports SyviVex
Imports PRINOVO
Imports BSHotelSercurity
Imports BLData60.BNHEnumData

Public Class OptionsTests
    Private ReadOnly Conn As SqlClient.SqlConnection = Db.Open()
    Private ReadOnly Admin As New BSNguoiDung With {.DBWork = Conn, .ID = 1}

    Private Function Loaded(id As Integer) As BLHotelOptions
        ' A fresh object is loaded by ID, so the asserts read the stored state rather than the
        ' edited copy.
        Dim opt As New BLHotelOptions With {.DBWork = Conn, .ID = id}
        Assert.True(opt.Load())
        Return opt
    End Function

    <Fact>
    Public Sub AnOptionEditedAndSavedIsStoredWithItsAuditActionAndACancelChangesNothing()
        Dim opt As New BLHotelOptions With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer, .Ma = "TIEN_TE"}
        Assert.True(opt.LoadByMa())
        Dim before As Date
        ' Server time taken before the save bounds the search for the audit action to the
        ' following minute.
        BSHSubFunctions.GetServeDate(before, Conn)
        Using New Dialogs(Dialogs.Fill("cmdOk", "txtGiaTri", "USD", "txtGhiChu", "since 2026"))
            Assert.True(opt.Show("Hotel options"))
        End Using
        ' Save with a user is expected to store the edit and also record an audit action for this
        ' option's ID.
        Assert.True(opt.Save(Admin))
        Assert.Equal({"USD", "since 2026"}, {Loaded(opt.ID).GiaTri, Loaded(opt.ID).GhiChu})
        Dim actions As New BSColTheoDoiHanhDong With {.DBWork = Conn}
        actions.LoadByNgayThangVaObjectID(opt.ID, before, before.AddMinutes(1))
        ' Single fails unless exactly one action for table TuyChon was logged for this ID in the
        ' window.
        Dim action = actions.Cast(Of BSTheoDoiHanhDong).Single(Function(a) a.TableID = BSTable.TuyChon)
        Assert.Equal({1, BSActionEnum.UpdateTTMayIn}, {action.Parent.ID, action.ActionID})
        Using New Dialogs(Sub(f)
                              CType(Dialogs.Control(f, "txtGiaTri"), TextBox).Text = "EUR"
                              CType(Dialogs.Control(f, "cmdCancel"), Button).PerformClick()
                          End Sub)
            ' Editing and then pressing cmdCancel makes Show return False. The fresh load
            ' afterwards confirms nothing was stored.
            Assert.False(Loaded(opt.ID).Show())
        End Using
        Assert.Equal("USD", Loaded(opt.ID).GiaTri)
    End Sub

    <Fact>
    Public Sub AnUnsavedOptionIsInsertedWithANewIDAndASavedOneIsUpdated()
        Dim code = Db.Unique("OPT")
        Dim opt As New BLHotelOptions With {.DBWork = Conn, .Ma = code, .Ten = "Test", .GiaTri = "1"}
        Assert.True(opt.Save(Admin))
        ' The first Save inserts the option and gives it an ID other than TuyChonVoId. The second
        ' Save keeps that ID and updates the row in place.
        Assert.NotEqual(BHMSystemConstDefine.SystemOptions.TuyChonVoId, opt.ID)
        Dim id = opt.ID
        opt.GiaTri = "2"
        Assert.True(opt.Save(Admin))
        Assert.Equal(id, opt.ID)
        Assert.Equal("2", Db.Scalar(Conn, "SELECT GiaTri FROM DMUC_CHTuyChon WHERE Ma = @p0", code))
        Dim twin = opt.Copy()
        ' A copy goes back to TuyChonVoId, while the original keeps its ID.
        Assert.Equal({BHMSystemConstDefine.SystemOptions.TuyChonVoId, id}, {twin.ID, opt.ID})
    End Sub

    <Fact>
    Public Sub TheLanguageIsTheStoredCultureNameOrEmptyWhichLeavesTheCultureUsable()
        ' The value is written under the current user's key for this product, and it is left empty
        ' at the end of the test.
        Dim key = "HKEY_CURRENT_USER\Software\" & Application.ProductName
        Microsoft.Win32.Registry.SetValue(key, "Language", "vi-VN")
        Assert.Equal("vi-VN", SOLVIZADefine05.ZENLETECDefineApps.ReadRegistryKeyLangauge())
        Microsoft.Win32.Registry.SetValue(key, "Language", "")
        Dim empty = SOLVIZADefine05.ZENLETECDefineApps.ReadRegistryKeyLangauge()
        Assert.Equal("", empty)
        ' An empty culture name gives the invariant culture, so an empty stored language still
        ' builds a usable CultureInfo.
        Assert.Equal(Globalization.CultureInfo.InvariantCulture, New Globalization.CultureInfo(empty))
    End Sub
End Class
