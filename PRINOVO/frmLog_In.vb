''' <summary>The log-in dialog: a user name and a password; OK asks BSNguoiDung.LogIn to check them.</summary>
Public Class frmLog_In
    Inherits System.Windows.Forms.Form
    Public WithEvents txtUserName As New TextBox
    ''' <summary>
    ''' PasswordChar only masks what is shown, and Text still holds the typed password.
    ''' </summary>
    Public WithEvents txtPassword As New TextBox With {.PasswordChar = "*"c}
    ''' <summary>
    ''' With DialogResult set to OK, a click closes a modal ShowDialog with OK and nothing in this
    ''' form checks the boxes first.
    ''' </summary>
    Public WithEvents cmdOK As New Button With {.Text = "&Nhận", .DialogResult = DialogResult.OK}
    Public WithEvents cmdCancel As New Button With {.Text = "&Bỏ qua", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Đăng nhập"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(330, 110)
        Controls.Add(New Label With {.Text = "Tên người dùng", .Location = New Point(10, 13), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Mật khẩu", .Location = New Point(10, 43), .AutoSize = True})
        txtUserName.SetBounds(120, 10, 200, 23)
        txtPassword.SetBounds(120, 40, 200, 23)
        cmdOK.SetBounds(154, 75, 80, 25)
        cmdCancel.SetBounds(240, 75, 80, 25)
        Controls.AddRange(New Control() {txtUserName, txtPassword, cmdOK, cmdCancel})
        ' Enter clicks cmdOK and Esc clicks cmdCancel, so both keys close the dialog with that
        ' button's DialogResult.
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub
End Class
