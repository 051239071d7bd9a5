Imports PRINOVO

''' <summary>
''' One discount of a guest (table DATA_CHDiscountGuest): from its date, the F&amp;B, room, minibar,
''' laundry and other-services discounts, level, time of entry, flag, status, note and the user.
''' </summary>
Public Class BLHDiscountGuest
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' The form is late-bound, so cmdOk, cboGuest and cboNguoiDung are looked up at run time; a
    ''' form without them fails only when those lines run.
    ''' </summary>
    Private mForm As Object
    ''' <summary>
    ''' The boxes are WithEvents so that txt_KeyChange's Handles clause follows whichever boxes
    ''' SetControlToObject assigns; assigning new boxes moves the handler off the old ones.
    ''' </summary>
    Private WithEvents txtNgayThang As TextBox
    Private WithEvents txtDiscountFB As TextBox
    Private WithEvents txtDiscountRoom As TextBox
    Private WithEvents txtDiscountMiniBar As TextBox
    Private WithEvents txtDiscountLaundry As TextBox
    Private WithEvents txtDiscountOtherSerices As TextBox
    Private WithEvents txtCapDo As TextBox
    Private WithEvents txtTGTN As TextBox
    Private WithEvents txtFlagType As TextBox
    Private WithEvents txtStatus As TextBox
    Private WithEvents txtGhiChu As TextBox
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
        ' Until this runs the boxes and mForm are Nothing, so ShowObject and TakeObject need it
        ' first.
        mForm = frm
        txtNgayThang = frm.txtNgayThang : txtDiscountFB = frm.txtDiscountFB : txtDiscountRoom = frm.txtDiscountRoom
        txtDiscountMiniBar = frm.txtDiscountMiniBar : txtDiscountLaundry = frm.txtDiscountLaundry : txtDiscountOtherSerices = frm.txtDiscountOtherSerices
        txtCapDo = frm.txtCapDo : txtTGTN = frm.txtTGTN : txtFlagType = frm.txtFlagType : txtStatus = frm.txtStatus : txtGhiChu = frm.txtGhiChu
        Return True
    End Function

    ''' <summary>
    ''' This only enables OK; clearing a box never disables it again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As EventArgs) Handles txtNgayThang.TextChanged, txtDiscountFB.TextChanged, txtDiscountRoom.TextChanged,
            txtDiscountMiniBar.TextChanged, txtDiscountLaundry.TextChanged, txtDiscountOtherSerices.TextChanged, txtCapDo.TextChanged, txtTGTN.TextChanged,
            txtFlagType.TextChanged, txtStatus.TextChanged, txtGhiChu.TextChanged
        ' ShowObject writes nonblank text such as "0" into the number boxes, so showing a fresh
        ' discount already enables OK if a box's text changes.
        If sender.Text.Trim <> "" Then mForm.cmdOk.Enabled = True
    End Sub

    ''' <summary>Writes the fields into the boxes and picks the guest and the user in their combos.</summary>
    Public Function ShowObject() As Boolean
        ' NgayThang.ToString writes date and time in the current culture, and TakeObject reads it
        ' back with CDate in that same culture.
        txtNgayThang.Text = NgayThang.ToString : txtDiscountFB.Text = DiscountFB.ToString : txtDiscountRoom.Text = DiscountRoom.ToString
        txtDiscountMiniBar.Text = DiscountMiniBar.ToString : txtDiscountLaundry.Text = DiscountLaundry.ToString : txtDiscountOtherSerices.Text = DiscountOtherSerices.ToString
        txtCapDo.Text = CapDo.ToString : txtTGTN.Text = TGTN.ToString : txtFlagType.Text = FlagType.ToString : txtStatus.Text = Status.ToString : txtGhiChu.Text = GhiChu
        ' Items are compared by late-bound ID and the loop does not stop at a match, so the last
        ' item with that ID wins; a guest ID of 0 selects nothing and leaves the combo as it was.
        For Each item In mForm.cboGuest.Items
            If item.ID = Guest.ID AndAlso Guest.ID <> 0 Then mForm.cboGuest.SelectedItem = item
        Next
        For Each item In mForm.cboNguoiDung.Items
            If item.ID = NguoiDung.ID AndAlso NguoiDung.ID <> 0 Then mForm.cboNguoiDung.SelectedItem = item
        Next
        Return True
    End Function

    ''' <summary>Takes the boxes (dates checked by the form; a blank number is 0, a blank time of entry is now) and the combos' picks.</summary>
    Public Function TakeObject() As Boolean
        NgayThang = If(txtNgayThang.Text.Trim = "", Date.Today, CDate(txtNgayThang.Text.Trim))
        ' Val reads only the leading number and always uses a period for decimals: "12.5%" gives
        ' 12.5, "abc" gives 0.
        DiscountFB = Val(txtDiscountFB.Text) : DiscountRoom = Val(txtDiscountRoom.Text) : DiscountMiniBar = Val(txtDiscountMiniBar.Text)
        DiscountLaundry = Val(txtDiscountLaundry.Text) : DiscountOtherSerices = Val(txtDiscountOtherSerices.Text)
        ' Val returns a Double, which is rounded to even on assignment to the Integer CapDo: "2.5"
        ' gives 2, "3.5" gives 4.
        CapDo = Val(txtCapDo.Text) : TGTN = If(txtTGTN.Text.Trim = "", Date.Now, CDate(txtTGTN.Text.Trim))
        FlagType = Val(txtFlagType.Text) : Status = Val(txtStatus.Text) : GhiChu = txtGhiChu.Text.Trim
        ' With no pick the current Guest stays, so an unpicked combo does not clear a loaded
        ' guest; with a pick, Guest becomes the combo's own item object.
        If mForm.cboGuest.SelectedItem IsNot Nothing Then Guest = mForm.cboGuest.SelectedItem
        If mForm.cboNguoiDung.SelectedItem IsNot Nothing Then NguoiDung = mForm.cboNguoiDung.SelectedItem
        Return True
    End Function

    ''' <summary>Inserts the discount (output @mvarID) or updates it.</summary>
    Public Overrides Function Save() As Boolean
        ' The guest and user are sent by ID only, and last here, while Load reads them from
        ' columns 1 and 2.
        Return SaveRecord(ID, ("NgayThang", NgayThang), ("DiscountFB", DiscountFB), ("DiscountRoom", DiscountRoom), ("DiscountMiniBar", DiscountMiniBar),
                          ("DiscountLaundry", DiscountLaundry), ("DiscountOtherSerices", DiscountOtherSerices), ("CapDo", CapDo), ("TGTN", TGTN),
                          ("FlagType", FlagType), ("Status", Status), ("GhiChu", GhiChu), ("Guest", Guest.ID), ("NguoiDung", NguoiDung.ID))
    End Function

    ''' <summary>Loads the discount of ID (rows: ID, guest, user, then the fields in the form's order).</summary>
    Public Overrides Function Load() As Boolean
        ' When no row comes back the fields keep their values, and Load returns True either way,
        ' so the result does not show whether a row was found.
        Dim r = LoadRecord(ID)
        If r IsNot Nothing Then
            ' Only the IDs of the guest and user are set; their other fields are not loaded here.
            Guest.ID = r(1) : NguoiDung.ID = r(2) : NgayThang = r(3) : DiscountFB = r(4) : DiscountRoom = r(5) : DiscountMiniBar = r(6)
            DiscountLaundry = r(7) : DiscountOtherSerices = r(8) : CapDo = r(9) : TGTN = r(10) : FlagType = r(11) : Status = r(12) : GhiChu = r(13)
        End If
        Return True
    End Function
End Class
