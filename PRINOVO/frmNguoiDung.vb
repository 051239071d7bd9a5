Imports BLData60

''' <summary>
''' One user's dialog (name, password typed twice, description, level, group). OK takes the boxes
''' and the chosen group into mObject; in input mode each OK saves one user and clears the form.
''' </summary>
Friend Class frmNguoiDung
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' mObject is the user being edited, and it must be set before PrepareControls or OK because
    ''' both read its ID.
    ''' </summary>
    Public mObject As BSNguoiDung
    Public ColNhom As BSColNhom
    ''' <summary>
    ''' In input mode Col gives the saved user its connection, IO method, table and title, and it
    ''' receives each entered user.
    ''' </summary>
    Public Col As BSColNguoiDung
    Public InputData As Boolean
    Public IsSaveInput As Boolean
    Public WithEvents txtUserName As New TextBox
    Public WithEvents txtPassword As New TextBox With {.PasswordChar = "*"c}
    Public WithEvents txtRetypePass As New TextBox With {.PasswordChar = "*"c}
    Public WithEvents txtDescription As New TextBox
    Public WithEvents txtCapDo As New TextBox
    Public WithEvents cboNhom As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public WithEvents lvQuyen As New ListView With {.View = View.Details, .FullRowSelect = True}
    Public WithEvents cmdOK As New Button With {.Text = "&Nhận"}
    Public WithEvents cmdCancel As New Button With {.Text = "&Bỏ qua"}
    Public WithEvents cmdNone As New Button With {.Text = "&Dừng"}

    Public Sub New()
        Text = "Người dùng"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(460, 330)
        ' There are seven captions but only six boxes, so row i sits at y = 10 + 30·i, and the
        ' seventh label, at 193, sits beside lvQuyen at 190.
        Dim captions As String() = {"Tên", "Mật khẩu", "Nhập lại", "Mô tả", "Cấp độ", "Nhóm", "Quyền"}
        Dim boxes As Control() = {txtUserName, txtPassword, txtRetypePass, txtDescription, txtCapDo, cboNhom}
        For i = 0 To 6
            Controls.Add(New Label With {.Text = captions(i), .Location = New Point(10, 13 + 30 * i), .AutoSize = True})
            If i < 6 Then boxes(i).SetBounds(100, 10 + 30 * i, 350, 23)
        Next
        lvQuyen.SetBounds(100, 190, 350, 100)
        cmdOK.SetBounds(198, 298, 80, 25)
        cmdCancel.SetBounds(284, 298, 80, 25)
        cmdNone.SetBounds(370, 298, 80, 25)
        Controls.AddRange(boxes)
        Controls.AddRange(New Control() {lvQuyen, cmdOK, cmdCancel, cmdNone})
    End Sub

    Public Function CreateHeaderListview() As Boolean
        ' Columns are cleared first, so a second call does not double the headers.
        lvQuyen.Columns.Clear()
        lvQuyen.Columns.Add("Mã", 100, HorizontalAlignment.Left)
        lvQuyen.Columns.Add("Tên", 220, HorizontalAlignment.Left)
        Return True
    End Function

    ''' <summary>Fills the group combo, and for a saved user shows the rights it has.</summary>
    Public Function PrepareControls() As Boolean
        ' A group list is built from Col's connection only when none was given, and with neither
        ' one the combo stays empty.
        If ColNhom Is Nothing AndAlso Col IsNot Nothing Then
            ColNhom = New BSColNhom With {.DBWork = Col.DBWork, .DataIOMethod = Col.DataIOMethod}
            ColNhom.LoadAll()
        End If
        If ColNhom IsNot Nothing Then ColNhom.ShowToComboBox(cboNhom)
        ' An ID of 0 marks an unsaved user, which has no rights to load.
        If mObject.ID <> 0 Then
            mObject.LoadRight()
            mObject.Rights.ShowToListViewQuyen(lvQuyen, False)
        End If
        Return True
    End Function

    ''' <summary>A new user sets its password here; a saved one changes it through the password dialog.</summary>
    Public Sub SetSatusControl(ByVal Status As BSNguoiDung.TypeStatusControls)
        ' Only ShowOnly locks the password boxes, and every other status leaves them editable.
        txtPassword.ReadOnly = (Status = BSNguoiDung.TypeStatusControls.ShowOnly)
        txtRetypePass.ReadOnly = txtPassword.ReadOnly
    End Sub

    Private Sub frmNguoiDung_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' OK is turned on only by a group selection in cboNhom.
        cmdOK.Enabled = False
        cmdNone.Visible = InputData
    End Sub

    Private Sub cboNhom_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboNhom.SelectedIndexChanged
        cmdOK.Enabled = True
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' The name is trimmed but the passwords are compared exactly, so two empty passwords pass.
        If txtUserName.Text.Trim = "" OrElse txtPassword.Text <> txtRetypePass.Text Then
            MessageBox.Show("Tên trống hoặc mật khẩu nhập lại không khớp!", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' A saved user keeping its name is not checked against itself: keeping "an" skips the
        ' check, but renaming it to "binh" calls CheckUserName("binh").
        If (mObject.ID = 0 OrElse txtUserName.Text.Trim <> mObject.UserName) AndAlso mObject.CheckUserName(txtUserName.Text.Trim) Then
            MessageBox.Show("Tên người dùng đã có!", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        mObject.TakeObject()
        ' With no group selected, Nhom keeps its earlier value.
        If cboNhom.SelectedItem IsNot Nothing Then mObject.Nhom = cboNhom.SelectedItem
        ' Outside input mode nothing is saved here, and the caller reads mObject after OK.
        If Not InputData Then
            DialogResult = DialogResult.OK
            Exit Sub
        End If
        mObject.DBWork = Col.DBWork
        mObject.DataIOMethod = Col.DataIOMethod
        mObject.TableName = Col.TableName
        mObject.Title = Col.Title
        ' A failed Save keeps the dialog open and the entry out of Col, while without IsSaveInput
        ' the entry is only added in memory.
        If IsSaveInput AndAlso Not mObject.Save() Then Exit Sub
        Col.Add(mObject)
        If mObject.AddToSQLServer Then mObject.AddUserTOSQLServer()
        ' A fresh object replaces the added one, so later edits do not write into it.
        mObject = New BSNguoiDung(Col.TableName)
        mObject.DBWork = Col.DBWork
        mObject.DataIOMethod = Col.DataIOMethod
        mObject.Title = Col.Title
        mObject.SetControlToObject(Me)
        mObject.ResetControls(Me)
        ' Clearing a selection raises SelectedIndexChanged, which turns OK on, so the disable must
        ' come after it.
        cboNhom.SelectedIndex = -1
        cmdOK.Enabled = False
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNone.Click
        ' This ends input mode with OK, and users already added stay in Col.
        DialogResult = DialogResult.OK
    End Sub
End Class
