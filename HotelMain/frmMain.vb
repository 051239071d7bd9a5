''' <summary>The main MDI window: its menu opens each job through the parts' own entry points.</summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form
    Private ReadOnly mnuMain As New MenuStrip

    Public Sub New()
        IsMdiContainer = True
        Size = New Size(1024, 700)
        MainMenuStrip = mnuMain
        Controls.Add(mnuMain)
        AddMenu("&Hệ thống", {
            Entry("Đổi người dùng", AddressOf ChangeUser),
            Entry("Đổi mật khẩu", Sub() UserLogin.ChangePassword()),
            Entry("Thoát", Sub() Close())})
        AddMenu("&Người dùng", {
            Entry("Danh sách người dùng", AddressOf ShowUsers),
            Entry("Nhập người dùng", Sub() NewUsers().InputData("Người dùng")),
            Entry("Danh sách nhóm", Sub() LoadedGroups().UpdateData(UserLogin, Me)),
            Entry("Nhập nhóm", Sub() NewGroups().InputData("Nhóm"))})
        ShowUserInTitle()
    End Sub

    Private Sub AddMenu(ByVal Caption As String, ByVal Items As ToolStripItem())
        Dim menu As New ToolStripMenuItem(Caption)
        menu.DropDownItems.AddRange(Items)
        mnuMain.Items.Add(menu)
    End Sub

    Private Shared Function Entry(ByVal Caption As String, ByVal Action As Action) As ToolStripItem
        Return New ToolStripMenuItem(Caption, Nothing, Sub() Action())
    End Function

    Private Sub ShowUserInTitle()
        Text = "Hotel management - " & UserLogin.UserName
    End Sub

    Private Sub ChangeUser()
        Dim newUser As PRINOVO.BSNguoiDung = Nothing
        If UserLogin.ChangeUser(newUser) Then
            UserLogin = newUser
            ShowUserInTitle()
        End If
    End Sub

    Private Function NewUsers() As PRINOVO.BSColNguoiDung
        Return New PRINOVO.BSColNguoiDung With {.DBWork = DBWork, .DataIOMethod = DataIO}
    End Function

    Private Function NewGroups() As PRINOVO.BSColNhom
        Return New PRINOVO.BSColNhom With {.DBWork = DBWork, .DataIOMethod = DataIO}
    End Function

    Private Function LoadedGroups() As PRINOVO.BSColNhom
        Dim groups = NewGroups()
        groups.LoadAll()
        Return groups
    End Function

    Private Sub ShowUsers()
        Dim users = NewUsers()
        users.LoadAll()
        users.UpdateData(UserLogin, LoadedGroups(), Me)
    End Sub
End Class
