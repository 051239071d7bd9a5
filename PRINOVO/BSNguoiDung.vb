Imports BLData60
Imports System.Data.SqlClient
Imports BLData60.BNHDataLibrary
Imports BLData60.BNHEnumData

Public Class BSNguoiDung
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances in the process. Each constructor increments it, so instances are
    ''' numbered 1, 2, 3 … in creation order.
    ''' </summary>
    Private Shared mintCount As Int32
    ''' <summary>
    ''' This instance's number taken from mintCount and exposed as Count. It stays fixed for the
    ''' object's lifetime, unlike the database ID, which changes on insert.
    ''' </summary>
    Private mvarCountMe As Int32
    ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' These WithEvents fields stay Nothing until SetControlToObject copies them from a form.
    ''' Assigning them attaches the Handles handlers below to that form's controls, so the
    ''' highlighting, Enter-to-Tab and OK-enabling behaviour follows whichever form was bound last.
    ''' </summary>
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents txtUserName As System.Windows.Forms.TextBox
    Private WithEvents txtPassword As System.Windows.Forms.TextBox
    Private WithEvents txtRetypePass As System.Windows.Forms.TextBox
    Private WithEvents txtDescription As System.Windows.Forms.TextBox
    Private WithEvents cboNhom As System.Windows.Forms.ComboBox
    Private WithEvents txtCapDo As System.Windows.Forms.TextBox
    '----------------------------
    Private mvarID As Int32
    Private mvarUserName As String
    Private mvarPassword As String
    Private mvarDescription As String
    Private mvarNhom As BSNhom
    Private mvarCapDo As Integer

    ''' <summary>
    ''' Read only through AddToSQLServer. For the SQL Server I/O method the getter overwrites it
    ''' with True.
    ''' </summary>
    Private mvarAddToSQLServer As Boolean = False

    ''' <summary>
    ''' This user's rights, kept in BS_DMUC_QuyenNguoiDung. They are filled only by LoadRight and
    ''' read by CheckRight and GetRight.
    ''' </summary>
    Private mvarRights As BSColPhanQuyenNguoiDung

    ''' <summary>
    ''' When True, the user name and description are stored encrypted, so Load, Save, CheckUserName
    ''' and LogIn encrypt or decrypt them. The password is encrypted in storage either way.
    ''' </summary>
    Private mvarIsCrytoUserName As Boolean
    ''' <summary>
    ''' Set by LoadRight after a successful load, so the rights are fetched at most once per
    ''' instance.
    ''' </summary>
    Private mvarIsLoadedRights As Boolean
    ''' <summary>
    ''' Read by every load and sent only by the SQL Server Save. Nothing in this class changes it
    ''' otherwise.
    ''' </summary>
    Private mvarOpenTime As Integer
    Private mvarCheckCode As String

    ''' <summary>
    ''' Passed by Show to the form's SetSatusControl: ChangePassword for a user not yet saved,
    ''' ShowOnly for a saved one.
    ''' </summary>
    Public Enum TypeStatusControls As Integer
        ShowOnly = 0
        ChangePassword = 1
    End Enum

    Public Property CheckCode As String
        Get
            Return mvarCheckCode
        End Get
        Set(value As String)
            mvarCheckCode = value
        End Set
    End Property

    Public Property OpenTime As Integer
        Get
            Return mvarOpenTime
        End Get
        Set(value As Integer)
            mvarOpenTime = value
        End Set
    End Property

    ReadOnly Property IsLoadedRights() As Boolean
        Get
            Return mvarIsLoadedRights
        End Get
    End Property

    Property IsCrytoUserName() As Boolean
        Get
            Return mvarIsCrytoUserName
        End Get
        Set(ByVal Value As Boolean)
            mvarIsCrytoUserName = Value
        End Set
    End Property

    ''' <summary>
    ''' Fetches the rights once and caches them, so later calls return True without a query. The
    ''' rights are looked up by this user's ID, so ID must already be set, for example by LogIn or
    ''' Load.
    ''' </summary>
    Public Function LoadRight() As Boolean

        Try
            If mvarIsLoadedRights Then
                Return True
            Else
                ' The rights collection takes this user's connection and I/O method just before
                ' loading, so a connection assigned after construction is the one used.
                mvarRights.DBWork = Me.DBWork
                mvarRights.DataIOMethod = Me.DataIOMethod
                mvarRights.LoadByParent(mvarID)
                mvarIsLoadedRights = True
                LoadRight = True

            End If
        Catch ex As Exception
            ' The loaded flag stays False here, so the next call tries again. The function itself
            ' returns False.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Property Rights() As BSColPhanQuyenNguoiDung
        Get
            Return mvarRights
        End Get
        Set(ByVal Value As BSColPhanQuyenNguoiDung)
            mvarRights = Value
        End Set
    End Property

    Property AddToSQLServer() As Boolean
        Get
            ' For SQL Server the stored flag is forced to True whenever it is read, so setting
            ' False has no lasting effect there. Other I/O methods return whatever was last set.
            If Me.DataIOMethod = BNHDatabeseIOMethod.SQLServer Then
                mvarAddToSQLServer = True
                Return mvarAddToSQLServer
            Else
                Return mvarAddToSQLServer
            End If

        End Get
        Set(ByVal Value As Boolean)
            mvarAddToSQLServer = Value
        End Set
    End Property

    Property ID() As Int32
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Int32)
            mvarID = Value
        End Set
    End Property

    Property UserName() As String
        Get
            Return mvarUserName
        End Get
        Set(ByVal Value As String)
            mvarUserName = Value
        End Set
    End Property

    Property Password() As String
        Get
            Return mvarPassword
        End Get
        Set(ByVal Value As String)
            mvarPassword = Value
        End Set
    End Property


    Property Description() As String
        Get
            Return mvarDescription
        End Get
        Set(ByVal Value As String)
            mvarDescription = Value
        End Set
    End Property

    Property Nhom() As BSNhom
        Get
            Return mvarNhom
        End Get
        Set(ByVal Value As BSNhom)
            mvarNhom = Value
        End Set
    End Property

    Property CapDo() As Integer
        Get
            Return mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows this user in frmNguoiDung and returns True only if the dialog closes with OK. The
    ''' group list is handed to the form through ColNhom for its group combo.
    ''' </summary>
    Public Function Show(ByRef mColNhom As BSColNhom, ByRef mColRight As BLColMaTenParent, Optional ByRef frmCaption As String = "") As Boolean
        Dim f As New frmNguoiDung
        Try
            With f
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .mObject = Me
                .CreateHeaderListview()
                .ColNhom = mColNhom

                ' Binding must come before PrepareControls and ShowObject, because ShowObject
                ' writes through the WithEvents fields set here.
                Me.SetControlToObject(f)

                .PrepareControls()

                Me.ShowObject()

                ' An ID of 0 means the user was never saved, so the form opens ready for a
                ' password to be entered. Saved users open in ShowOnly status.
                If mvarID = 0 Then
                    .SetSatusControl(TypeStatusControls.ChangePassword)
                Else
                    .SetSatusControl(TypeStatusControls.ShowOnly)
                End If

                .ShowDialog()

                If .DialogResult = DialogResult.OK Then
                    Show = True
                End If
            End With
            f.Dispose()
            f = Nothing
        Catch ex As Exception
            ' Any exception during set-up or display is reported and the function returns False.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function
    ''' <summary>
    ''' Takes the controls from the form by member name, late-bound, so any form exposing these
    ''' members works. A missing member throws, and the function returns False.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtUserName = mForm.txtUserName
            txtPassword = mForm.txtPassword
            txtRetypePass = mForm.txtRetypePass
            txtDescription = mForm.txtDescription
            cboNhom = mForm.cboNhom
            txtCapDo = mForm.txtCapDo

            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Empties the bound controls for the next entry, gives the user a fresh empty group and shows
    ''' 0 as the level.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            With Me
                txtUserName.Text = ""
                txtPassword.Text = ""
                txtRetypePass.Text = ""
                txtDescription.Text = ""
                cboNhom.Text = ""
                .Nhom = New BSNhom
                txtCapDo.Text = "0"
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the fields into the bound controls. The retype box gets the same password, so both
    ''' boxes match when the form opens.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            With Me
                txtUserName.Text = .mvarUserName
                txtPassword.Text = .mvarPassword
                txtRetypePass.Text = .mvarPassword
                txtDescription.Text = .mvarDescription
                ' Selects the group whose name matches exactly. FindStringExact returns -1 when
                ' none matches, which leaves the combo with no selection.
                cboNhom.SelectedIndex = cboNhom.FindStringExact(.mvarNhom.GroupName)
                ' A non-zero level uses the "###,###" format, so 1234 shows as "1,234" under a
                ' culture with comma grouping. Zero is written as 0 directly because that format
                ' would render it as an empty string.
                txtCapDo.Text = IIf(.mvarCapDo <> 0, .mvarCapDo.ToString("###,###"), 0)
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads back the user name, password, description and level, all trimmed. The group and the
    ''' retyped password are not read here.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With Me
                .mvarUserName = txtUserName.Text.Trim
                .mvarPassword = txtPassword.Text.Trim
                .mvarDescription = txtDescription.Text.Trim
                ' A blank level becomes 0. Any other text goes through CInt, and text it cannot
                ' convert lands in the Catch.
                .mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads the row with this ID through TableName_Load on the SQL Server connection, then loads
    ''' the group. It returns True even when no row matches; in that case the fields keep their
    ''' previous values.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim cmd As New SqlCommand
        Dim reader As SqlDataReader
        Dim sSql As String
        Dim nSymCrypto As BSSymmCrypto

        Try
            sSql = Me.TableName & "_Load"
            cmd.CommandText = sSql
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure

            reader = cmd.ExecuteReader()

            ' The column order is ID, user name, password, description, group ID, level, open time
            ' and check code. A NULL becomes 0 or "".
            If reader.Read() Then
                mvarID = IIf(reader.IsDBNull(0), 0, reader.GetValue(0))
                mvarUserName = IIf(reader.IsDBNull(1), "", reader.GetValue(1))
                mvarPassword = IIf(reader.IsDBNull(2), "", reader.GetValue(2))
                mvarDescription = IIf(reader.IsDBNull(3), "", reader.GetValue(3))
                mvarNhom.ID = IIf(reader.IsDBNull(4), 0, reader.GetValue(4))
                mvarCapDo = IIf(reader.IsDBNull(5), 0, reader.GetValue(5))
                mvarOpenTime = IIf(reader.IsDBNull(6), 0, reader.GetValue(6))
                mvarCheckCode = IIf(reader.IsDBNull(7), "", reader.GetValue(7))

                nSymCrypto = New BSSymmCrypto
                nSymCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
                ' Decryption uses DES with KEY_CRYT, mirroring Save: the user name and description
                ' only under IsCrytoUserName, the password always.
                If mvarIsCrytoUserName Then
                    mvarUserName = nSymCrypto.Decrypting(mvarUserName, KEY_CRYT)
                    mvarDescription = nSymCrypto.Decrypting(mvarDescription, KEY_CRYT)
                End If
                mvarPassword = nSymCrypto.Decrypting(mvarPassword, KEY_CRYT)

            End If
            ' The reader is closed before the group loads, because the group runs its own command
            ' on the same connection, and a SqlConnection without MARS allows only one open
            ' reader.
            reader.Close()

            ' The group loads with the ID read above, or with its earlier ID when no row was
            ' found.
            With mvarNhom
                .DBWork = Me.DBWork
                .DataIOMethod = Me.DataIOMethod
                .Load()
            End With

            cmd = Nothing
            Return True
        Catch ex As Exception
            If reader IsNot Nothing Then reader.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as Load, but over the OleDb connection ACCWork, and loads the group
    ''' through its Access path.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim sSql As String
        Dim nSymCrypto As BSSymmCrypto

        Try
            sSql = Me.TableName & "_Load"
            cmd.CommandText = sSql
            cmd.Connection = Me.ACCWork

            ' OleDb binds parameters by position, so what matters here is their order rather than
            ' their names.
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure

            reader = cmd.ExecuteReader()

            If reader.Read() Then
                mvarID = IIf(reader.IsDBNull(0), 0, reader.GetValue(0))
                mvarUserName = IIf(reader.IsDBNull(1), "", reader.GetValue(1))
                mvarPassword = IIf(reader.IsDBNull(2), "", reader.GetValue(2))
                mvarDescription = IIf(reader.IsDBNull(3), "", reader.GetValue(3))
                mvarNhom.ID = IIf(reader.IsDBNull(4), 0, reader.GetValue(4))
                mvarCapDo = IIf(reader.IsDBNull(5), 0, reader.GetValue(5))
                mvarOpenTime = IIf(reader.IsDBNull(6), 0, reader.GetValue(6))
                mvarCheckCode = IIf(reader.IsDBNull(7), "", reader.GetValue(7))

                nSymCrypto = New BSSymmCrypto
                nSymCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
                If mvarIsCrytoUserName Then
                    mvarUserName = nSymCrypto.Decrypting(mvarUserName, KEY_CRYT)
                    mvarDescription = nSymCrypto.Decrypting(mvarDescription, KEY_CRYT)
                End If
                mvarPassword = nSymCrypto.Decrypting(mvarPassword, KEY_CRYT)

            End If
            reader.Close()

            With mvarNhom
                .ACCWork = Me.ACCWork
                .DataIOMethod = Me.DataIOMethod
                .Load(True)
            End With

            cmd = Nothing
            Return True
        Catch ex As Exception
            If reader IsNot Nothing Then reader.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean

        Dim cmd As New SqlCommand
        Dim nSymCrypto As BSSymmCrypto
        Dim sUserName, sDescription, sPassword As String
        '-----------------------------------
        If mvarID = 0 Then
            cmd.CommandText = Me.TableName & "_Insert"
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandText = Me.TableName & "_Update"
        End If

        cmd.Connection = Me.DBWork
        cmd.CommandType = CommandType.StoredProcedure

        nSymCrypto = New BSSymmCrypto
        nSymCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)

        ' Encryption mirrors Load, so a value saved here decrypts back to the same text there: the
        ' user name and description only under IsCrytoUserName, the password always.
        If mvarIsCrytoUserName Then
            sUserName = nSymCrypto.Encrypting(mvarUserName, KEY_CRYT)
            sDescription = nSymCrypto.Encrypting(mvarDescription, KEY_CRYT)
        Else
            sUserName = mvarUserName
            sDescription = mvarDescription
        End If
        sPassword = nSymCrypto.Encrypting(mvarPassword, KEY_CRYT)

        cmd.Parameters.AddWithValue("@mvarUserName", sUserName)
        cmd.Parameters.AddWithValue("@mvarPassword", sPassword)
        cmd.Parameters.AddWithValue("@mvarDescription", sDescription)
        ' The group is stored only by its ID; its own data is not saved here.
        cmd.Parameters.AddWithValue("@mvarNhom", mvarNhom.ID)
        cmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        cmd.Parameters.AddWithValue("@mvarOpenTime", mvarOpenTime)
        cmd.Parameters.AddWithValue("@mvarCheckCode", mvarCheckCode)

        Try
            cmd.ExecuteNonQuery()
            ' After an insert the output parameter holds the new key. A second Save of the same
            ' object therefore updates that row instead of inserting again.
            If mvarID = 0 Then
                mvarID = cmd.Parameters("@mvarID").Value
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing
    End Function

    ''' <summary>
    ''' Access version of Save with the same encryption. Open time and check code are not sent, and
    ''' the ID parameter, when present, is added first, which the positional OleDb binding depends
    ''' on.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean

        Dim cmd As New OleDb.OleDbCommand
        Dim nSymCrypto As BSSymmCrypto
        Dim sUserName, sDescription, sPassword As String
        '-----------------------------------
        If mvarID = 0 Then
            cmd.CommandText = Me.TableName & "_Insert"
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandText = Me.TableName & "_Update"
        End If

        cmd.Connection = Me.ACCWork
        cmd.CommandType = CommandType.StoredProcedure

        nSymCrypto = New BSSymmCrypto
        nSymCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)

        If mvarIsCrytoUserName Then
            sUserName = nSymCrypto.Encrypting(mvarUserName, KEY_CRYT)
            sDescription = nSymCrypto.Encrypting(mvarDescription, KEY_CRYT)
        Else
            sUserName = mvarUserName
            sDescription = mvarDescription
        End If
        sPassword = nSymCrypto.Encrypting(mvarPassword, KEY_CRYT)

        cmd.Parameters.AddWithValue("@mvarUserName", sUserName)
        cmd.Parameters.AddWithValue("@mvarPassword", sPassword)
        cmd.Parameters.AddWithValue("@mvarDescription", sDescription)
        cmd.Parameters.AddWithValue("@mvarNhom", mvarNhom.ID)
        cmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)

        Try
            cmd.ExecuteNonQuery()
            ' The new key is read with SELECT @@IDENTITY on the same connection right after the
            ' insert. If that read fails, only a message is shown; Save still returns True and ID
            ' stays 0.
            If mvarID = 0 Then
                Dim cmdGetID As New OleDb.OleDbCommand
                cmdGetID.Connection = ACCWork
                cmdGetID.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cmdGetID.ExecuteScalar
                    cmdGetID = Nothing
                Catch ex As Exception
                    cmdGetID = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing
    End Function


#Region "Handle Events of Controls"

    ''' <summary>
    ''' Enables OK as soon as any bound text box holds non-blank text; this handler never disables
    ''' it again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged, _
                                                                                                    txtPassword.TextChanged, _
                                                                                                    txtDescription.TextChanged, _
                                                                                                    txtCapDo.TextChanged
        If sender.text.trim <> "" Then

            cmdOK.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control by sending a Tab key.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUserName.KeyDown, _
                                                                                                        txtPassword.KeyDown, _
                                                                                                        txtDescription.KeyDown, _
                                                                                                        txtCapDo.KeyDown
        If e.KeyCode = Keys.Enter Then

            SendKeys.Send("{TAB}")

        End If
    End Sub

    ''' <summary>
    ''' Editable boxes turn yellow on focus and white again on leaving, while read-only boxes keep
    ''' their colour.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.GotFocus, _
                                                                                            txtPassword.GotFocus, _
                                                                                            txtDescription.GotFocus, _
                                                                                            txtCapDo.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.LostFocus, _
                                                                                            txtPassword.LostFocus, _
                                                                                            txtDescription.LostFocus, _
                                                                                            txtCapDo.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Each new instance takes the next number from the shared counter. The strings start as "" and
    ''' the group as an empty BSNhom, so Load, Save, ShowObject and ToString can use them without
    ''' null checks.
    ''' </summary>
    Sub New()
        MyBase.New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount

        mvarUserName = ""
        mvarPassword = ""
        mvarDescription = ""
        mvarCheckCode = ""
        mvarNhom = New BSNhom
        ' The rights always use the user-rights table, whatever table this user is stored in.
        mvarRights = New BSColPhanQuyenNguoiDung("BS_DMUC_QuyenNguoiDung")
        Me.TableName = "BS_DMUC_NguoiDung"
    End Sub

    Sub New(ByVal Table As String)
        MyBase.New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount
        mvarUserName = ""
        mvarPassword = ""
        mvarDescription = ""
        mvarCheckCode = ""
        mvarNhom = New BSNhom
        mvarRights = New BSColPhanQuyenNguoiDung("BS_DMUC_QuyenNguoiDung")
        Me.TableName = "BS_DMUC_NguoiDung"
        ' The default table set on the line above is replaced, so TableName ends up as the
        ' argument.
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Keys for which IsNumber returns False are marked handled, so the level box never receives
    ''' them.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
                txtCapDo.KeyPress
        If Not IsNumber(e) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Given a ListView, adds a new row; given a ListViewItem, rewrites that item in its own list.
    ''' Tag points back to this user, so a selected row leads back to the object.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean

        Dim oLv As ListView
        Dim Mlvi As ListViewItem
        Dim i As Integer

        Try
            If TypeOf Lv Is ListView Then
                oLv = Lv
                Mlvi = oLv.Items.Add("")
                ' One blank sub-item is added per column, so the indexes 1 and 2 used below exist.
                For i = 1 To oLv.Columns.Count
                    Mlvi.SubItems.Add("")
                Next

            Else
                Mlvi = Lv
                oLv = Mlvi.ListView
            End If

            With Mlvi
                .Tag = Me
                ' Fills as many cells as the list has columns, from one to three. With any other
                ' column count only the Tag is set.
                Select Case oLv.Columns.Count

                    Case 1
                        .Text = Me.mvarUserName

                    Case 2
                        .Text = Me.mvarUserName
                        .SubItems(1).Text = Me.mvarDescription

                    Case 3
                        .Text = Me.mvarUserName
                        .SubItems(1).Text = Me.mvarDescription
                        .SubItems(2).Text = Me.mvarNhom.GroupName

                End Select

            End With

            Mlvi = Nothing
            oLv = Nothing
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the row at nPos in place. That row must already have enough sub-items for the
    ''' column count, as rows added by the other overload do.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean

        Dim oLv As ListView
        Dim Mlvi As ListViewItem

        Try
            If TypeOf Lv Is ListView Then
                oLv = Lv
                Mlvi = oLv.Items(nPos)
            Else
                Mlvi = Lv
                oLv = Mlvi.ListView
            End If

            With Mlvi
                .Tag = Me
                Select Case oLv.Columns.Count

                    Case 1
                        .Text = Me.mvarUserName

                    Case 2
                        .Text = Me.mvarUserName
                        .SubItems(1).Text = Me.mvarDescription

                    Case 3
                        .Text = Me.mvarUserName
                        .SubItems(1).Text = Me.mvarDescription
                        .SubItems(2).Text = Me.mvarNhom.GroupName

                End Select

            End With

            Mlvi = Nothing
            oLv = Nothing
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a shallow copy with ID 0, so saving it inserts a new row. MemberwiseClone copies
    ''' references, so the group and rights objects are shared with the original. IsSave chooses
    ''' whether to save now, and IsAccess picks the database.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSNguoiDung

        Try
            Copy = New BSNguoiDung
            Copy = CType(MemberwiseClone(), BSNguoiDung)
            Copy.mvarCountMe = mintCount

            Copy.ID = 0

            If IsSave Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' A user with ID 0 was never stored, so True is returned at once. Otherwise TableName_Delete
    ''' removes the row with this ID.
    ''' </summary>
    Public Overrides Function Delete() As Boolean

        Dim cmd As New SqlCommand

        If mvarID = 0 Then Return True


        cmd.CommandText = Me.TableName & "_Delete"
        cmd.Connection = Me.DBWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        cmd = Nothing
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean

        Dim cmd As New OleDb.OleDbCommand

        If mvarID = 0 Then Return True


        cmd.CommandText = Me.TableName & "_Delete"
        cmd.Connection = Me.ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing
    End Function

    ''' <summary>
    ''' Runs TableName_Delete_ByParent keyed by user name rather than by ID. An ID of 0 still skips
    ''' the call and returns True.
    ''' </summary>
    Public Function DeleteByParent() As Boolean

        Dim cmd As New SqlCommand

        If mvarID = 0 Then Return True


        cmd.CommandText = Me.TableName & "_Delete_ByParent"
        cmd.Connection = Me.DBWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarUserName", mvarUserName)
        Try
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        cmd = Nothing
    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean

        Dim cmd As New OleDb.OleDbCommand

        If mvarID = 0 Then Return True


        cmd.CommandText = Me.TableName & "_Delete_ByParent"
        cmd.Connection = Me.ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarUserName", mvarUserName)
        Try
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing
    End Function

    ''' <summary>
    ''' Creates a SQL Server login with this user's name and password, plus a database user for it.
    ''' The application's current database becomes the login's default.
    ''' </summary>
    Public Function AddUserTOSQLServer() As Boolean
        Dim cmd As New SqlCommand
        Dim strDbName As String
        Try
            strDbName = Me.DBWork.Database
            cmd.Connection = Me.DBWork
            ' sp_addlogin runs in master, so the connection switches there first and back to the
            ' remembered database afterwards.
            cmd.CommandText = "USE Master"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "EXEC sp_addlogin @loginame, @passwd, @defdb"
            cmd.Parameters.AddWithValue("@loginame", mvarUserName.Trim)
            cmd.Parameters.AddWithValue("@passwd", mvarPassword.Trim)
            cmd.Parameters.AddWithValue("@defdb", strDbName)
            cmd.ExecuteNonQuery()
            ' The parameters are cleared before switching back, because the USE statement takes
            ' none and sp_adduser needs only the login name.
            cmd.Parameters.Clear()
            ' Closing brackets in the database name are doubled inside the brackets, so a name a]b
            ' becomes [a]]b].
            cmd.CommandText = "USE [" & strDbName.Replace("]", "]]") & "]"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "EXEC sp_adduser @loginame"
            cmd.Parameters.AddWithValue("@loginame", mvarUserName.Trim)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' If a step failed while the connection was still in master, it is moved back to the
            ' original database before the error is reported.
            If Me.DBWork.Database <> strDbName Then Me.DBWork.ChangeDatabase(strDbName)
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' Replaces the caller's reference with a new user on the same connection and runs the log-in
    ''' dialog on it. The replacement happens before LogIn, so after a cancel the caller holds the
    ''' new, not-logged-in object and gets False.
    ''' </summary>
    Public Function ChangeUser(ByRef mObj As BSNguoiDung) As Boolean
        Try
            mObj = New BSNguoiDung
            mObj.DBWork = Me.DBWork
            mObj.DataIOMethod = Me.DataIOMethod

            If mObj.LogIn() Then
                Return True
            Else
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check UserName", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Shows frmChangePass with the current password, which Load left decrypted, and saves the new
    ''' password on OK. If Save fails, the old password is put back so the object matches the stored
    ''' row.
    ''' </summary>
    Public Function ChangePassword() As Boolean

        Dim f As frmChangePass
        Dim cmd As SqlClient.SqlCommand
        Dim sOldPassword, sNewPassword As String

        Try
            f = New frmChangePass

            f.OLD_PASSWORD = mvarPassword

            f.Text = "Thay đổi mật khẩu cho: " & mvarUserName.ToUpper
            f.ShowDialog()

            If f.DialogResult = DialogResult.OK Then
                sOldPassword = f.txtOldPassWord.Text.Trim
                sNewPassword = f.txtNewPassword.Text.Trim
                mvarPassword = sNewPassword
                ' Save writes the whole row, with the new password encrypted the same way as on
                ' any other save.
                If Me.Save() Then
                    MessageBox.Show("Change password successfuly!", "Contoso Guard", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ChangePassword = True
                Else
                    mvarPassword = f.OLD_PASSWORD
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Change Password Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing
        ' The form is closed and disposed after the Try, whatever the dialog result.
        f.Close()
        f.Dispose()
        f = Nothing
    End Function


    ''' <summary>
    ''' Works like ChangePassword, except that the form is told not to check the old password.
    ''' </summary>
    Public Function ChangePasswordWithoutOldPassword() As Boolean

        Dim f As frmChangePass
        Dim cmd As SqlClient.SqlCommand
        Dim sOldPassword, sNewPassword As String

        Try
            f = New frmChangePass

            f.OLD_PASSWORD = mvarPassword
            f.IsNotCheckOldPassword = True
            f.Text = "Thay đổi mật khẩu cho: " & mvarUserName.ToUpper
            f.ShowDialog()

            If f.DialogResult = DialogResult.OK Then
                sOldPassword = f.txtOldPassWord.Text.Trim
                sNewPassword = f.txtNewPassword.Text.Trim
                mvarPassword = sNewPassword
                If Me.Save() Then
                    MessageBox.Show("Change password successfuly!", "Contoso Guard", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ChangePasswordWithoutOldPassword = True
                Else
                    mvarPassword = f.OLD_PASSWORD
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Change Password Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing
        f.Close()
        f.Dispose()
        f = Nothing
    End Function

    ''' <summary>
    ''' Returns True when a row with exactly this user name exists, and False when none matches or
    ''' on error. Under IsCrytoUserName the name is encrypted first, since stored names are
    ''' encrypted then.
    ''' </summary>
    Public Function CheckUserName(ByVal UserName As String) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim sSql As String

        Try
            Dim nSymCrypto As BSSymmCrypto

            nSymCrypto = New BSSymmCrypto
            nSymCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)

            Dim sUserName As String = UserName
            If mvarIsCrytoUserName Then sUserName = nSymCrypto.Encrypting(UserName, KEY_CRYT)

            sSql = "SELECT UserName FROM " & TableName & " WHERE UserName=@UserName"
            cmd.CommandText = sSql
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@UserName", sUserName)
            reader = cmd.ExecuteReader()


            If (reader.Read()) Then
                CheckUserName = True

            End If
            reader.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check UserName", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Shows frmLog_In pre-filled with the current name and password. On OK it looks the user up by
    ''' name and compares the typed password with the decrypted stored one. A wrong password or
    ''' unknown name shows a message and reopens the dialog through a recursive call, until a match
    ''' or a Cancel.
    ''' </summary>
    Public Function LogIn() As Boolean
        Dim f As frmLog_In
        Dim nSymCrypto As BSSymmCrypto

        Try
            f = New frmLog_In
            With f
                .txtUserName.Text = mvarUserName
                .txtPassword.Text = mvarPassword
                .txtUserName.Select()
                .ShowDialog()

                If .DialogResult = DialogResult.OK Then
                    ' The typed name is encrypted under IsCrytoUserName because LoadByUserName
                    ' sends mvarUserName unchanged, and stored names are encrypted in that case.
                    If mvarIsCrytoUserName Then
                        nSymCrypto = New BSSymmCrypto
                        nSymCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
                        mvarUserName = nSymCrypto.Encrypting(.txtUserName.Text.Trim, KEY_CRYT)
                    Else
                        mvarUserName = .txtUserName.Text.Trim
                    End If
                    ' ID is reset first because LoadByUserName leaves it untouched when no row
                    ' matches, so an ID of 0 afterwards means the user was not found.
                    mvarID = 0
                    Me.LoadByUserName()

                    If mvarID <> 0 Then
                        ' Both sides are trimmed before the compare, so leading or trailing spaces
                        ' in the typed password are ignored.
                        If mvarPassword.Trim = f.txtPassword.Text.Trim Then
                            LogIn = True
                        Else
                            MessageBox.Show("Mật khẩu không hợp lệ!", "LogIn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Clearing the password makes the retried dialog open with an empty
                            ' password box.
                            mvarPassword = ""
                            LogIn = Me.LogIn()
                        End If
                    Else
                        MessageBox.Show("Không tìm thấy người dùng này!", "LogIn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LogIn = Me.LogIn()
                    End If
                Else
                    LogIn = False
                End If
                .Close()
            End With
            f = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check User Name", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Runs the same flow as LogIn, but with a form supplied by the caller, reached late-bound,
    ''' which must expose txtUserName and txtPassword. If frmRef is not a Form, nothing is shown and
    ''' False is returned; retries reuse the same form.
    ''' </summary>
    Public Function LogIn(ByRef frmRef As Object) As Boolean
        Dim nSymCrypto As BSSymmCrypto

        If TypeOf frmRef Is Form Then
            Dim f As Object = frmRef

            Try
                With f
                    .txtUserName.Text = mvarUserName
                    .txtPassword.Text = mvarPassword
                    .txtUserName.Select()
                    .ShowDialog()

                    If .DialogResult = DialogResult.OK Then
                        If mvarIsCrytoUserName Then
                            nSymCrypto = New BSSymmCrypto
                            nSymCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
                            mvarUserName = nSymCrypto.Encrypting(.txtUserName.Text.Trim, KEY_CRYT)
                        Else
                            mvarUserName = .txtUserName.Text.Trim
                        End If

                        mvarID = 0
                        Me.LoadByUserName()
                        If mvarID <> 0 Then
                            If mvarPassword.Trim = .txtPassword.Text.Trim Then
                                LogIn = True
                            Else
                                MessageBox.Show("Mật khẩu không hợp lệ!", "LogIn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                mvarPassword = ""
                                LogIn = Me.LogIn(frmRef)
                            End If
                        Else
                            MessageBox.Show("Không tìm thấy người dùng này!", "LogIn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            LogIn = Me.LogIn(frmRef)

                        End If
                    Else
                        LogIn = False
                    End If
                    .Close()
                End With

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Check User Name", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Function


    ''' <summary>
    ''' Loads the row whose user name equals mvarUserName through TableName_Load_ByUserName. It
    ''' returns True whether or not a row was found, so callers judge the result by ID.
    ''' </summary>
    Overridable Function LoadByUserName() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim sSql As String
        Dim nSymCrypto As BSSymmCrypto

        Try

            sSql = Me.TableName & "_Load_ByUserName"
            cmd.CommandText = sSql
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarUserName", mvarUserName)
            cmd.CommandType = CommandType.StoredProcedure

            reader = cmd.ExecuteReader()

            ' Uses the same column order and decryption as Load. The group ID is set here, but the
            ' group itself is not loaded.
            If reader.Read() Then
                mvarID = IIf(reader.IsDBNull(0), 0, reader.GetValue(0))
                mvarUserName = IIf(reader.IsDBNull(1), "", reader.GetValue(1))
                mvarPassword = IIf(reader.IsDBNull(2), "", reader.GetValue(2))
                mvarDescription = IIf(reader.IsDBNull(3), "", reader.GetValue(3))
                mvarNhom.ID = IIf(reader.IsDBNull(4), 0, reader.GetValue(4))
                mvarCapDo = IIf(reader.IsDBNull(5), 0, reader.GetValue(5))
                mvarOpenTime = IIf(reader.IsDBNull(6), 0, reader.GetValue(6))
                mvarCheckCode = IIf(reader.IsDBNull(7), "", reader.GetValue(7))
                nSymCrypto = New BSSymmCrypto
                nSymCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
                If mvarIsCrytoUserName Then
                    mvarUserName = nSymCrypto.Decrypting(mvarUserName, KEY_CRYT)
                    mvarDescription = nSymCrypto.Decrypting(mvarDescription, KEY_CRYT)
                End If
                mvarPassword = nSymCrypto.Decrypting(mvarPassword, KEY_CRYT)

            End If
            reader.Close()

            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Access version of LoadByUserName, running over ACCWork with the same columns and decryption.
    ''' </summary>
    Overridable Function LoadByUserName(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim sSql As String
        Dim nSymCrypto As BSSymmCrypto

        Try

            sSql = Me.TableName & "_Load_ByUserName"
            cmd.CommandText = sSql
            cmd.Connection = Me.ACCWork

            cmd.Parameters.AddWithValue("@mvarUserName", mvarUserName)

            cmd.CommandType = CommandType.StoredProcedure

            reader = cmd.ExecuteReader()

            If reader.Read() Then
                mvarID = IIf(reader.IsDBNull(0), 0, reader.GetValue(0))
                mvarUserName = IIf(reader.IsDBNull(1), "", reader.GetValue(1))
                mvarPassword = IIf(reader.IsDBNull(2), "", reader.GetValue(2))
                mvarDescription = IIf(reader.IsDBNull(3), "", reader.GetValue(3))
                mvarNhom.ID = IIf(reader.IsDBNull(4), 0, reader.GetValue(4))
                mvarCapDo = IIf(reader.IsDBNull(5), 0, reader.GetValue(5))
                mvarOpenTime = IIf(reader.IsDBNull(6), 0, reader.GetValue(6))
                mvarCheckCode = IIf(reader.IsDBNull(7), "", reader.GetValue(7))
                nSymCrypto = New BSSymmCrypto
                nSymCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
                If mvarIsCrytoUserName Then
                    mvarUserName = nSymCrypto.Decrypting(mvarUserName, KEY_CRYT)
                    mvarDescription = nSymCrypto.Decrypting(mvarDescription, KEY_CRYT)
                End If
                mvarPassword = nSymCrypto.Decrypting(mvarPassword, KEY_CRYT)

            End If
            reader.Close()

            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Lists and combo boxes that hold user objects display this trimmed name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarUserName.Trim
    End Function


    ''' <summary>
    ''' Searches Rights in order for a right whose ID equals mRightID and returns True on the first
    ''' match. Rights stay empty until LoadRight runs, so every check before that fails. With no
    ''' match, bShowMsg decides whether a denial message appears, and the result is False.
    ''' </summary>
    Public Function CheckRight(ByRef mRightID As Integer, Optional ByVal bShowMsg As Boolean = True) As Boolean
        Try
            For Each cls As BSPhanQuyenNguoiDung In Me.Rights
                If cls.Quyen.ID = mRightID Then
                    Return True
                End If
            Next
            If bShowMsg Then
                MessageBox.Show("Actions is not Allowed!" & Chr(13) & "Please contact to Administrator for details information!", _
                 "Contoso Guard", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Performs the same search, with the same message and result, as CheckRight.
    ''' </summary>
    Public Function GetRight(ByRef mRightID As Integer, Optional ByVal bShowMsg As Boolean = True) As Boolean
        Try
            For Each cls As BSPhanQuyenNguoiDung In Me.Rights
                If cls.Quyen.ID = mRightID Then
                    Return True
                End If
            Next
            If bShowMsg Then
                MessageBox.Show("Actions is not Allowed!" & Chr(13) & "Please contact to Administrator for details information!", _
                 "Contoso Guard", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
