Imports BSHotelSercurity
Imports PRINOVO

''' <summary>
''' Each test drives an entry dialog through Dialogs, then reloads rows by ID to check what was
''' stored and how a later edit changes them.
''' </summary>
Public Class TracesTests
    Private ReadOnly Conn As SqlClient.SqlConnection = Db.Open()

    ''' <summary>
    ''' Returns the highest ID in the table. The tests run one at a time, so this is the row that
    ''' the test just inserted.
    ''' </summary>
    Private Function LastID(table As String) As Integer
        Return CInt(Db.Scalar(Conn, "SELECT max(ID) FROM " & table))
    End Function

    Private Shared Sub Done(f As Form)
        CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub ValueChangesAreEnteredReviewedAndABadDateIsRefused()
        Dim col As New BSColTheoDoiGiaTri With {.DBWork = Conn, .NguoiDung = New BSNguoiDung With {.ID = 1}}
        Dim overlaps As List(Of String) = Nothing
        ' In a single dialog, the step has a bad date refused, stores a full entry and stores a
        ' second entry with an empty date and old value 7, then closes with Done.
        Using d As New Dialogs(Sub(f)
                                   overlaps = Dialogs.Overlaps(f)
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "not a date")(f)
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "2026-03-04 10:00", "txtOldValue", "100", "txtNewValue", "120.5", "txtFlagType", "2", "txtStatus", "1")(f)
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "", "txtOldValue", "7")(f)
                                   Done(f)
                               End Sub)
            Assert.True(col.InputData("Value trace"))
            Assert.Equal({"NgayThang sai"}, d.Messages)
        End Using
        Assert.Empty(overlaps)
        ' The last row is the entry with the empty date, which is stored as 1/1/1900. The full
        ' entry is taken as ID - 1, since both were inserted in order within one dialog.
        Dim blank As New BSTheoDoiGiaTri With {.DBWork = Conn, .ID = LastID("BS_DATA_TheoDoiGiaTri")}
        blank.Load()
        Assert.Equal(#1/1/1900#, blank.NgayThang)
        Dim trace As New BSTheoDoiGiaTri With {.DBWork = Conn, .ID = blank.ID - 1}
        trace.Load()
        Assert.Equal({#3/4/2026 10:00:00 AM#}, {trace.NgayThang})
        Assert.Equal({100, 120.5}, {trace.OldValue, trace.NewValue})
        Assert.Equal({2, 1, 1}, {trace.FlagType, trace.Status, trace.NguoiDung.ID})
        ' TGTN is not typed in, yet it lands within a minute of now, so it is stamped when the row
        ' is saved.
        Assert.InRange(trace.TGTN, Date.Now.AddMinutes(-1), Date.Now.AddMinutes(1))
        Using New Dialogs(Dialogs.Fill("cmdOk", "txtNewValue", "130"))
            Assert.True(trace.Show())
        End Using
        trace.Save()
        Dim reviewed As New BSTheoDoiGiaTri With {.DBWork = Conn, .ID = trace.ID}
        reviewed.Load()
        ' The edit changes only NewValue. The user ID of 1 survives the Show and Save, and it is
        ' compared as a Double so that both array elements have one type.
        Assert.Equal({130.0, 1}, {reviewed.NewValue, CDbl(reviewed.NguoiDung.ID)})
    End Sub

    <Fact>
    Public Sub AShiftIsOpenedThenClosedAndABadTimeIsRefused()
        Dim col As New BS_DATA_TraceShift_COLL With {.DBWork = Conn}
        Dim overlaps As List(Of String) = Nothing, print As String = Nothing
        ' The first fill sets ShiftCode to CA1 with a bad OpenTime and is refused. The second fill
        ' leaves ShiftCode as it stands, so the stored code is still CA1.
        Using d As New Dialogs(Sub(f)
                                   overlaps = Dialogs.Overlaps(f)
                                   print = CType(Dialogs.Control(f, "cmdPrint"), Button).Text
                                   Dialogs.Fill("cmdOk", "txtShiftCode", "CA1", "txtOpenTime", "bad")(f)
                                   Dialogs.Fill("cmdOk", "txtNgayThang", "2026-03-04", "txtUserName", "1", "txtUserNameLogin", "admin",
                                                "txtOpenTime", "2026-03-04 06:00", "txtCloseTime", "", "txtStatus", "0", "txtGhiChu", "morning")(f)
                                   Done(f)
                               End Sub)
            Assert.True(col.InputData("Shift trace"))
            ' The expected message has two spaces between "Invalid" and "OpenTime!".
            Assert.Equal({"Invalid  OpenTime!"}, d.Messages)
        End Using
        Assert.Empty(overlaps)
        Assert.Equal("&Print", print)
        Dim shift As New BS_DATA_TraceShift With {.DBWork = Conn, .ID = LastID("BS_DATA_TraceShift")}
        shift.Load()
        Assert.Equal({"CA1", "admin", "morning"}, {shift.ShiftCode, shift.UserNameLogin, shift.GhiChu})
        ' An empty CloseTime is stored as 1/1/1900, and a status of "0" loads as
        ' TypeStatus.Opened.
        Assert.Equal({#3/4/2026#, #3/4/2026 6:00:00 AM#, #1/1/1900#}, {shift.NgayThang, shift.OpenTime, shift.CloseTime})
        Assert.Equal({1, BS_DATA_TraceShift.TypeStatus.Opened}, {shift.UserName, shift.Status})
        Using New Dialogs(Dialogs.Fill("cmdOk", "txtCloseTime", "2026-03-04 14:00", "txtStatus", "1", "txtCloseBy", "lan"))
            Assert.True(shift.Show())
        End Using
        shift.Save()
        Dim closed As New BS_DATA_TraceShift With {.DBWork = Conn, .ID = shift.ID}
        closed.Load()
        ' Closing the shift sets CloseTime and leaves OpenTime unchanged.
        Assert.Equal({#3/4/2026 2:00:00 PM#, #3/4/2026 6:00:00 AM#}, {closed.CloseTime, closed.OpenTime})
        ' Status is an enum, so it is turned into an Integer and then a String to compare it with
        ' "1".
        Assert.Equal({"lan", "1"}, {closed.CloseBy, CStr(CInt(closed.Status))})
    End Sub
End Class
