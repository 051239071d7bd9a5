''' <summary>One access time: a user's log-in and log-out (table BS_DATA_ThoiGianTruyNhap).</summary>
Public Class BSThoiGianTruyNhap
    Inherits BLData60.BNHBaseDataClass
    Public Property ID As Integer
    Public Property UserName As New BSNguoiDung
    Public Property LogIn As Date
    Public Property LogOut As Date

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    ''' <summary>Adds a row: user, group, log-in, log-out; Tag is this object.</summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Dim item As ListViewItem = Lv.Items.Add(UserName.UserName)
        item.SubItems.Add(UserName.Nhom.GroupName)
        item.SubItems.Add(LogIn.ToString)
        item.SubItems.Add(LogOut.ToString)
        item.Tag = Me
        Return True
    End Function
End Class
