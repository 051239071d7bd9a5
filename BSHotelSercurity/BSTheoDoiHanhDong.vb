' Models one entry of a user-activity log: which user (a BSNguoiDung parent) performed which
' action code on which table code and object ID, and when. Load and Save move the entry between a
' stored row and the fields. Each has a SQL Server form over DBWork and an OleDb form over
' ACCWork, and both call stored procedures named TableName plus a suffix. Show opens
' frmTheoDoiHoatDong, binds its controls to this object's WithEvents fields and writes the fields
' into them, and TakeObject reads them back. TableShow and ActionShow turn the numeric codes into
' display text, which ShowToListView puts into ListView rows next to the parent user's name.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BLData60
Imports BLData60.BNHDataLibrary
Imports PRINOVO
''' <summary>
''' Every instance gets a sequence number and a new BSNguoiDung parent when it is built. DBWork or
''' ACCWork must be set before any Load, Save or Delete call, because each command is attached to
''' that connection directly.
''' </summary>
Public Class BSTheoDoiHanhDong
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' Shared by all instances and counts constructor calls, including the one Copy makes; nothing
    ''' in this class decrements it.
    ''' </summary>
    Private Shared mintCount As Integer

    ''' <summary>
    ''' Sequence number of this instance, taken from mintCount at construction; e.g. the third
    ''' object built gets 3, and Count exposes it.
    ''' </summary>
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    '////////// Begin - Khai bao cac nut//////////
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    '////////// End - Khai bao cac nut//////////
    Private WithEvents txtTableID As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The three text boxes are declared WithEvents, so assigning the form's controls in
    ''' SetControlToObject attaches the Handles methods below (highlighting, Enter-to-Tab, digit
    ''' filtering, enabling OK) to them.
    ''' </summary>
    Private WithEvents txtActionID As System.Windows.Forms.TextBox
    Private WithEvents txtObjectID As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The order of calls matters: SetControlToObject must bind the controls before ShowObject
    ''' writes to them, and mObject lets the form reach back to this object. Returns True only when
    ''' the dialog closes with OK; any other close leaves the function's default False. The caption
    ''' replaces the form's text only when it is not blank.
    ''' </summary>
    Public Overridable Overloads Function Show(Optional ByRef frmCaption As String = "") As Boolean
        '   Kiem tra lai xem co can ghi log khong
        Dim frm As New frmTheoDoiHoatDong
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                SetControlToObject(frm)
                .PrepareControls()
                ShowObject()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    Show = True
                End If
            End With
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function
    '
    '
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        ' Uses late binding on mForm, so the form passed in must expose controls named txtTableID,
        ' txtActionID, txtObjectID, cmdOK, cmdCancel, cmdNone and cmdPrint. A missing one raises
        ' at run time, and the function shows the message and returns False.
        Try
            '////////Begin - Khao bao Dieu khien /////////
            txtTableID = mForm.txtTableID
            txtActionID = mForm.txtActionID
            txtObjectID = mForm.txtObjectID
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint
            '////////End - Khao bao Dieu khien /////////
            SetControlToObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SetControlToObject = False
        End Try
    End Function
    '
    '
    '
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        ' Puts each ID box back to "0", the same text ShowObject shows for a zero field. It needs
        ' SetControlToObject to have run first, because it writes through the bound fields.
        Try
            txtTableID.Text = "0"
            txtActionID.Text = "0"
            txtObjectID.Text = "0"
            ResetControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function
    '
    '
    '
    Friend Function ShowObject() As Boolean
        ' Nonzero IDs are formatted with the current culture's group separator, e.g. 12345 becomes
        ' "12,345" where the comma is the separator, and zero shows as "0". IIf evaluates both
        ' branches each time and then hands the chosen one to the box's text.
        Try
            txtTableID.Text = IIf(mvarTableID <> 0, mvarTableID.ToString("###,###"), 0)
            txtActionID.Text = IIf(mvarActionID <> 0, mvarActionID.ToString("###,###"), 0)
            txtObjectID.Text = IIf(mvarObjectID <> 0, mvarObjectID.ToString("###,###"), 0)
            ' An entry with ID 0 has not been stored yet, so printing is switched off; a nonzero
            ' ID leaves the button as the form set it.
            If ID = 0 Then
                cmdPrint.Enabled = False
            End If
            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowObject = False
        End Try
    End Function
    '
    '
    '
    Friend Function TakeObject() As Boolean
        ' Reverse of ShowObject: a blank box becomes 0, otherwise CInt converts the trimmed text.
        ' Fields are set one by one, so if a later box fails to convert, the earlier fields
        ' already hold their new values. In that case the message is shown and the function
        ' returns its default False.
        Try
            mvarTableID = If(txtTableID.Text.Trim() <> "", CInt(txtTableID.Text.Trim()), 0)
            mvarActionID = If(txtActionID.Text.Trim() <> "", CInt(txtActionID.Text.Trim()), 0)
            mvarObjectID = If(txtObjectID.Text.Trim() <> "", CInt(txtObjectID.Text.Trim()), 0)
            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '
    '
    Public Overrides Function Load() As Boolean
        ' Runs the stored procedure TableName & "_Load" on DBWork with the current ID as @mvarID,
        ' so ID must be set before calling.
        Dim sqlCmd As New SqlCommand()
        Dim nRecord As SqlDataReader
        Try
            Dim RecordProc As String
            RecordProc = TableName & "_Load"
            sqlCmd.CommandText = RecordProc
            sqlCmd.Connection = DBWork
            sqlCmd.Parameters.Add("@mvarID", mvarID)
            sqlCmd.CommandType = System.Data.CommandType.StoredProcedure
            nRecord = sqlCmd.ExecuteReader
            If nRecord.Read() Then
                ' The "_Load" procedure must return its columns in this order: 0 entry ID, 1 user
                ' ID, 2 table code, 3 action code, 4 object ID, 5 date. A NULL in columns 0 to 4
                ' becomes 0, in column 5 the empty date. When no row matches, the fields keep their values, the parent is
                ' still loaded and Load returns True.
                mvarID = IIf(nRecord.IsDBNull(0), 0, nRecord.GetValue(0))
                mvarParent.ID = IIf(nRecord.IsDBNull(1), 0, nRecord.GetValue(1))
                mvarTableID = IIf(nRecord.IsDBNull(2), 0, nRecord.GetValue(2))
                mvarActionID = IIf(nRecord.IsDBNull(3), 0, nRecord.GetValue(3))
                mvarObjectID = IIf(nRecord.IsDBNull(4), 0, nRecord.GetValue(4))
                mvarNgayThang = IIf(nRecord.IsDBNull(5), Nothing, nRecord.GetValue(5))
            End If
            ' The reader is closed before the parent loads because the parent issues its own
            ' command on the same DBWork connection. A SqlConnection allows only one open reader
            ' at a time unless multiple active result sets are enabled.
            nRecord.Close()
            ' The parent user gets this entry's connection and I/O method, and its ID was just set
            ' from column 1, so its Load fetches the user who made the entry; e.g. a column 1
            ' value of 7 loads user 7.
            mvarParent.DBWork = DBWork
            mvarParent.DataIOMethod = DataIOMethod
            mvarParent.Load()
            sqlCmd = Nothing
            Load = True
        Catch ex As Exception
            If nRecord IsNot Nothing Then nRecord.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb twin of Load on ACCWork. The IsAccess value is never read and only selects this
    ''' overload. Columns are read in the same order as the SQL Server version, and the parent is
    ''' loaded through its own Load(True).
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim sqlCmd As New OleDbCommand()
        Try
            Dim RecordProc As String
            RecordProc = TableName & "_Load"
            Dim nRecord As OleDbDataReader
            sqlCmd.CommandText = RecordProc
            sqlCmd.Connection = ACCWork
            sqlCmd.Parameters.Add("@mvarID", mvarID)
            sqlCmd.CommandType = System.Data.CommandType.StoredProcedure
            nRecord = sqlCmd.ExecuteReader
            If nRecord.Read() Then
                mvarID = IIf(nRecord.IsDBNull(0), 0, nRecord.GetValue(0))
                mvarParent.ID = IIf(nRecord.IsDBNull(1), 0, nRecord.GetValue(1))
                mvarTableID = IIf(nRecord.IsDBNull(2), 0, nRecord.GetValue(2))
                mvarActionID = IIf(nRecord.IsDBNull(3), 0, nRecord.GetValue(3))
                mvarObjectID = IIf(nRecord.IsDBNull(4), 0, nRecord.GetValue(4))
                mvarNgayThang = IIf(nRecord.IsDBNull(5), Nothing, nRecord.GetValue(5))
            End If
            ' Closed before the parent's Load(True) for the same reason as the SQL Server path,
            ' since the parent runs its command on the same ACCWork connection.
            nRecord.Close()
            mvarParent.ACCWork = ACCWork
            mvarParent.DataIOMethod = DataIOMethod
            mvarParent.Load(True)
            sqlCmd = Nothing
            Load = True
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Dim sqlCmd As New SqlCommand()
        If mvarID = 0 Then
            sqlCmd.CommandText = TableName & "_Insert"
            sqlCmd.Parameters.Add("@mvarID", mvarID)
            sqlCmd.Parameters.Item("@mvarID").Direction = ParameterDirection.Output
        Else
            sqlCmd.Parameters.Add("@mvarID", mvarID)
            sqlCmd.CommandText = TableName & "_Update"
        End If
        sqlCmd.Connection = DBWork
        sqlCmd.CommandType = System.Data.CommandType.StoredProcedure
        sqlCmd.Parameters.Add("@mvarParent", mvarParent.ID)
        sqlCmd.Parameters.Add("@mvarTableID", mvarTableID)
        sqlCmd.Parameters.Add("@mvarActionID", mvarActionID)
        sqlCmd.Parameters.Add("@mvarObjectID", mvarObjectID)
        sqlCmd.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        Try
            sqlCmd.ExecuteNonQuery()
            ' The output value is read only after an insert; e.g. an insert that gets key 42
            ' leaves ID = 42, so the next Save updates row 42.
            If mvarID = 0 Then
                mvarID = sqlCmd.Parameters.Item("@mvarID").Value
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        sqlCmd = Nothing
    End Function
    ''' <summary>
    ''' OleDb version of Save. OleDb passes parameters by position, not by name, so the procedure
    ''' must take them in the order they are added. For an update that order is ID, parent, table,
    ''' action, object and date; for an insert it is the same list without ID.
    ''' </summary>
    Public Overrides Overloads Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim sqlCmd As New OleDbCommand()
        If mvarID = 0 Then
            sqlCmd.CommandText = TableName & "_Insert"
        Else
            sqlCmd.Parameters.Add("@mvarID", mvarID)
            sqlCmd.CommandText = TableName & "_Update"
        End If
        sqlCmd.Connection = ACCWork
        sqlCmd.CommandType = System.Data.CommandType.StoredProcedure
        sqlCmd.Parameters.Add("@mvarParent", mvarParent.ID)
        sqlCmd.Parameters.Add("@mvarTableID", mvarTableID)
        sqlCmd.Parameters.Add("@mvarActionID", mvarActionID)
        sqlCmd.Parameters.Add("@mvarObjectID", mvarObjectID)
        sqlCmd.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        Try

            sqlCmd.ExecuteNonQuery()
            ' The insert has no output parameter here, so the new key is read with SELECT
            ' @@IDENTITY on the same ACCWork connection, which returns the last auto-number
            ' generated on that connection.
            If mvarID = 0 Then
                Dim sqlGetValue As New OleDbCommand
                '
                sqlGetValue.Connection = ACCWork
                sqlGetValue.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = sqlGetValue.ExecuteScalar
                    sqlGetValue = Nothing
                Catch ex2 As Exception
                    sqlGetValue = Nothing
                    MessageBox.Show(ex2.Message.ToString & "Can't get object's ID after inserted to database", _
                    Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        sqlCmd = Nothing
    End Function
    ''' <summary>
    ''' Late-bound: sender is whichever of the three text boxes changed. Typing into any box enables
    ''' OK; clearing a box does not disable it again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTableID.TextChanged, txtActionID.TextChanged, txtObjectID.TextChanged
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTableID.KeyDown, txtActionID.KeyDown, txtObjectID.KeyDown
        ' Enter moves focus to the next control as if Tab were pressed, so users can step through
        ' the boxes with Enter.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Only editable boxes turn yellow while they have focus, and txt_UnHilight restores white when
    ''' they lose it. Read-only boxes keep their own colour throughout.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTableID.GotFocus, txtActionID.GotFocus, txtObjectID.GotFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTableID.LostFocus, txtActionID.LostFocus, txtObjectID.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
    '///////////////////////////////////////////////////////////////////////
    Public Sub New()
        ' The shared counter is raised before it is copied, so sequence numbers start at 1. A
        ' fresh BSNguoiDung is created, so Parent is set right after construction.
        MyBase.New()
        mintCount = mintCount + 1
        '--------------------------------------------------
        mvarCountMe = mintCount
        '----------------------------------------------------
        mvarParent = New BSNguoiDung
        ' Default table whose stored procedures Load, Save and Delete call; e.g. Load runs
        ' BS_DATA_TheoDoiHoatDong_Load.
        TableName = "BS_DATA_TheoDoiHoatDong"
    End Sub
    ''' <summary>
    ''' Same as the default constructor, except that the given name replaces the default table, so
    ''' every procedure name is built from Table instead.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount = mintCount + 1
        '#########################################################
        mvarCountMe = mintCount
        '#########################################################
        mvarParent = New BSNguoiDung

        TableName = "BS_DATA_TheoDoiHoatDong"
        TableName = Table
    End Sub
    ''' <summary>
    ''' A key press that IsNumber rejects is marked handled, which stops it from reaching the text
    ''' box, so the three ID boxes accept only what IsNumber allows.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTableID.KeyPress, txtActionID.KeyPress, txtObjectID.KeyPress
        If Not IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Adds a row to a ListView for this entry, or fills a given ListViewItem. The number of
    ''' columns decides which fields appear: 1 user name, 2 adds action, 3 adds table, 4 adds object
    ''' ID, 5 adds date and object ID. Any other count leaves the row blank except for Tag.
    ''' </summary>
    Public Overridable Overloads Function ShowToListView(ByRef Lv As Object) As Boolean
        ' Lv may be a ListView, in which case a new row is appended, or an existing ListViewItem,
        ' which is filled in place using its owning ListView's column count.
        Dim LvMe As ListView
        Dim LvItem As ListViewItem
        Try
            If TypeOf (Lv) Is ListView Then
                LvMe = CType(Lv, ListView)
                LvItem = LvMe.Items.Add("")
                ' The row gets Columns.Count subitems on top of the item's own text, one more than
                ' the columns need; e.g. 5 columns give indexes 0 to 5, and the Select below
                ' writes up to index 4.
                For i As Integer = 1 To LvMe.Columns.Count
                    LvItem.SubItems.Add("")
                Next
            Else
                ' An item passed in must already have enough subitems for the column count;
                ' otherwise the indexing below raises, the message is shown and the function
                ' returns its default False.
                LvItem = CType(Lv, ListViewItem)
                LvMe = LvItem.ListView
            End If
            With LvItem
                ' Storing the object in Tag lets a caller get the log entry back from a selected
                ' row.
                .Tag = Me
                Select Case LvMe.Columns.Count
                    Case 1
                        '----------------------------------------------------------------
                        .Text = Parent.UserName
                        '----------------------------------------------------------------
                    Case 2
                        '----------------------------------------------------------------
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        '----------------------------------------------------------------
                    Case 3
                        '----------------------------------------------------------------
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        '----------------------------------------------------------------
                    Case 4
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        ' The integer object ID, and in the 5-column case the date, are converted
                        ' to text implicitly; the date uses the current culture's format.
                        .SubItems(3).Text = mvarObjectID
                    Case 5
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        .SubItems(3).Text = mvarNgayThang
                        .SubItems(4).text = mvarObjectID
                End Select
            End With
            LvItem = Nothing
            LvMe = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Refreshes the row at index nPos of a ListView, or a given item, instead of adding one. The
    ''' row must already have its subitems, e.g. from an earlier call to the one-argument overload,
    ''' and the column layout matches that overload.
    ''' </summary>
    Public Overridable Overloads Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim LvMe As ListView
        Dim LvItem As ListViewItem
        Try
            If TypeOf (Lv) Is ListView Then
                LvMe = CType(Lv, ListView)
                ' nPos is zero-based; an index outside the list raises, the message is shown and
                ' the function returns its default False.
                LvItem = LvMe.Items(nPos)
            Else
                LvItem = CType(Lv, ListViewItem)
                LvMe = LvItem.ListView
            End If
            With LvItem
                .Tag = Me
                Select Case LvMe.Columns.Count
                    Case 1
                        '----------------------------------------------------------------
                        .Text = Parent.UserName
                        '----------------------------------------------------------------
                    Case 2
                        '----------------------------------------------------------------
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        '----------------------------------------------------------------
                    Case 3
                        '----------------------------------------------------------------
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        '----------------------------------------------------------------
                    Case 4
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        .SubItems(3).Text = mvarObjectID
                    Case 5
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        .SubItems(3).Text = mvarNgayThang
                        .SubItems(4).text = mvarObjectID
                End Select
            End With
            LvItem = Nothing
            LvMe = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a shallow copy with ID 0 and, when IsSave is set, saves it at once as a new row
    ''' through the SQL Server or OleDb Save. MemberwiseClone copies field references, so the copy
    ''' and this entry share the same BSNguoiDung parent object.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSTheoDoiHanhDong
        Try
            ' This instance is replaced at once by the clone, but its constructor has already
            ' raised mintCount, so the copy takes that new number; e.g. with mintCount at 4 before
            ' the call, the copy gets 5.
            Copy = New BSTheoDoiHanhDong
            Copy = CType(MemberwiseClone(), BSTheoDoiHanhDong)
            Copy.mvarCountMe = mintCount
            ' Resetting ID makes Save take the insert path instead of overwriting the original's
            ' row.
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '
    '
    '
    Public Overrides Function Delete() As Boolean
        ' ID 0 means nothing was stored, so success is reported without touching the database.
        ' Otherwise TableName & "_Delete" is called with the ID, and on a database error the
        ' message is shown and the default False is returned.
        Dim sqlCmd As SqlCommand = New SqlCommand()
        If mvarID = 0 Then
            Delete = True
            Exit Function
        End If
        '
        sqlCmd.CommandText = TableName & "_Delete"
        sqlCmd.Connection = DBWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.Add("@mvarID", mvarID)
        Try
            sqlCmd.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sqlCmd = Nothing
    End Function
    '
    '
    '
    Public Overrides Overloads Function Delete(ByRef IsAccess As Boolean) As Boolean
        ' OleDb twin of Delete on ACCWork; IsAccess only selects the overload.
        Dim sqlCmd As OleDbCommand = New OleDbCommand()
        If mvarID = 0 Then
            Delete = True
            Exit Function
        End If
        '
        sqlCmd.CommandText = TableName & "_Delete"
        sqlCmd.Connection = ACCWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.Add("@mvarID", mvarID)
        Try
            sqlCmd.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        sqlCmd = Nothing
    End Function
    '
    '
    '
    Public Overloads Function DeleteByParent() As Boolean
        ' Removes entries through TableName & "_Delete_ByParent", passing only the parent user's
        ' ID, so the rows affected are chosen by that user and not by this entry. The guard still
        ' checks this entry's own ID, so an unsaved entry returns True without calling the
        ' database.
        Dim sqlCmd As SqlCommand = New SqlCommand()
        If mvarID = 0 Then
            DeleteByParent = True
            Exit Function
        End If
        '
        sqlCmd.CommandText = TableName & "_Delete_ByParent"
        sqlCmd.Connection = DBWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.Add("@mvarParent", mvarParent.ID)
        Try
            sqlCmd.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sqlCmd = Nothing
    End Function
    '
    '
    '
    Public Overloads Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        ' OleDb form of DeleteByParent on ACCWork, with the same guard on this entry's own ID.
        Dim sqlCmd As OleDbCommand = New OleDbCommand()
        If mvarID = 0 Then
            DeleteByParent = True
            Exit Function
        End If
        '
        sqlCmd.CommandText = TableName & "_Delete_ByParent"
        sqlCmd.Connection = ACCWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.Add("@mvarParent", mvarParent.ID)
        Try
            sqlCmd.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        sqlCmd = Nothing
    End Function
    ''' <summary>
    ''' Date of the logged action. A NULL date read by Load turns Nothing into the Date default, the
    ''' first day of year 1.
    ''' </summary>
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps TableID to a table name from a fixed list; e.g. 47 gives BS_DATA_TheoDoiHoatDong, this
    ''' class's own default table. Some names end in a space, and codes 108 and 109 give an empty
    ''' string. Codes outside 1 to 116 give "Incorrect Table - " followed by the number.
    ''' </summary>
    Public ReadOnly Property TableShow() As String
        Get
            Select Case TableID
                ' Tuong ung voi trong clsDMUC_BangDT.cls
                ''''PMS
                Case 1
                    Return "DMUC_FODonGiaPhong "
                Case 2
                    Return "DMUC_FODonGiaHangHoa"
                Case 3
                    Return "DMUC_FODonGiaDichVu "
                Case 4
                    Return "DMUC_CHNhomHang"
                Case 5
                    Return "DMUC_FOTrangThaiPhong "
                Case 6
                    Return "DMUC_FOLoaiPhong"
                Case 7
                    Return "DMUC_CHTinhTrang"
                Case 8
                    Return "DMUC_CHPhanLoaiGiayTo"
                Case 9
                    Return "DMUC_CHHangHoaDichVu"
                Case 10
                    Return "DMUC_CHDoDung"
                Case 11
                    Return "DMUC_FOMiniBar"
                Case 12
                    Return "DATA_FOChiTietDinhMucHangHoaMiniBar "
                Case 13
                    Return "DMUC_FOPhong"
                Case 14
                    Return "DATA_FOChiTietDoDungTrongPhong"
                Case 15
                    Return "DATA_CHThongTinGiayTo"
                Case 16
                    Return "DMUC_FONhaHang"
                Case 17
                    Return "DMUC_CHPhanLoaiKhachHang"
                Case 18
                    Return "DMUC_CHKhachHang"
                Case 19
                    Return "DATA_FOGiaoDichDienThoai"
                Case 20
                    Return "DMUC_CHDonViTienTe"
                Case 21
                    Return "DATA_FOTransactRooms"
                Case 22
                    Return "DMUC_FOGuestTitle"
                Case 23
                    Return "DMUC_FOGuestType"
                Case 24
                    Return "DMUC_CHGuestLanguages"
                Case 25
                    Return "DMUC_FOGuestSource"
                Case 26
                    Return "DMUC_CHCreditCardMadeBy"
                Case 27
                    Return "DMUC_FOReservationMarket"
                Case 28
                    Return "DMUC_CHPaymentMethod"
                Case 29
                    Return "DMUC_CHQuocGia"
                Case 30
                    Return "DMUC_FODiscountAuthority"
                Case 31
                    Return "DMUC_FOSpecial"
                Case 32
                    Return "DMUC_FOPackages"
                Case 33
                    Return "DMUC_FODiscountReason"
                Case 34
                    Return "DMUC_FOReservationSource"
                Case 35
                    Return "DMUC_FOReservationType"
                Case 36
                    Return "DMUC_FORateCode"
                Case 37
                    Return "DATA_FOPaymentExpenses"
                Case 38
                    Return "DATA_FOFlyInformation"
                Case 39
                    Return "DATA_FOReservation"
                Case 40
                    Return "DATA_FOGuest"
                ' Tuong ung voi trong clsTHOIGIANTRUYNHAP.cls
                Case 41
                    Return "BS_DATA_ThoiGianTruyNhap"
                ' Tuong ung voi trong clsBS_DMUC_NHOM.cls
                Case 42
                    Return "BS_DMUC_Nhom"
                ' Tuong ung voi trong clsBS_DMUC_NGUOIDUNG.cls
                Case 43
                    Return "BS_DMUC_NguoiDung"
                Case 44
                    Return "BS_DMUC_Quyen"
                Case 45
                    Return "BS_DMUC_QuyenNguoiDung"
                Case 46
                    Return "BS_DMUC_QuyenNhom"
                Case 47
                    ' Table Quan Ly 1 bang
                    Return "BS_DATA_TheoDoiHoatDong"
                Case 48
                    Return "DATA_CHTheoDoiTyGia"
                Case 49
                    Return "DMUC_CHTuyChon"
                Case 50
                    Return "DATA_FOMessage"
                Case 51
                    Return "DATA_FOTracerMessage"
                Case 52
                    Return "DATA_CHTheoDoiGiaTri"
                Case 53
                    Return "DATA_FOGroupFolio"
                Case 54
                    Return "DATA_FOChiTietGiaoDichNhaHang"
                Case 55
                    Return "DMUC_CHTaiKhoanThongKe"
                Case 56
                    Return "DATA_FOGiaoDichNhaHang"
                Case 57
                    Return "DMUC_CHKieuThanhToan"
                Case 58
                    Return "DATA_CHAcountSummaryReport"
                Case 59
                    Return "DATA_CHAccountBalanceReport"
                Case 60
                    Return "DATA_FOChiTietGiaoDichMiniBar"
                Case 61
                    Return "DATA_FOChiTietGiaoDichLaundry"
                Case 62
                    Return "DATA_FOChiTietGiaoDichHangHoaDichVuKhac"
                Case 63
                    Return "DATA_FOFolio"
                Case 64
                    Return "DATA_FOGroupFolioPayment"
                Case 65
                    Return "DATA_FOGiaoDichHangHoaMiniBar"
                Case 66
                    Return "DATA_GiaoDichHangHoaDichVuKhac"
                Case 67
                    Return "DATA_GiaoDichQuanAoGiatLa "
                Case 68
                    Return "DATA_HSKRoomStatus"
                Case 69
                    Return "DATA_HSKRoomAssignment"
                Case 70
                    Return "DATA_CHCustomerDiscount"
                Case 71
                    Return "DATA_CHCustomerFree"
                Case 72
                    Return "DATA_CHCustomerFreeItem"
                Case 73
                    Return "DMUC_TaiKhoanGiamTru"
                Case 74
                    Return "DMUC_CHResortServices"
                Case 75
                    Return "DATA_CHCheckTicket"
                Case 76
                    Return "DATA_CHKhachHang2"
                Case 77
                    Return "DATA_CHTicket"
                Case 78
                    Return "DATA_CHChiTietTicket"
                Case 79
                    Return "DMUC_RSKindTicket "
                Case 80
                    Return "DMUC_CHLocation"
                Case 81
                    Return "DATA_RSMassage"
                Case 82
                    Return "DATA_RSGirl"
                Case 83
                    Return "DATA_FORebate"
                Case 84
                    Return "DATA_HSKDetailSupuvisorCheckList"
                Case 85
                    Return "DATA_HSKSupervisorCheckList"
                Case 86
                    Return "DATA_BOMGiaoDichDienThoai"
                Case 87
                    Return "DMUC_HSKPQuanAoGiatLa"
                Case 88
                    Return "DATA_HSKBlockRooms"
                Case 89
                    Return "BS_DATA_TheoDoiGiaTri"
                Case 90
                    Return "DATA_FONightAuditor"
                Case 91
                    Return "DMUC_FBTable"
                Case 92
                    Return "DATA_FOInvoiceVAT"
                Case 93
                    Return "DMUC_CHTaiKhoan"
                Case 94
                    Return "DATA_FOPostingCode"
                Case 95
                    Return "DMUC_CHDinhMucSanPham"
                Case 96
                    Return "DATA_KHPhieuXuatNhap"
                Case 97
                    Return "DATA_KHDonHangXuatNhap"
                Case 98
                    Return "DATA_FOChiTietDinhMucNhaHang"
                Case 99
                    Return "DATA_CHNightTemp"
                Case 100
                    Return "DATA_ARReminderLetter"
                Case 101
                    Return "DATA_ARAcountName"
                Case 102
                    Return "DATA_ARDetails"
                Case 103
                    Return "DATA_ARTranferTracer"
                Case 104
                    Return "DATA_HSKPLostFound"
                Case 105
                    Return "DATA_FOEvents "
                Case 106
                    Return "DATA_FOTicket"
                Case 107
                    Return "DMUC_CHDinhNghiaTK"
                Case 108
                    Return ""
                Case 109
                    Return ""
                Case 110
                    Return "DMUC_CHDoTieuHaoPhong"
                Case 111
                    Return "DATA_FOSpyPrintFolio"
                Case 112
                    Return "DATA_FOCancellationReason"
                Case 113
                    Return "DMUC_FOCancelReason"
                Case 114
                    Return "DATA_FOExtraCharge"
                Case 115
                    Return "DATA_HSKPRoomAttendant"
                Case 116
                    Return "DMUC_FOPackagesDetails"
                Case Else
                    Return "Incorrect Table - " & CStr(TableID)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Overridable and read by TableShow, so a derived class that overrides it changes the name
    ''' shown. ShowObject, TakeObject and Save use the field directly and are not affected.
    ''' </summary>
    Public Overridable Property TableID() As Integer
        Get
            TableID = mvarTableID
        End Get
        Set(ByVal Value As Integer)
            mvarTableID = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps ActionID to a label. Select Case tests the cases from top to bottom and returns on the
    ''' first match, so a value listed twice always gives its first label; e.g. 5 gives
    ''' "Cancellation". The codes are not in numeric order and include a block from 3900 upward.
    ''' Unknown codes give "Incorrect Action - " followed by the number.
    ''' </summary>
    Public ReadOnly Property ActionShow() As String
        Get
            Select Case ActionID
                Case 15 : Return "Cancel In House"
                Case 5 : Return "Cancellation"
                Case 10 : Return "Cancel Reservation"
                Case 27 : Return "Delete Agent"
                Case 23 : Return "Delete Company"
                Case 5 : Return "Delete Data"
                Case 39 : Return "Delete Food & Beverage"
                Case 19 : Return "Delete Guest"
                Case 14 : Return "Delete In House"
                Case 35 : Return "Delete Laundry"
                Case 31 : Return "Delete Minibar"
                Case 43 : Return "Delete Other Services"
                Case 9 : Return "Delete Reservation"
                Case 1 : Return "Insert Data"
                Case 24 : Return "New Agent"
                Case 20 : Return "New Company"
                Case 36 : Return "New Food and Beverage"
                Case 16 : Return "New Guest"
                Case 11 : Return "New In House"
                Case 32 : Return "New Laundry"
                Case 28 : Return "New Mini Bar"
                Case 40 : Return "New Other Services"
                Case 6 : Return "New Reservation"
                Case 25 : Return "Show Agent"
                Case 21 : Return "Show Company"
                Case 2 : Return "Show Data"
                Case 37 : Return "Show Food & Beverage"
                Case 17 : Return "Show Guest"
                Case 12 : Return "Show In House"
                Case 33 : Return "Show Laundry"
                Case 29 : Return "Show MiniBar"
                Case 41 : Return "Show Other Services"
                Case 7 : Return "Show Reservation"
                Case 26 : Return "Update Agent"
                Case 22 : Return "Update Company"
                Case 4 : Return "Update Data"
                Case 38 : Return "Update Food &Beverage"
                Case 18 : Return "Update Guest"
                Case 13 : Return "Update In House"
                Case 34 : Return "Update Laundry"
                Case 30 : Return "Update Mini Bar"
                Case 42 : Return "Update Other Services"
                Case 8 : Return "Update Reservation"
                Case 48 : Return "Update Status Room"
                Case 49 : Return "Change Exchange Rate"
                Case 50 : Return "Set Right"
                Case 51 : Return "System Setup Configuration"
                Case 52 : Return "Show Report Admin"
                Case 53 : Return "Show Report Front Office"
                Case 54 : Return "Show Report Account"
                Case 55 : Return "Change Price Item In FB"
                Case 56 : Return "Change Room Rate"
                Case 57 : Return "Change Price Item In FO"
                Case 58 : Return "Change Price Item In HSKP"
                Case 59 : Return "Change Discount Room Rate"
                Case 60 : Return "Change Discount F&B"
                Case 61 : Return "Change Discount MiniBar"
                Case 62 : Return "Change Discount Laundry"
                Case 63 : Return "Change Discount Other Services"
                Case 64 : Return "Print Folio"
                Case 65 : Return "Delete Folio"
                Case 66 : Return "Routing Folio"
                Case 67 : Return "Break Folio"
                Case 68 : Return "Combine Folio"
                Case 69 : Return "New Manual Folio"
                Case 70 : Return "Show Folio"
                Case 71 : Return "Update Folio"
                Case 72 : Return "New Folio"
                Case 73 : Return "Change System Options"
                Case 74 : Return "Change Room Type"
                Case 75 : Return "Block/Unblock Room Status"
                Case 76 : Return "Change Status Room"
                Case 77 : Return "Check In"
                Case 78 : Return "Check Out"
                Case 79 : Return "Change Rate InHouse"
                Case 80 : Return "Change Room"
                Case 81 : Return "Upgrate Room"
                Case 82 : Return "Change Rate Code"
                Case 83 : Return "Filter Folio"
                Case 84 : Return "Split Folio"
                Case 85 : Return "Rebate Folio"
                Case 86 : Return "Transfer Folio"
                Case 87 : Return "Adjust Room Charge"
                Case 88 : Return "Adjust F and B"
                Case 89 : Return "Adjust Mini Bar"
                Case 90 : Return "Adjust Laundry"
                Case 91 : Return "Adjust Telephone"
                Case 92 : Return "Adjust Other Services"
                Case 93 : Return "Correction Folio"
                Case 94 : Return "Show Spy Trace Time"
                Case 95 : Return "ShowSpy Trace Action"
                Case 96 : Return "OpenItem F and B"
                Case 97 : Return "Payment Folio"
                Case 99 : Return "Re Active Reservation"
                Case 100 : Return "Re Active In House Reservation"
                Case 101 : Return "Cancel Check Out"
                Case 102 : Return "Cancel Check In"
                Case 98 : Return "General Data In FB"
                Case 103 : Return "Combine Room"
                Case 104 : Return "Breake Room"
                Case 3900 : Return "Cancellation F and B"
                Case 3901 : Return "Correction F and B"
                Case 3902 : Return "Print Voucher FB"
                Case 3903 : Return "Payment FB"
                Case 3904 : Return "Print Alias FB"
                Case 3905 : Return "Print Order FB"
                Case 3906 : Return "Change Room In FB Voucher"
                Case 3907 : Return "Merge Guets Profile"
                Case 3908 : Return "Merge Company Profile"
                Case 3909 : Return "Merge Agent Profile"
                Case 3910 : Return "Assign Room"
                Case 3911 : Return "Set Group Master"
                Case 3912 : Return "Routing Room"
                Case 3913 : Return "CancelIation Invoice VAT"
                Case 3914 : Return "CancelIation Invoice VAT"
                Case 112 : Return "Delete Invoice VAT"
                Case 3917 : Return "Correction Payment"
                Case 3918 : Return "Condense Folio"
                Case 3919 : Return "Change Departure Date"

                Case 105 : Return "Report Guest InHouse"
                Case 106 : Return "Report Arrival"
                Case 107 : Return "Report Departure"
                Case 108 : Return "Report Company Agent"
                Case 109 : Return "Report Reservation"
                Case 110 : Return "Report Room Rate"
                Case 111 : Return "Report Room Status"
                Case 112 : Return "Delete Invoice VAT"
                Case 113 : Return "Show Invoice VAT"
                Case 114 : Return "Admin Food and Beverage"
                Case 115 : Return "Advance Room Charge"
                Case 116 : Return "Manual Room Charge"

                Case 117 : Return "New Account Receivable"
                Case 118 : Return "Edit Account Receivable "
                Case 119 : Return "Delete Account Receivable "
                Case 120 : Return "Overrides BlackList "
                Case 121 : Return "Transfer Trace Insert "
                Case 122 : Return "Transfer Trace update "
                Case 123 : Return "New Lost And Found"
                Case 124 : Return "Edit Lost And Found "
                Case 125 : Return "Delete Lost And Found "
                Case 126 : Return "New AR Account Details"
                Case 127 : Return "Edit AR Account Details"
                Case 128 : Return "Delete AR Account Details"
                Case 3920 : Return "Set Booking to NoShow"
                Case 138 : Return "Unset Group Master"
                Case 140 : Return "Print Folio FB"
                Case 141 : Return "Undo Night Auditor"
                Case 142 : Return "Set Exchange Rate"
                Case 143 : Return "Input Sheet Income"
                Case 144 : Return "Edit Sheet Incom"
                Case 145 : Return "Delete  Sheet Incom"
                Case 146 : Return "Input Sheet Out"
                Case 147 : Return "Edit Sheet Out"
                Case 148 : Return "Delete Sheet Out"
                Case 149 : Return "Assign Room"

                Case 150 : Return "Over Full Reservation"
                Case 151 : Return "Show Room Plan"
                Case 152 : Return "Show Room Rack"
                Case 153 : Return "Change Fix Rate"
                Case Else : Return "Incorrect Action - " & CStr(ActionID)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Zero marks an entry not yet stored: Save inserts, Delete and DeleteByParent return True
    ''' without a database call, and ShowObject disables printing.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    ''' <summary>
    ''' The user the entry belongs to. Load sets its ID from the row and loads it, Save stores its
    ''' ID, and ShowToListView shows its UserName.
    ''' </summary>
    Public Property Parent() As BSNguoiDung
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarParent = Value
        End Set
    End Property
    Public Overridable Property ObjectID() As Integer
        Get
            Return mvarObjectID
        End Get
        Set(ByVal Value As Integer)
            mvarObjectID = Value
        End Set
    End Property

    ''' <summary>
    ''' Read by ActionShow. Like TableID it is Overridable, while ShowObject, TakeObject and Save
    ''' use the field directly.
    ''' </summary>
    Public Overridable Property ActionID() As Integer
        Get
            Return mvarActionID
        End Get
        Set(ByVal Value As Integer)
            mvarActionID = Value
        End Set
    End Property

    '--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--
    '--Danh sach cac bien local cua class
    '--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--
    Private mvarID As Integer 'Bien chua id cua object
    ''' <summary>
    ''' Created by the constructors and shared with any copy made by Copy.
    ''' </summary>
    Private mvarParent As BSNguoiDung
    ''' <summary>
    ''' Codes decoded by TableShow and ActionShow; 0 means unset and shows as "0" in the form.
    ''' </summary>
    Private mvarTableID As Integer
    Private mvarActionID As Integer
    Private mvarObjectID As Integer
    Private mvarNgayThang As Date
    '--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--
    '--Ket thuc phan khai bao cac bien local
    '--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--==--
End Class
