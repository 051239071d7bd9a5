Imports PRINOVO
Imports BLData60.BNHEnumData

''' <summary>
''' Tests of the user and group dialogs. Each one types into modal dialogs through Dialogs and
''' checks the stored rows with direct SQL or with fresh objects loaded by ID or name.
''' </summary>
Public Class UsersTests
    Private ReadOnly Conn As SqlClient.SqlConnection = Db.Open()

    Private Function NewUser(name As String, password As String) As BSNguoiDung
        Dim user As New BSNguoiDung With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer,
                                          .UserName = name, .Password = password, .Description = "desk"}
        user.Nhom.ID = 1
        Assert.True(user.Save())
        Return user
    End Function

    ''' <summary>
    ''' Each step answers one newly shown modal dialog, in order; once the steps run out, the next
    ''' dialog is cancelled. The message list is still readable after the Using block, because
    ''' disposing only stops the timer.
    ''' </summary>
    Private Function Login(ParamArray steps As Action(Of Form)()) As (Ok As Boolean, Messages As List(Of String))
        Dim user As New BSNguoiDung With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer}
        Using d As New Dialogs(steps)
            Return (user.LogIn(), d.Messages)
        End Using
    End Function

    ''' <summary>
    ''' Builds a step that types a name and a password and then clicks OK.
    ''' </summary>
    Private Shared Function Typed(name As String, password As String) As Action(Of Form)
        Return Dialogs.Fill("cmdOK", "txtUserName", name, "txtPassword", password)
    End Function

    <Fact>
    Public Sub LogInRefusesAWrongPasswordOrAnUnknownUserAndAcceptsTheRetry()
        ' A form is handed to a step only when it is newly shown, so the second step runs after
        ' the login dialog is shown again for the retry.
        Dim r = Login(Typed("admin", "wrong"), Typed("admin", "admin"))
        Assert.True(r.Ok)
        Assert.Equal({"Mật khẩu không hợp lệ!"}, r.Messages)
        r = Login(Typed("admin", "wrong"), Typed(Db.Unique("nobody"), ""), Typed("admin", "admin"))
        Assert.True(r.Ok)
        Assert.Equal({"Mật khẩu không hợp lệ!", "Không tìm thấy người dùng này!"}, r.Messages)
        Dim user As New BSNguoiDung With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer}
        ' Here a single frmLog_In instance is reused for every attempt. The second step types only
        ' the name, so the password box still holds "wrong" and is refused a second time.
        Using d As New Dialogs(Typed("admin", "wrong"), Dialogs.Fill("cmdOK", "txtUserName", "admin"), Typed(Db.Unique("nobody"), ""), Typed("admin", "admin"))
            Assert.True(user.LogIn(New frmLog_In))
            Assert.Equal({"Mật khẩu không hợp lệ!", "Mật khẩu không hợp lệ!", "Không tìm thấy người dùng này!"}, d.Messages)
        End Using
        ' After the one failed attempt no step is left, so the next login dialog is cancelled and
        ' LogIn returns False.
        r = Login(Typed(Db.Unique("nobody"), "x"))
        Assert.False(r.Ok)
        Assert.Equal({"Không tìm thấy người dùng này!"}, r.Messages)
    End Sub

    <Fact>
    Public Sub ChangeUserLogsInAsAnotherUser()
        Dim name = Db.Unique("clerk")
        NewUser(name, "pw")
        Dim current As New BSNguoiDung With {.DBWork = Conn}
        Dim other As BSNguoiDung = Nothing
        Using New Dialogs(Typed(name, "pw"))
            ' ChangeUser fills in other, which stays Nothing until the call returns.
            Assert.True(current.ChangeUser(other))
        End Using
        Assert.Equal(name, other.UserName)
    End Sub

    <Fact>
    Public Sub ChangePasswordChecksTheOldOneAndTheResetDoesNot()
        Dim user = NewUser(Db.Unique("pw"), "old")
        ' Both fills run on the same dialog. The wrong old password is refused and the dialog
        ' stays open, so the second fill retypes only the old password and keeps the new password
        ' already typed.
        Using d As New Dialogs(Sub(f)
                                   Dialogs.Fill("cmdOK", "txtOldPassWord", "bad", "txtNewPassword", "new", "txtRetypePass", "new")(f)
                                   Dialogs.Fill("cmdOK", "txtOldPassWord", "old")(f)
                               End Sub)
            Assert.True(user.ChangePassword())
            Assert.Equal("Mật khẩu cũ không đúng!", d.Messages(0))
        End Using
        Using New Dialogs(Dialogs.Fill("cmdOK", "txtNewPassword", "reset", "txtRetypePass", "reset"))
            ' The reset asks only for the new password twice, not for the old one.
            Assert.True(user.ChangePasswordWithoutOldPassword())
        End Using
        Dim loaded As New BSNguoiDung With {.DBWork = Conn, .ID = user.ID}
        loaded.Load()
        Assert.Equal("reset", loaded.Password)
    End Sub

    <Fact>
    Public Sub AUserAddedInItsDialogKeepsItsGroupAndEncryptedPasswordAndATakenNameIsRefused()
        Dim name = Db.Unique("desk")
        Dim groups As New BSColNhom With {.DBWork = Conn}
        groups.LoadAll()
        Dim user As New BSNguoiDung With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer}
        Using New Dialogs(Sub(f)
                              Dim cbo = CType(Dialogs.Control(f, "cboNhom"), ComboBox)
                              cbo.SelectedIndex = cbo.FindStringExact("Administrators")
                              Dialogs.Fill("cmdOK", "txtUserName", name, "txtPassword", "secret", "txtRetypePass", "secret", "txtDescription", "Front desk")(f)
                          End Sub)
            Assert.True(user.Show(groups, Nothing, "Người dùng"))
        End Using
        Assert.True(user.Save())
        ' The stored column differs from the typed password, while the loaded objects below return
        ' "secret". Saving encrypts the password and loading decrypts it.
        Assert.NotEqual("secret", Db.Scalar(Conn, "SELECT Password FROM BS_DMUC_NguoiDung WHERE ID = @p0", user.ID))
        Dim byName As New BSNguoiDung With {.DBWork = Conn, .UserName = name}
        byName.LoadByUserName()
        Assert.Equal(user.ID, byName.ID)
        Assert.Equal("secret", byName.Password)
        Dim byID As New BSNguoiDung With {.DBWork = Conn, .ID = user.ID}
        byID.Load()
        Assert.Equal("Administrators", byID.Nhom.GroupName)
        Assert.True(byID.CheckUserName(name))
        Assert.False(byID.CheckUserName(Db.Unique("none")))
        ' A copy has ID 0 and the original keeps its ID, so saving the copy would add a new row.
        Dim twin = byID.Copy()
        Assert.Equal({0, user.ID}, {twin.ID, byID.ID})
        ' A row is redrawn from its item, alone and at its position.
        Dim lv As New ListView
        lv.Columns.AddRange({New ColumnHeader, New ColumnHeader, New ColumnHeader})
        ' The list needs three columns for the name, description and group cells that are checked
        ' below.
        byID.ShowToListView(lv)
        Dim row As Object = lv.Items(0)
        byID.Description = "Night desk"
        Using New Dialogs()
            ' Passing the existing row updates that item in place, so Items(0) shows the new
            ' description.
            Assert.True(byID.ShowToListView(row))
        End Using
        Assert.Equal({name, "Night desk", "Administrators"}, lv.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(3).Select(Function(c) c.Text))
        byID.Description = "Day desk"
        Using New Dialogs()
            Assert.True(byID.ShowToListView(row, 0))
        End Using
        Assert.Equal("Day desk", lv.Items(0).SubItems(1).Text)
        ' The same name again, through Nhập người dùng: refused, the dialog stays open, nothing stored.
        Dim entered As New BSColNguoiDung With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer}
        ' The step types a name that is already stored. The refusal keeps the dialog open, and
        ' cmdNone then closes it.
        Using d As New Dialogs(Sub(f)
                                   Dialogs.Fill("cmdOK", "txtUserName", name, "txtPassword", "p", "txtRetypePass", "p", "txtDescription", "twin")(f)
                                   CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                               End Sub)
            entered.InputData("Người dùng")
            Assert.Equal({"Tên người dùng đã có!"}, d.Messages)
        End Using
        ' The refused user is not added to the collection, and the table still holds exactly one
        ' row with that name.
        Assert.Equal(0, entered.Count)
        Assert.Equal(1L, Db.Scalar(Conn, "SELECT count(*) FROM BS_DMUC_NguoiDung WHERE UserName = @p0", name))
    End Sub

    <Fact>
    Public Sub UsersEnteredInARowAreSavedAndADeletedOneLeavesTheList()
        Dim names = {Db.Unique("a"), Db.Unique("b")}
        Dim users As New BSColNguoiDung With {.DBWork = Conn, .DataIOMethod = BNHDatabeseIOMethod.SQLServer}
        Using New Dialogs(Sub(f)
                              ' Both users are entered in one open dialog, one after the other,
                              ' before cmdNone ends the entry.
                              For Each name In names
                                  Dialogs.Fill("cmdOK", "txtUserName", name, "txtPassword", "p", "txtRetypePass", "p")(f)
                              Next
                              CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                          End Sub)
            Assert.True(users.InputData("Người dùng"))
        End Using
        Assert.Equal(1, CInt(Db.Scalar(Conn, "SELECT count(*) FROM pg_roles WHERE rolname = @p0", names(0))))
        Dim all As New BSColNguoiDung With {.DBWork = Conn}
        all.LoadAll()
        ' Enumerating the collection and indexing it give the same object.
        Assert.Same(all.Cast(Of BSNguoiDung).First(), all(0))
        Dim doomed As New BSColNguoiDung
        doomed.Add(all.Cast(Of BSNguoiDung).Single(Function(u) u.UserName = names(0)))
        Using New Dialogs()
            ' DeleteUsers removes the chosen user from the list passed in, which the next line
            ' checks. The reload after that confirms the row is gone from the database too.
            Assert.True(BSSubFunction.DeleteUsers(doomed, all))
        End Using
        Assert.DoesNotContain(names(0), all.Cast(Of BSNguoiDung).Select(Function(u) u.UserName))
        all = New BSColNguoiDung With {.DBWork = Conn}
        all.LoadAll()
        Dim left = all.Cast(Of BSNguoiDung).Select(Function(u) u.UserName).ToList()
        Assert.DoesNotContain(names(0), left)
        Assert.Contains(names(1), left)
    End Sub

    <Fact>
    Public Sub GroupsAreAddedEditedAndDeleted()
        Dim code = Db.Unique("G")
        ' CapDo starts at 3. Typing an empty text into txtCapDo sets it to 0 without raising any
        ' message.
        Dim group As New BSNhom With {.DBWork = Conn, .CapDo = 3}
        Using d As New Dialogs(Dialogs.Fill("cmdOk", "txtGroupCode", code, "txtGroupName", "Night shift", "txtCapDo", ""))
            Assert.True(group.Show())
            Assert.Empty(d.Messages)
        End Using
        Assert.Equal(0, group.CapDo)
        Assert.True(group.Save())
        Dim twin = group.Copy()
        Assert.NotEqual(0, group.ID)
        Assert.Equal(0, twin.ID)
        Using New Dialogs(Dialogs.Fill("cmdOk", "txtGroupName", "Day shift"))
            Assert.True(group.Show())
        End Using
        group.Save()
        Dim entered As New BSColNhom With {.DBWork = Conn}
        ' InputData adds a second group with code plus "X" and then closes with cmdNone.
        Using New Dialogs(Sub(f)
                              Dialogs.Fill("cmdOk", "txtGroupCode", code & "X", "txtGroupName", "Extra")(f)
                              CType(Dialogs.Control(f, "cmdNone"), Button).PerformClick()
                          End Sub)
            entered.InputData("Nhóm")
        End Using
        Dim groups As New BSColNhom With {.DBWork = Conn}
        groups.LoadAll()
        Assert.Equal("Day shift", groups.Cast(Of BSNhom).Single(Function(g) g.GroupCode = code).GroupName)
        Assert.Contains(code & "X", groups.Cast(Of BSNhom).Select(Function(g) g.GroupCode))
        Dim doomed As New BSColNhom
        doomed.Add(groups.Cast(Of BSNhom).Single(Function(g) g.GroupCode = code))
        Using New Dialogs()
            Assert.True(BSSubFunction.DeleteGroup(doomed))
        End Using
        groups.LoadAll()
        Assert.DoesNotContain(code, groups.Cast(Of BSNhom).Select(Function(g) g.GroupCode))
    End Sub

    <Fact>
    Public Sub TheListsKeepOnlyWhatWasSavedOrDeleted()
        ' The group list is given a new, unopened connection. The edit started by the double-click
        ' is expected to raise one message and leave the collection empty and the list with its
        ' single item.
        Dim groups As New BSColNhom With {.DBWork = New SqlClient.SqlConnection}
        groups.UpdateData(Nothing)
        Dim form = Application.OpenForms.OfType(Of frmListviewBS).Last()
        Dim lv = CType(Dialogs.Control(form, "lvListview"), ListView)
        lv.Items(0).Selected = True
        Using d As New Dialogs(Dialogs.Fill("cmdOk", "txtGroupCode", Db.Unique("G"), "txtGroupName", "Lost"))
            form.lvListview_DoubleClick(Nothing, EventArgs.Empty)
            Assert.Single(d.Messages)
        End Using
        Assert.Equal({0, 1}, {groups.Count, lv.Items.Count})
        form.Close()
        Dim user = NewUser(Db.Unique("kept"), "pw")
        Dim users As New BSColNguoiDung With {.DBWork = Conn}
        users.LoadAll()
        users.UpdateData(Nothing, New BSColNhom, Nothing)
        form = Application.OpenForms.OfType(Of frmListviewBS).Last()
        lv = CType(Dialogs.Control(form, "lvListview"), ListView)
        Dim row = lv.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = user.UserName)
        ' Only this user's connection is replaced with an unopened one. The delete from the list
        ' form is then expected to leave the row in place.
        CType(row.Tag, BSNguoiDung).DBWork = New SqlClient.SqlConnection
        row.Selected = True
        Using New Dialogs()
            form.mnuGroupDelete_Click(Nothing, EventArgs.Empty)
        End Using
        Assert.Contains(row, lv.Items.Cast(Of ListViewItem))
        form.Close()
    End Sub

    <Fact>
    Public Sub PasswordsAreEncryptedWithTheProgramKeyAndLoginsBecomeRoles()
        Dim text = "Mật khẩu"
        ' Encrypting and Decrypting change the string they are passed. The round trip must restore
        ' the original text exactly, including its Vietnamese characters.
        BSSubFunction.Encrypting(text)
        Assert.NotEqual("Mật khẩu", text)
        BSSubFunction.Decrypting(text)
        Assert.Equal("Mật khẩu", text)
        Dim user = NewUser(Db.Unique("login"), "pw")
        Dim database = Conn.Database
        ' The first call for a new user succeeds. The second call for the same login is expected
        ' to fail.
        Assert.True(user.AddUserTOSQLServer())
        Assert.Equal(1, CInt(Db.Scalar(Conn, "SELECT count(*) FROM pg_roles WHERE rolname = @p0", user.UserName)))
        ' The same login again fails; the connection is back on the program's database.
        Using New Dialogs()
            Assert.False(user.AddUserTOSQLServer())
        End Using
        Assert.Equal(database, Conn.Database)
    End Sub
End Class
