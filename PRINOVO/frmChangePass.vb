''' <summary>
''' Changes a password: the old one must match OLD_PASSWORD unless IsNotCheckOldPassword (an
''' administrator's reset); the new one must be typed twice alike.
''' </summary>
Public Class frmChangePass
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set by the caller before the form is shown; it is compared after trimming both sides, so
    ''' "abc " matches a typed "abc".
    ''' </summary>
    Public OLD_PASSWORD As String = ""
    ''' <summary>
    ''' When True, Load disables the old-password box and the OK handler skips the old-password
    ''' check.
    ''' </summary>
    Public IsNotCheckOldPassword As Boolean
    Public WithEvents txtOldPassWord As New TextBox With {.PasswordChar = "*"c}
    Public WithEvents txtNewPassword As New TextBox With {.PasswordChar = "*"c}
    Public WithEvents txtRetypePass As New TextBox With {.PasswordChar = "*"c}
    ''' <summary>
    ''' No DialogResult here, so a click only closes the form once the checks in cmdOK_Click pass.
    ''' </summary>
    Public WithEvents cmdOK As New Button With {.Text = "&Nhận"}
    Public WithEvents cmdCancel As New Button With {.Text = "&Bỏ qua", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(330, 140)
        Dim captions As String() = {"Mật khẩu cũ", "Mật khẩu mới", "Nhập lại"}
        For i = 0 To 2
            Controls.Add(New Label With {.Text = captions(i), .Location = New Point(10, 13 + 30 * i), .AutoSize = True})
        Next
        txtOldPassWord.SetBounds(120, 10, 200, 23)
        txtNewPassword.SetBounds(120, 40, 200, 23)
        txtRetypePass.SetBounds(120, 70, 200, 23)
        cmdOK.SetBounds(154, 105, 80, 25)
        cmdCancel.SetBounds(240, 105, 80, 25)
        Controls.AddRange(New Control() {txtOldPassWord, txtNewPassword, txtRetypePass, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Private Sub frmChangePass_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Load runs when the form is first shown, so IsNotCheckOldPassword must be set before
        ' showing it.
        txtOldPassWord.Enabled = Not IsNotCheckOldPassword
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        If Not IsNotCheckOldPassword AndAlso txtOldPassWord.Text.Trim <> OLD_PASSWORD.Trim Then
            MessageBox.Show("Mật khẩu cũ không đúng!", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf txtNewPassword.Text <> txtRetypePass.Text Then
            MessageBox.Show("Mật khẩu nhập lại không khớp!", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Setting DialogResult closes the modal dialog with OK; either error branch leaves it
            ' open for another try.
            DialogResult = DialogResult.OK
        End If
    End Sub
End Class
