''' <summary>One access time: a user's log-in and log-out (table BS_DATA_ThoiGianTruyNhap).</summary>
Public Class BSThoiGianTruyNhap
    Inherits BLData60.BNHBaseDataClass
    Private mForm As Object
    Public Property ID As Integer
    Public Property UserName As New BSNguoiDung
    Public Property LogIn As Date
    Public Property LogOut As Date

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    ''' <summary>Shows this record in frmThoiGianTruyNhap; the fields take the form's values only on OK.</summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmThoiGianTruyNhap
        With frm
            If Trim(frmCaption) <> "" Then .Text = frmCaption
            .mObject = Me
            .Col = New BSColThoiGianTruyNhap With {.Title = Title}
            SetControlToObject(frm)
            .PrepareControls()
            ShowObject()
            Show = (.ShowDialog() = DialogResult.OK)
        End With
        frm.Dispose()
    End Function

    Public Function SetControlToObject(ByVal frm As Object) As Boolean
        mForm = frm
        Return True
    End Function

    ''' <summary>Selects the user in the form's combo and writes the two times (blank when empty).</summary>
    Public Function ShowObject() As Boolean
        For Each mUser As BSNguoiDung In mForm.cboUserName.Items
            If mUser.ID = UserName.ID AndAlso UserName.ID <> 0 Then mForm.cboUserName.SelectedItem = mUser
        Next
        mForm.txtLogIn.Text = If(LogIn = Nothing, "", LogIn.ToString)
        mForm.txtLogOut.Text = If(LogOut = Nothing, "", LogOut.ToString)
        Return True
    End Function

    Public Function TakeObject() As Boolean
        LogIn = If(mForm.txtLogIn.Text.Trim = "", Nothing, CDate(mForm.txtLogIn.Text.Trim))
        LogOut = If(mForm.txtLogOut.Text.Trim = "", Nothing, CDate(mForm.txtLogOut.Text.Trim))
        Return True
    End Function

    ''' <summary>Inserts (output @mvarID) or updates the record; an empty time is stored as NULL.</summary>
    Public Overrides Function Save() As Boolean
        Return SaveRecord(ID, ("UserName", UserName.ID), ("LogIn", If(LogIn = Nothing, Nothing, CObj(LogIn))), ("LogOut", If(LogOut = Nothing, Nothing, CObj(LogOut))))
    End Function

    ''' <summary>Adds a row: user, group, log-in, log-out (blank when empty); Tag is this object.</summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Dim item As ListViewItem = Lv.Items.Add(UserName.UserName)
        item.SubItems.Add(UserName.Nhom.GroupName)
        item.SubItems.Add(If(LogIn = Nothing, "", LogIn.ToString))
        item.SubItems.Add(If(LogOut = Nothing, "", LogOut.ToString))
        item.Tag = Me
        Return True
    End Function
End Class
