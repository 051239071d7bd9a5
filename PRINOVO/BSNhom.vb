' Holds one group record (ID, code, name, description and CapDo) and moves it between a dialog
' form, a list view and a database reached through either SQL Server or OLE DB stored procedures.
' Show binds the form's controls to the WithEvents fields, fills them with ShowObject, and on OK
' copies the edited text back with TakeObject. The Load, Save and Delete overloads build procedure
' names by appending a suffix to TableName, and the ID field decides between insert and update.
' Each failure is reported in a message box rather than thrown, so callers learn of it only
' through the Boolean result.
Imports BLData60.BNHDataLibrary
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class BSNhom
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared across every instance and raised once per constructor call, so mvarCountMe gives each
    ''' object a running sequence number that Count exposes.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' The WithEvents fields below start as Nothing and only point at real controls after
    ''' SetControlToObject runs; the event handlers further down are attached through them.
    ''' </summary>
    Private WithEvents cmdOK As Button
    Private WithEvents cmdCancel As Button
    Private WithEvents cmdNone As Button
    Private WithEvents cmdPrint As Button
    Private WithEvents txtGroupCode As TextBox
    Private WithEvents txtGroupName As TextBox
    Private WithEvents txtDescription As TextBox
    Private WithEvents txtCapDo As TextBox
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    Public Property GroupCode() As String
        Get
            GroupCode = mvarGroupCode
        End Get
        Set(ByVal Value As String)
            mvarGroupCode = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Public Property AddToSQLServer() As Boolean
        Get
            AddToSQLServer = mvarAddToSQLServer
        End Get
        Set(ByVal Value As Boolean)
            mvarAddToSQLServer = Value
        End Set
    End Property
    Public Property Rights() As BSColPhanQuyenNguoiDung
        Get
            Rights = mvarRights
        End Get
        Set(ByVal Value As BSColPhanQuyenNguoiDung)
            mvarRights = Value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property GroupName() As String
        Get
            GroupName = mvarGroupName
        End Get
        Set(ByVal Value As String)
            mvarGroupName = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Description = mvarDescription
        End Get
        Set(ByVal Value As String)
            mvarDescription = Value
        End Set
    End Property
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    Private mvarID As Integer
    Private mvarGroupName As String
    Private mvarDescription As String
    Private mvarCapDo As Integer
    Private mvarRights As BSColPhanQuyenNguoiDung

    ''' <summary>
    ''' ReportFileName and AddToSQLServer are only stored and returned here; no shown method reads
    ''' them.
    ''' </summary>
    Private mvarReportFileName As String
    Private mvarGroupCode As String
    ''' <summary>
    ''' Set once LoadRight succeeds, so later LoadRight calls return at once without querying again.
    ''' </summary>
    Private mvarIsLoadedRights As Boolean
    Private mvarCountMe As Integer
    Private mvarAddToSQLServer As Boolean
#Region " Private and Friend Methods     "
    ''' <summary>
    ''' Returns True only when the user confirms with OK and TakeObject succeeds; it edits the
    ''' in-memory fields and does not save to the database.
    ''' </summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim mForm As New frmNhom
        Try
            With mForm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                ' Must run before ShowObject, because ShowObject writes to the text box fields
                ' that this call assigns; in the wrong order they are Nothing, and the exception
                ' ends in the catch block with False.
                SetControlToObject(mForm)
                .PrepareControls()
                ShowObject()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    ' Only an OK result copies the control text back, so Cancel leaves the
                    ' object's fields exactly as they were before the dialog opened.
                    Show = TakeObject()
                Else
                    Show = False
                End If
            End With
            mForm.Dispose()
            mForm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function
    ''' <summary>
    ''' Late-bound on Object, so the form must expose controls with these exact names; a missing
    ''' member raises an exception that is shown and turned into False.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtGroupCode = mForm.txtGroupCode
            txtGroupName = mForm.txtGroupName
            txtDescription = mForm.txtDescription
            txtCapDo = mForm.txtCapDo

            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clears the bound controls to a blank record, with CapDo shown as "0" rather than empty so
    ''' TakeObject reads it back as zero.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtGroupCode.Text = ""
            txtGroupName.Text = ""
            txtDescription.Text = ""
            txtCapDo.Text = "0"
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A zero ID marks a record that has not been stored yet, so printing is disabled for it.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            txtGroupCode.Text = mvarGroupCode
            txtGroupName.Text = mvarGroupName
            txtDescription.Text = mvarDescription
            ' A nonzero CapDo is shown with group separators, e.g. 1500 becomes "1,500" under a
            ' culture that uses commas; zero is shown as 0 because the "###,###" pattern would
            ' turn it into an empty string.
            txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString("###,###"), 0)
            If ID = 0 Then
                cmdPrint.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Text is trimmed before storing, so surrounding blanks typed in the form never reach the
    ''' fields or the database.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            mvarGroupCode = txtGroupCode.Text.Trim
            mvarGroupName = txtGroupName.Text.Trim
            mvarDescription = txtDescription.Text.Trim
            ' An empty CapDo box becomes 0; text that CInt cannot convert raises an exception, and
            ' the method returns False with the other fields already updated.
            mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
#End Region
#Region " Public Methods     "
    ''' <summary>
    ''' Reads only the first row returned for mvarID and maps columns by position: 0 ID, 1 name, 2
    ''' description, 3 CapDo, 4 group code. If no row comes back, every field keeps its old value
    ''' and the result is still True.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim cmd As New SqlCommand
        Dim StrSQL As String
        Dim myReader As SqlDataReader
        Try
            ' With the default table name this calls the procedure BS_DMUC_Nhom_Load.
            StrSQL = TableName & "_Load"
            cmd.CommandText = StrSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            If myReader.Read Then
                ' IIf evaluates both branches, so GetValue is still called on a null column; it
                ' yields DBNull, which is discarded in favour of the default.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGroupName = IIf(myReader.IsDBNull(1), "", myReader.GetValue(1))
                mvarDescription = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarCapDo = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarGroupCode = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
            End If
            myReader.Close()
            cmd = Nothing
            Return True
        Catch ex As Exception
            ' The reader is not closed on this path, so an open reader can stay on the connection
            ' after a failure.
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same column mapping as the SQL Server Load, but run through ACCWork with OLE DB; the
    ''' IsAccess argument only selects this overload and is not read.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        Dim StrSQL As String
        Dim myReader As OleDbDataReader
        Try
            StrSQL = TableName & "_Load"
            cmd.CommandText = StrSQL
            cmd.Connection = ACCWork
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGroupName = IIf(myReader.IsDBNull(1), "", myReader.GetValue(1))
                mvarDescription = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarCapDo = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarGroupCode = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
            End If
            myReader.Close()
            cmd = Nothing
            Return True
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Finds the record by group code instead of by ID; on an exception no return value is
    ''' assigned, so the function yields False by default.
    ''' </summary>
    Public Overridable Function LoadByGroupCode(ByRef Code As String) As Boolean
        Dim cmd As New SqlCommand
        Dim StrSQL As String
        Dim myReader As SqlDataReader
        Try
            StrSQL = TableName & "_Load_ByGroupCode"
            cmd.CommandText = StrSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarGroupCode", Code)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            ' The ID column overwrites mvarID, so a later Save updates the found record instead of
            ' inserting a new one.
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGroupName = IIf(myReader.IsDBNull(1), "", myReader.GetValue(1))
                mvarDescription = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarCapDo = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarGroupCode = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
            End If
            myReader.Close()
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OLE DB twin of LoadByGroupCode, using ACCWork; IsAccess only picks the overload.
    ''' </summary>
    Public Overridable Function LoadByGroupCode(ByRef Code As String, ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        Dim StrSQL As String
        Dim myReader As OleDbDataReader
        Try
            StrSQL = TableName & "_Load_ByGroupCode"
            cmd.CommandText = StrSQL
            cmd.Connection = ACCWork
            cmd.Parameters.AddWithValue("@mvarGroupCode", Code)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGroupName = IIf(myReader.IsDBNull(1), "", myReader.GetValue(1))
                mvarDescription = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarCapDo = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarGroupCode = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
            End If
            myReader.Close()
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' A zero mvarID means the record has never been stored, so it is inserted; any other value
    ''' updates the row with that ID.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim cmd As New SqlCommand

        If mvarID = 0 Then
            cmd.CommandText = TableName & "_Insert"
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            ' The insert procedure is expected to fill this output parameter with the new key,
            ' which is read back after execution.
            cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandText = TableName & "_Update"
        End If

        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        ' These parameters are added after the ID, so on both paths @mvarID comes first in the
        ' parameter list.
        cmd.Parameters.AddWithValue("@mvarGroupName", mvarGroupName)
        cmd.Parameters.AddWithValue("@mvarDescription", mvarDescription)
        cmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        cmd.Parameters.AddWithValue("@mvarGroupCode", mvarGroupCode)

        Try
            cmd.ExecuteNonQuery()
            ' After a successful insert the returned key replaces the zero, so calling Save again
            ' on the same object performs an update. Example: new object ID 0, procedure returns
            ' 17, the next Save runs _Update with 17.
            If mvarID = 0 Then
                mvarID = cmd.Parameters("@mvarID").Value
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        If mvarID = 0 Then
            cmd.CommandText = TableName & "_Insert"
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandText = TableName & "_Update"
        End If

        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarGroupName", mvarGroupName)
        cmd.Parameters.AddWithValue("@mvarDescription", mvarDescription)
        cmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        cmd.Parameters.AddWithValue("@mvarGroupCode", mvarGroupCode)

        Try
            cmd.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim cmdID As New OleDbCommand
                cmdID.Connection = ACCWork
                cmdID.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cmdID.ExecuteScalar
                    cmdID = Nothing
                Catch ex As Exception
                    cmdID = Nothing
                    ' A failure here only shows a message: the insert already succeeded, Save
                    ' still returns True and mvarID stays 0, so a later Save inserts again.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' Any field that gains non-blank text enables OK; nothing here disables it again when the text
    ''' is cleared.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As EventArgs) Handles txtGroupCode.TextChanged, txtCapDo.TextChanged, txtDescription.TextChanged, txtGroupName.TextChanged
        If sender.text.trim <> "" Then cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter acts like Tab and moves focus to the next control, so the user can walk through the
    ''' fields from the keyboard.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGroupCode.KeyDown, txtGroupName.KeyDown, txtCapDo.KeyDown, txtDescription.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Members are late-bound on sender, so these handlers work for any of the four text boxes;
    ''' read-only boxes keep their colour.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As EventArgs) Handles txtGroupCode.GotFocus, txtCapDo.GotFocus, txtDescription.GotFocus, txtGroupName.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Restores the white background set aside by txt_Hilight when focus leaves an editable box.
    ''' </summary>
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As EventArgs) Handles txtGroupCode.Leave, txtCapDo.Leave, txtDescription.Leave, txtGroupName.Leave
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Strings start empty rather than Nothing, so ToString, ShowObject and the Save parameters can
    ''' use them before any Load.
    ''' </summary>
    Public Sub New()
        mintCount += 1
        mvarCountMe = mintCount
        mvarGroupName = ""
        mvarDescription = ""
        mvarGroupCode = ""
        mvarRights = New BSColPhanQuyenNguoiDung("BS_DMUC_QuyenNhom")
        ' The default table name; every stored procedure name is this prefix plus a suffix such as
        ' _Insert or _Delete.
        TableName = "BS_DMUC_Nhom"
    End Sub
    ''' <summary>
    ''' Same setup as the default constructor, but the caller chooses the table prefix that the
    ''' procedure names are built from.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mintCount += 1
        mvarCountMe = mintCount
        mvarGroupName = ""
        mvarDescription = ""
        mvarGroupCode = ""
        mvarRights = New BSColPhanQuyenNguoiDung("BS_DMUC_QuyenNhom")
        TableName = Table
    End Sub
    ''' <summary>
    ''' Key presses that IsNumber rejects are marked handled, so the character never reaches the
    ''' CapDo box.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCapDo.KeyPress
        If Not IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts either a ListView, to which a new row is appended, or an existing ListViewItem,
    ''' whose owning list supplies the column count. On an exception no value is assigned, so the
    ''' function yields False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim mLV As System.Windows.Forms.ListView, _
            mItem As System.Windows.Forms.ListViewItem
        Try
            If TypeOf Lv Is ListView Then
                mLV = Lv
                mItem = mLV.Items.Add("")
                ' Adds one empty subitem per column on top of the item's own text subitem, so a
                ' 4-column list gives a row with 5 subitems, enough for indexes 1 to 3 below.
                For i As Integer = 1 To mLV.Columns.Count
                    mItem.SubItems.Add("")
                Next
            Else
                mItem = Lv
                mLV = mItem.ListView
            End If
            With mItem
                ' The object itself is stored in Tag so the row can later be mapped back to its
                ' record.
                .Tag = Me
                ' The fields fill columns left to right in the order code, name, description,
                ' CapDo; a list with no columns or with more than four gets only the Tag.
                Select Case mLV.Columns.Count
                    Case 1
                        .Text = Me.GroupCode
                    Case 2
                        .Text = Me.GroupCode
                        .SubItems(1).Text = Me.GroupName
                    Case 3
                        .Text = Me.GroupCode
                        .SubItems(1).Text = Me.GroupName
                        .SubItems(2).Text = Me.Description
                    Case 4
                        .Text = Me.GroupCode
                        .SubItems(1).Text = Me.GroupName
                        .SubItems(2).Text = Me.Description
                        .SubItems(3).Text = Me.CapDo
                End Select
            End With
            mItem = Nothing
            mLV = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the existing row at index nPos instead of adding one; that row must already have as
    ''' many subitems as the columns require, or indexing fails and the error is shown.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim mLV As System.Windows.Forms.ListView, _
            mItem As System.Windows.Forms.ListViewItem
        Try
            If TypeOf Lv Is ListView Then
                mLV = Lv
                mItem = mLV.Items(nPos)
            Else
                mItem = Lv
                mLV = mItem.ListView
            End If
            With mItem
                .Tag = Me
                Select Case mLV.Columns.Count
                    Case 1
                        .Text = Me.GroupCode
                    Case 2
                        .Text = Me.GroupCode
                        .SubItems(1).Text = Me.GroupName
                    Case 3
                        .Text = Me.GroupCode
                        .SubItems(1).Text = Me.GroupName
                        .SubItems(2).Text = Me.Description
                    Case 4
                        .Text = Me.GroupCode
                        .SubItems(1).Text = Me.GroupName
                        .SubItems(2).Text = Me.Description
                        .SubItems(3).Text = Me.CapDo
                End Select
            End With
            mItem = Nothing
            mLV = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a shallow clone whose ID is reset to 0, so saving it inserts a new row instead of
    ''' overwriting the source.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSNhom
        Try
            ' The constructor call raises mintCount, and that value then becomes the copy's
            ' sequence number, because MemberwiseClone does not run a constructor. Example: with
            ' mintCount at 5, New raises it to 6 and the clone gets 6.
            Copy = New BSNhom
            ' A shallow clone shares reference fields with the source, including mvarRights and
            ' the bound controls, and also copies mvarIsLoadedRights.
            Copy = CType(MemberwiseClone(), BSNhom)
            Copy.mvarCountMe = mintCount
            Copy.ID = 0
            ' Saving is optional, and IsAccess picks between the SQL Server and OLE DB Save
            ' overloads.
            If IsSave Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' A zero ID means the record was never stored, so there is nothing to delete and the call
    ''' succeeds without touching the database.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlCommand
        If mvarID = 0 Then Return True
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)
        ' If the procedure fails, the message is shown and the function falls through with its
        ' default False.
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' OLE DB version of Delete, using ACCWork; IsAccess only selects the overload.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        If mvarID = 0 Then Return True
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' Loads the rights collection once per object, using the same connection and DataIOMethod as
    ''' this record and mvarID as the parent key. Because of the flag, a later change of ID does not
    ''' reload it.
    ''' </summary>
    Public Function LoadRight() As Boolean
        Try
            If mvarIsLoadedRights Then Return True
            mvarRights.DBWork = DBWork
            mvarRights.DataIOMethod = DataIOMethod
            mvarRights.LoadByParent(mvarID)
            mvarIsLoadedRights = True
            LoadRight = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the trimmed group name, so the object shows by its name wherever it is converted to
    ''' text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarGroupName.Trim
    End Function
#End Region

End Class
