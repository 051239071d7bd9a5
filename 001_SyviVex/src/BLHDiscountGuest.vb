Imports PRINOVO

''' <summary>
''' One discount of a guest (table DATA_CHDiscountGuest): from its date, the F&amp;B, room, minibar,
''' laundry and other-services discounts, level, time of entry, flag, status, note and the user.
''' </summary>
Public Class BLHDiscountGuest
    Inherits BLData60.BNHBaseDataClass
    Private mForm As Object
    Private ReadOnly mBoxes As New List(Of TextBox)
    Public Property ID As Integer
    Public Property Guest As New BFOGuest05.BFOGuest
    Public Property NgayThang As Date = Date.Today
    Public Property DiscountFB As Double
    Public Property DiscountRoom As Double
    Public Property DiscountMiniBar As Double
    Public Property DiscountLaundry As Double
    Public Property DiscountOtherSerices As Double
    Public Property NguoiDung As New BSNguoiDung
    Public Property CapDo As Integer
    Public Property TGTN As Date = Date.Now
    Public Property FlagType As Integer
    Public Property Status As Integer
    Public Property GhiChu As String = ""

    Public Sub New(Optional ByVal Table As String = "DATA_CHDiscountGuest")
        TableName = Table
    End Sub

    ''' <summary>Binds frmDiscountGuest's boxes; a change of text in one enables OK.</summary>
    Public Function SetControlToObject(ByVal frm As Object) As Boolean
        mForm = frm
        mBoxes.Clear()
        For Each name In {"txtNgayThang", "txtDiscountFB", "txtDiscountRoom", "txtDiscountMiniBar", "txtDiscountLaundry",
                          "txtDiscountOtherSerices", "txtCapDo", "txtTGTN", "txtFlagType", "txtStatus", "txtGhiChu"}
            Dim box As TextBox = CallByName(frm, name, CallType.Get)
            mBoxes.Add(box)
            AddHandler box.TextChanged, AddressOf Box_TextChanged
        Next
        Return True
    End Function

    Private Sub Box_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        If sender.Text.Trim <> "" AndAlso mForm.mObject Is Me Then mForm.cmdOk.Enabled = True
    End Sub

    Private Function Values() As Object()
        Return {NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar, DiscountLaundry, DiscountOtherSerices, CapDo, TGTN, FlagType, Status, GhiChu}
    End Function

    ''' <summary>Writes the fields into the boxes and picks the guest and the user in their combos.</summary>
    Public Function ShowObject() As Boolean
        Dim v = Values()
        For i = 0 To mBoxes.Count - 1
            mBoxes(i).Text = If(TypeOf v(i) Is Date, CDate(v(i)).ToString, CStr(v(i)))
        Next
        For Each pick In {(CObj(mForm.cboGuest), Guest.ID), (CObj(mForm.cboNguoiDung), NguoiDung.ID)}
            For Each item In pick.Item1.Items
                If item.ID = pick.Item2 AndAlso pick.Item2 <> 0 Then pick.Item1.SelectedItem = item
            Next
        Next
        Return True
    End Function

    ''' <summary>Takes the boxes (dates checked by the form; a blank number is 0, a blank time of entry is now) and the combos' picks.</summary>
    Public Function TakeObject() As Boolean
        Dim t = mBoxes.Select(Function(b) b.Text.Trim).ToArray()
        NgayThang = If(t(0) = "", Date.Today, CDate(t(0)))
        DiscountFB = Val(t(1)) : DiscountRoom = Val(t(2)) : DiscountMiniBar = Val(t(3)) : DiscountLaundry = Val(t(4)) : DiscountOtherSerices = Val(t(5))
        CapDo = Val(t(6)) : TGTN = If(t(7) = "", Date.Now, CDate(t(7))) : FlagType = Val(t(8)) : Status = Val(t(9)) : GhiChu = t(10)
        If mForm.cboGuest.SelectedItem IsNot Nothing Then Guest = mForm.cboGuest.SelectedItem
        If mForm.cboNguoiDung.SelectedItem IsNot Nothing Then NguoiDung = mForm.cboNguoiDung.SelectedItem
        Return True
    End Function

    ''' <summary>Inserts the discount (output @mvarID) or updates it.</summary>
    Public Overrides Function Save() As Boolean
        Dim names = {"NgayThang", "DiscountFB", "DiscountRoom", "DiscountMiniBar", "DiscountLaundry", "DiscountOtherSerices", "CapDo", "TGTN", "FlagType", "Status", "GhiChu"}
        Dim v = Values()
        Return SaveRecord(ID, names.Select(Function(n, i) (n, v(i))).Concat({("Guest", CObj(Guest.ID)), ("NguoiDung", NguoiDung.ID)}).ToArray())
    End Function

    ''' <summary>Loads the discount of ID (rows: ID, guest, user, then the fields in the form's order).</summary>
    Public Overrides Function Load() As Boolean
        Dim r = LoadRecord(ID)
        If r IsNot Nothing Then
            Guest.ID = r(1) : NguoiDung.ID = r(2) : NgayThang = r(3) : DiscountFB = r(4) : DiscountRoom = r(5) : DiscountMiniBar = r(6)
            DiscountLaundry = r(7) : DiscountOtherSerices = r(8) : CapDo = r(9) : TGTN = r(10) : FlagType = r(11) : Status = r(12) : GhiChu = r(13)
        End If
        Return True
    End Function
End Class
