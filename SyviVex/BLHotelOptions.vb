' Holds one options record (ID, Parent, Ma, Ten, GiaTri, GhiChu) and reads, writes and deletes it
' through stored procedures named from TableName plus a suffix such as "_Load" or "_Insert".
' Overloads without IsAccess work on SQL Server through DBWork; those with IsAccess work on OLE DB
' through ACCWork. Show edits the record in frmHotelOptions: SetControlToObject copies the form's
' controls into WithEvents fields, which wires the handlers at the bottom to them, and only then
' can ShowObject, TakeObject and ResetControls run. Save inserts when ID equals
' SystemOptions.TuyChonVoId and otherwise updates. Errors are shown in a message box and the
' method returns False.
Imports PRINOVO
Imports BLData60
Imports BHMSystemConstDefine
Imports System.Data.Oledb
Imports System.Data.SqlClient

Imports BSHotelSercurity

Public Class BLHotelOptions
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' Shared by every instance; each constructor adds one to it, so it counts the objects created
    ''' in this process.
    ''' </summary>
    Private Shared mintCount As Integer
    Private mvarReportFileName As String
    ''' <summary>
    ''' When True, Save(mObjLogin) writes a BSTheoDoiHanhDong entry after a successful write. The
    ''' field initializer below makes True the default. The parameterless Save and the Access Save
    ''' never read it.
    ''' </summary>
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property

    Dim mvarIsSpyAction As Boolean = True
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property


    ' Property of Form
    Private WithEvents cmdOK As Button
    ''' <summary>
    ''' These buttons stay Nothing until SetControlToObject runs. txt_KeyChange enables cmdOK, and
    ''' ShowObject disables cmdPrint when ID is 0.
    ''' </summary>
    Private WithEvents cmdCancel As Button
    Private WithEvents cmdNone As Button
    Private WithEvents cmdPrint As Button

    ''' <summary>
    ''' Assigning these WithEvents fields is what attaches the txt_ handlers below to the form's
    ''' text boxes. Until then they are Nothing, and ShowObject, TakeObject and ResetControls fail
    ''' inside their Try blocks.
    ''' </summary>
    Private WithEvents txtMa As TextBox
    Private WithEvents txtTen As TextBox
    Private WithEvents txtGiaTri As TextBox
    Private WithEvents txtGhiChu As TextBox

    ''' <summary>
    ''' Compared with SystemOptions.TuyChonVoId to choose insert or update in Save and to skip the
    ''' database call in the Delete methods.
    ''' </summary>
    Private mvarID As SystemOptions
    ''' <summary>
    ''' Shared by related records; DeleteByParent removes every row that has this value.
    ''' </summary>
    Private mvarParent As Integer

    Private mvarMa As String
    Private mvarTen As String
    Private mvarGiaTri As String
    Private mvarGhiChu As String
    Public Property ID() As SystemOptions
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As SystemOptions)
            mvarID = Value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    Public Property GiaTri() As String
        Get
            GiaTri = mvarGiaTri
        End Get
        Set(ByVal Value As String)
            mvarGiaTri = Value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the dialog closes with DialogResult.OK. A blank or whitespace-only
    ''' caption keeps the form's own text. The order matters: mObject is set first so the form can
    ''' reach this object, and the controls are captured before ShowObject writes into them. The
    ''' caller reads any edits back from this object afterwards.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmHotelOptions
        Try
            With frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .mObject = Me
                SetControlToObject(frm)
                .PrepareControls()
                ShowObject()
                .SetStatusControls()
                .ShowDialog()

                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                Else
                    Show = False
                End If
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function
    ''' <summary>
    ''' mForm has no declared type, so its members are bound late. Any form that exposes these eight
    ''' controls works, and a missing one raises at run time, so the method returns False after
    ''' showing the message.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm) As Boolean
        Try
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            txtGiaTri = mForm.txtGiaTri
            txtGhiChu = mForm.txtGhiChu

            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint

            SetControlToObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SetControlToObject = False
        End Try
    End Function

    ''' <summary>
    ''' Ignores its argument and clears the four text boxes captured earlier. The record fields are
    ''' left unchanged, so a later TakeObject is what would empty them.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm) As Boolean
        Try
            txtMa.Text = ""
            txtTen.Text = ""
            txtGiaTri.Text = ""
            txtGhiChu.Text = ""

            ResetControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function

    ''' <summary>
    ''' Ma and Ten are disabled, so in the dialog only GiaTri and GhiChu can be edited. Filling the
    ''' boxes raises TextChanged, so txt_KeyChange enables cmdOK as soon as any box holds a
    ''' non-blank value.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            txtMa.Text = mvarMa
            txtTen.Text = mvarTen
            txtGiaTri.Text = mvarGiaTri
            txtGhiChu.Text = mvarGhiChu
            txtMa.Enabled = False
            txtTen.Enabled = False
            ' An ID of 0, for example on an object made by Copy, leaves Print unavailable.
            If ID = 0 Then
                cmdPrint.Enabled = False
            End If
            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowObject = False
        End Try
    End Function

    ''' <summary>
    ''' The reverse of ShowObject, with trimming: a GiaTri box holding " 5 " stores "5". On an
    ''' exception the result is left at its default, False.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            mvarMa = txtMa.Text.Trim
            mvarTen = txtTen.Text.Trim
            mvarGiaTri = txtGiaTri.Text.Trim
            mvarGhiChu = txtGhiChu.Text.Trim
            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reads at most one row and takes columns by position: 0 ID, 1 Parent, 2 Ma, 3 Ten, 4 GiaTri,
    ''' 5 GhiChu, so the procedures must return them in that order. Nulls become 0 or "". If there
    ''' is no row, the fields keep their old values and True is still returned. IsAccess only
    ''' selects this overload.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, so GetValue runs even for a null column; this is
                ' harmless because it returns DBNull.Value and does not throw.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarGiaTri = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarGhiChu = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
            End If
            ' Closing the reader here frees the connection for the next command; the Load methods
            ' rely on this and do not close it themselves.
            myReader.Close()
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The SQL Server copy of the OLE DB reader above, with the same column order, defaults and
    ''' closing.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarGiaTri = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarGhiChu = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
            End If
            myReader.Close()
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks the record up by the current mvarID, so set ID first. With the default table the
    ''' procedure called is DMUC_CHTuyChon_Load. It returns True even when no row matched; only an
    ''' exception leaves the result at False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCmd As New SqlClient.SqlCommand
        Try
            Dim myReader As SqlDataReader
            Dim strPro As String = TableName & "_Load"
            myCmd.CommandText = strPro
            myCmd.Connection = DBWork
            myCmd.Parameters.AddWithValue("@mvarID", mvarID)
            myCmd.CommandType = CommandType.StoredProcedure
            myReader = myCmd.ExecuteReader
            GetObject(myReader)
            myReader = Nothing
            myCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The OLE DB variant of Load, run on ACCWork with the same procedure name and key.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mycmdAccess As New OleDb.OleDbCommand
        Try
            Dim myReader As OleDbDataReader
            Dim strPro As String = TableName & "_Load"
            mycmdAccess.CommandText = strPro
            mycmdAccess.Connection = ACCWork
            mycmdAccess.Parameters.AddWithValue("@mvarID", mvarID)
            mycmdAccess.CommandType = CommandType.StoredProcedure
            myReader = mycmdAccess.ExecuteReader
            GetObject(myReader, True)
            myReader = Nothing
            mycmdAccess = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks the record up by the current Ma, so set Ma first. Unlike Load, a failure returns False
    ''' silently with no message box.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim myCmd As New SqlClient.SqlCommand
        Dim myReader As SqlDataReader
        Try
            Dim strPro As String = TableName & "_Load_ByMa"
            myCmd.CommandText = strPro
            myCmd.Connection = DBWork
            myCmd.Parameters.AddWithValue("@mvarMa", mvarMa)
            myCmd.CommandType = CommandType.StoredProcedure
            myReader = myCmd.ExecuteReader
            GetObject(myReader)
            myCmd = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' OLE DB binds stored-procedure parameters by position, so Ma goes in as the procedure's first
    ''' argument whatever name is given here.
    ''' </summary>
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Dim mycmdAccess As New OleDb.OleDbCommand
        Try
            Dim myReader As OleDbDataReader
            Dim strPro As String = TableName & "_Load_ByMa"
            mycmdAccess.CommandText = strPro
            mycmdAccess.Connection = ACCWork
            mycmdAccess.Parameters.AddWithValue("@mvar", mvarMa)
            mycmdAccess.CommandType = CommandType.StoredProcedure
            myReader = mycmdAccess.ExecuteReader
            GetObject(myReader, True)
            mycmdAccess = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Overloads Function Save(ByRef mObjLogin As BSNguoiDung) As Boolean
        Dim myCmd As New SqlClient.SqlCommand
        Dim NewInsert As Boolean
        If mvarID = SystemOptions.TuyChonVoId Then
            myCmd.CommandText = TableName & "_Insert"
            myCmd.Parameters.AddWithValue("@mvarID", mvarID)
            myCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            NewInsert = True
            myCmd.Parameters.AddWithValue("@mvarID", mvarID)
            myCmd.CommandText = TableName & "_Update"
        End If

        myCmd.Connection = DBWork
        myCmd.CommandType = CommandType.StoredProcedure

        myCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCmd.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCmd.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCmd.Parameters.AddWithValue("@mvarGiaTri", mvarGiaTri)
        myCmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        Try
            myCmd.ExecuteNonQuery()
            If mvarID = SystemOptions.TuyChonVoId Then
                ' Must run after ExecuteNonQuery, because the output value is only filled once the
                ' procedure has finished.
                mvarID = myCmd.Parameters("@mvarID").Value
            End If
            ' This runs inside the same Try as the write, so an exception while saving the entry
            ' shows a message and returns False even though the options row is already stored.
            If mvarIsSpyAction Then
                Dim mTheoDoiAction As New BSHotelSercurity.BSTheoDoiHanhDong
                mTheoDoiAction.DBWork = DBWork
                mTheoDoiAction.DataIOMethod = DataIOMethod
                mTheoDoiAction.Parent = mObjLogin
                mTheoDoiAction.ObjectID = mvarID
                If NewInsert Then
                    mTheoDoiAction.ActionID = BSHotelSercurity.BSActionEnum.UpdateTTMayIn
                Else
                    mTheoDoiAction.ActionID = BSHotelSercurity.BSActionEnum.UpdateTTMayIn
                End If
                mTheoDoiAction.TableID = BSHotelSercurity.BSTable.TuyChon
                With mTheoDoiAction
                    ' Fills the entry's NgayThang through DBWork before it is saved.
                    Call BSHSubFunctions.GetServeDate(.NgayThang, DBWork)
                End With
                mTheoDoiAction.Save()
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCmd = Nothing
    End Function
    ''' <summary>
    ''' The OLE DB save writes no audit entry. On insert no ID parameter is sent, so Parent is the
    ''' first positional argument. On update ID comes first, followed by the same five values.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mycmdAccess As New OleDb.OleDbCommand
        If mvarID = SystemOptions.TuyChonVoId Then
            mycmdAccess.CommandText = TableName & "_Insert"
        Else
            mycmdAccess.Parameters.AddWithValue("@mvarID", mvarID)
            mycmdAccess.CommandText = TableName & "_Update"
        End If
        mycmdAccess.Connection = ACCWork
        mycmdAccess.CommandType = CommandType.StoredProcedure

        mycmdAccess.Parameters.AddWithValue("@mvarParent", mvarParent)
        mycmdAccess.Parameters.AddWithValue("@mvarMa", mvarMa)
        mycmdAccess.Parameters.AddWithValue("@mvarTen", mvarTen)
        mycmdAccess.Parameters.AddWithValue("@mvarGiaTri", mvarGiaTri)
        mycmdAccess.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)


        Try
            mycmdAccess.ExecuteNonQuery()
            If mvarID = SystemOptions.TuyChonVoId Then
                ' SELECT @@IDENTITY returns the last identity created on this connection, so it
                ' must use ACCWork, the same connection that ran the insert.
                Dim myCmd As New OleDb.OleDbCommand
                myCmd.Connection = ACCWork
                myCmd.CommandText = "SELECT @@IDENTITY "
                Try
                    ' If this read fails, a message is shown, mvarID keeps its old value and Save
                    ' still returns True.
                    mvarID = myCmd.ExecuteScalar
                    myCmd = Nothing
                Catch exx As Exception
                    myCmd = Nothing
                    MessageBox.Show(exx.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Enables OK as soon as the changed box holds non-blank text. It never disables it again, so
    ''' clearing a box later leaves OK enabled.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged, txtTen.TextChanged, txtGiaTri.TextChanged, txtGhiChu.TextChanged
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Turns Enter into a Tab keystroke, so Enter moves focus to the next control in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMa.KeyDown, txtTen.KeyDown, txtGiaTri.KeyDown, txtGhiChu.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Only boxes that are not ReadOnly turn yellow on focus; txt_UnHilight restores white on the
    ''' same condition.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.GotFocus, txtTen.GotFocus, txtGiaTri.GotFocus, txtGhiChu.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.LostFocus, txtTen.LostFocus, txtGiaTri.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Starting the strings as "" lets ToString and TakeObject's Trim calls work before anything is
    ''' loaded. TableName sets the prefix for every procedure name.
    ''' </summary>
    Public Sub New()
        mintCount = mintCount + 1
        mvarMa = ""
        mvarTen = ""
        mvarGiaTri = ""
        mvarGhiChu = ""
        TableName = "DMUC_CHTuyChon"
    End Sub
    ''' <summary>
    ''' The table given here replaces the default, so procedure names become Table &amp; "_Load",
    ''' Table &amp; "_Insert" and so on.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mintCount = mintCount + 1
        mvarMa = ""
        mvarTen = ""
        mvarGiaTri = ""
        mvarGhiChu = ""
        TableName = "DMUC_CHTuyChon"
        TableName = Table
    End Sub

    ''' <summary>
    ''' A ListView gets a new item; a ListViewItem is refreshed in place and must already have one
    ''' subitem per column. For a new item, Columns.Count blank subitems are added to the one that
    ''' holds Text, so four columns give five subitems. The column count decides what is shown: 1
    ''' gives Ten, 2 gives Ma and Ten, 3 adds GiaTri, 4 adds GhiChu. Any other count leaves the text
    ''' unset but still sets Tag. Tag = Me lets a selected row be mapped back to this object.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim objLv As ListView
            Dim objLvItem As ListViewItem
            If TypeOf Lv Is ListView Then
                objLv = CType(Lv, ListView)
                objLvItem = objLv.Items.Add("")
                Dim i As Integer
                For i = 1 To objLv.Columns.Count
                    objLvItem.SubItems.Add("")
                Next
            Else
                objLvItem = CType(Lv, ListViewItem)
                objLv = objLvItem.ListView
            End If
            With objLvItem
                .Tag = Me
                Select Case objLv.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarGiaTri
                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarGiaTri
                        .SubItems(3).Text = mvarGhiChu
                End Select
            End With
            objLvItem = Nothing
            objLv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Like the overload above, but with a ListView it overwrites the existing item at index nPos
    ''' instead of adding one. An out-of-range nPos raises, shows a message and returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim objLv As ListView
            Dim objLvItem As ListViewItem
            If TypeOf Lv Is ListView Then
                objLv = CType(Lv, ListView)
                objLvItem = objLv.Items.Item(nPos)
            Else
                objLvItem = CType(Lv, ListViewItem)
                objLv = objLvItem.ListView
            End If
            With objLvItem
                .Tag = Me
                Select Case objLv.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarGiaTri
                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarGiaTri
                        .SubItems(3).Text = mvarGhiChu
                End Select
            End With
            objLvItem = Nothing
            objLv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy of every field, including the captured controls. The
    ''' copy's ID is then set to 0; whether its Save inserts depends on 0 matching
    ''' SystemOptions.TuyChonVoId. With IsSave it saves through the parameterless or Access Save, so
    ''' no audit entry is written.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLHotelOptions
        Try
            Copy = New BLHotelOptions
            Copy = CType(MemberwiseClone(), BLHotelOptions)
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
    ''' <summary>
    ''' An object whose ID equals TuyChonVoId returns True without touching the database. Otherwise
    ''' TableName_Delete receives the ID. On an exception the result stays False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCmd As New SqlCommand
        If mvarID = SystemOptions.TuyChonVoId Then
            Return True
        End If
        myCmd.CommandText = TableName & "_Delete"
        myCmd.Connection = DBWork
        myCmd.CommandType = CommandType.StoredProcedure
        myCmd.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCmd = Nothing
    End Function
    ''' <summary>
    ''' The OLE DB variant of Delete, run on ACCWork with the same guard and procedure.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mycmdAccess As New OleDb.OleDbCommand
        If mvarID = SystemOptions.TuyChonVoId Then
            Return True
        End If
        mycmdAccess.CommandText = TableName & "_Delete"
        mycmdAccess.Connection = ACCWork
        mycmdAccess.CommandType = CommandType.StoredProcedure
        mycmdAccess.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            mycmdAccess.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        mycmdAccess = Nothing
    End Function
    ''' <summary>
    ''' The guard tests this object's own ID, but the procedure receives mvarParent and removes
    ''' every row that shares it. An object whose ID equals TuyChonVoId therefore deletes nothing,
    ''' even if others share its Parent.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCmd As New SqlCommand
        If mvarID = SystemOptions.TuyChonVoId Then
            Return True
        End If
        myCmd.CommandText = TableName & "_Delete_ByParent"
        myCmd.Connection = DBWork
        myCmd.CommandType = CommandType.StoredProcedure
        myCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCmd = Nothing
    End Function

    ''' <summary>
    ''' The OLE DB variant of DeleteByParent, with the same guard on mvarID and the Parent value
    ''' passed by position.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim mycmdAccess As New OleDb.OleDbCommand
        If mvarID = SystemOptions.TuyChonVoId Then
            Return True
        End If
        mycmdAccess.CommandText = TableName & "_Delete_ByParent"
        mycmdAccess.Connection = ACCWork
        mycmdAccess.CommandType = CommandType.StoredProcedure
        mycmdAccess.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            mycmdAccess.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        mycmdAccess = Nothing
    End Function

    ''' <summary>
    ''' Lists and combo boxes that display objects through ToString show the trimmed Ten. The
    ''' constructors and GetObject keep Ten from being Nothing unless the property is set to Nothing
    ''' directly.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
    ''' <summary>
    ''' The same insert-or-update path as Save(mObjLogin), with the output ID read back after
    ''' insert, but it never writes an audit entry whatever IsSpyAction holds. Copy saves through
    ''' this method.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCmd As New SqlClient.SqlCommand
        If mvarID = SystemOptions.TuyChonVoId Then
            myCmd.CommandText = TableName & "_Insert"
            myCmd.Parameters.AddWithValue("@mvarID", mvarID)
            myCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCmd.Parameters.AddWithValue("@mvarID", mvarID)
            myCmd.CommandText = TableName & "_Update"
        End If

        myCmd.Connection = DBWork
        myCmd.CommandType = CommandType.StoredProcedure

        myCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCmd.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCmd.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCmd.Parameters.AddWithValue("@mvarGiaTri", mvarGiaTri)
        myCmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        Try
            myCmd.ExecuteNonQuery()
            If mvarID = SystemOptions.TuyChonVoId Then
                mvarID = myCmd.Parameters("@mvarID").Value
            End If

            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCmd = Nothing
    End Function

End Class
