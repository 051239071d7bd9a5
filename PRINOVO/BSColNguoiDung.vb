Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports BLData60.BNHEnumData

''' <summary>
''' Holds a set of BSNguoiDung user records in a SortedList and moves them between the database, the
''' UI and per-record save and delete calls. The load methods run a "&lt;TableName&gt;_Load_All" or
''' "&lt;TableName&gt;_Load_ByNhom" stored procedure over either the SQL Server connection (DBWork)
''' or the OleDb connection (ACCWork). Each load buffers every row, then turns each row into a user
''' through GetObject or GetObjectUndecrypted, which decrypt fields, copy this collection's
''' connection, table and IO settings, and load the user's Nhom. The finished objects are then added
''' to the list. Save and Delete hand each stored object to its own Save or Delete. Errors are
''' reported in a message box, and a failing Function then returns False.
''' </summary>
Public Class BSColNguoiDung
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable


#Region "Defined Collection"
    ''' <summary>
    ''' Keyed store for the users. Enumeration, positional Item and the UI fill methods all follow
    ''' ascending key order, not insertion order.
    ''' </summary>
    Private mCol As SortedList
    ''' <summary>
    ''' Set and read only through IsSaveInput. InputData passes its own bIsSaveInput to the form
    ''' instead.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' When True, GetObject decrypts UserName and Description as well as Password. When False, only
    ''' Password is decrypted.
    ''' </summary>
    Private mvarIsCrytoUserName As Boolean
    ''' <summary>
    ''' Optional table name for each user's Nhom. Left as Nothing, the Nhom keeps whatever TableName
    ''' it already has.
    ''' </summary>
    Private mvarTableNameNhom As String

    ''' <summary>
    ''' Keys the entry by mObj.Count. Remove(BSNguoiDung) looks up the same key. SortedList rejects
    ''' a duplicate or Nothing key by throwing, so such an object is reported and not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSNguoiDung)
        Try

            mCol.Add(mObj.Count, mObj)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's key. It must be comparable with every key already in the list, or
    ''' SortedList throws and the object is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSNguoiDung, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The Boolean value is ignored; the overload only selects ID as the key. Two users with the
    ''' same ID cannot both be stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSNguoiDung, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Individual Get"

    ''' <summary>
    ''' Builds a user from a positional row without any decryption, so UserName, Password and
    ''' Description keep their stored form. Columns 0 to 7 are read, and DBNull becomes 0 or "". The
    ''' new object inherits this collection's connection, table, IO method and title before its Nhom
    ''' is loaded by ID.
    ''' </summary>
    Private Function GetObjectUndecrypted(ByRef mObj As BSNguoiDung, ByVal mRow As Object) As Boolean
        Try
            mObj = New BSNguoiDung
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            With mObj
                .ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
                .UserName = IIf(Not IsDBNull(mRow(1)), mRow(1), "")
                .Password = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
                .Description = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
                ' The Nhom ID must be set before the Nhom's connection and Load below, which read
                ' it.
                mObj.Nhom.ID = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
                .CapDo = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
                .OpenTime = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
                .CheckCode = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            End With
            mObj.Nhom.DBWork = Me.DBWork
            mObj.Nhom.DataIOMethod = Me.DataIOMethod
            If Not Me.TableNameNhom Is Nothing Then mObj.Nhom.TableName = Me.TableNameNhom
            mObj.Nhom.Load()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same mapping as GetObjectUndecrypted, with a DES decryption step using KEY_CRYT. Password is
    ''' always decrypted. UserName and Description are decrypted only when IsCrytoUserName is set. A
    ''' decryption failure is caught, reported, and the function returns False. The caller still
    ''' receives whatever mObj was built so far.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSNguoiDung, ByVal mRow As Object) As Boolean
        Try
            Dim tmpCrypto As BSSymmCrypto
            Dim tmpPwd As String, tmpUName As String, tmpDesc As String
            mObj = New BSNguoiDung
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            With mObj
                .ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)

                ' Raw values are held in locals so they can be decrypted or copied as they are,
                ' depending on the flag.
                tmpUName = IIf(Not IsDBNull(mRow(1)), mRow(1), "")
                tmpPwd = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
                tmpDesc = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
                tmpCrypto = New BSSymmCrypto
                tmpCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
                If Me.mvarIsCrytoUserName Then

                    mObj.UserName = tmpCrypto.Decrypting(tmpUName, KEY_CRYT)
                    mObj.Description = tmpCrypto.Decrypting(tmpDesc, KEY_CRYT)
                Else

                    mObj.UserName = tmpUName
                    mObj.Description = tmpDesc
                End If
                mObj.Password = tmpCrypto.Decrypting(tmpPwd, KEY_CRYT)

                mObj.Nhom.ID = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
                .CapDo = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
                .OpenTime = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
                .CheckCode = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            End With
            mObj.Nhom.DBWork = Me.DBWork
            mObj.Nhom.DataIOMethod = Me.DataIOMethod
            If Not Me.TableNameNhom Is Nothing Then mObj.Nhom.TableName = Me.TableNameNhom
            mObj.Nhom.Load()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb variant. It wires ACCWork instead of DBWork and reads only columns 0 to 5, so OpenTime
    ''' and CheckCode keep their defaults. The Nhom is loaded with Load(True).
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSNguoiDung, ByVal mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            Dim tmpCrypto As BSSymmCrypto
            Dim tmpPwd As String, tmpUName As String, tmpDesc As String
            mObj = New BSNguoiDung
            mObj.ACCWork = Me.ACCWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            With mObj
                .ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)

                tmpUName = IIf(Not IsDBNull(mRow(1)), mRow(1), "")
                tmpPwd = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
                tmpDesc = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
                tmpCrypto = New BSSymmCrypto
                tmpCrypto.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
                If Me.mvarIsCrytoUserName Then

                    mObj.UserName = tmpCrypto.Decrypting(tmpUName, KEY_CRYT)
                    mObj.Description = tmpCrypto.Decrypting(tmpDesc, KEY_CRYT)
                Else

                    mObj.UserName = tmpUName
                    mObj.Description = tmpDesc
                End If
                mObj.Password = tmpCrypto.Decrypting(tmpPwd, KEY_CRYT)

                mObj.Nhom.ID = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
                .CapDo = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            End With
            mObj.Nhom.ACCWork = Me.ACCWork
            mObj.Nhom.DataIOMethod = Me.DataIOMethod
            If Not Me.TableNameNhom Is Nothing Then mObj.Nhom.TableName = Me.TableNameNhom
            ' The True argument selects the Nhom's OleDb load path, matching the ACCWork
            ' connection given just above.
            mObj.Nhom.Load(True)
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "Collection Get"
    ''' <summary>
    ''' Appends every row of "&lt;TableName&gt;_Load_All" to the collection without clearing it
    ''' first. nUndecrypted 0, the default, decrypts fields. Any other value, such as 1, keeps them
    ''' as stored.
    ''' </summary>
    Public Function LoadAll(Optional ByVal nUndecrypted As Integer = 0) As Boolean
        Dim mCom As SqlCommand
        mCom = New SqlCommand
        Dim mRw As SqlDataReader
        Dim mStr As String
        Dim mAList As ArrayList
        Dim mObj As BSNguoiDung
        Dim oValues() As Object
        Dim Obj As Object
        ' The object created here is replaced by GetObject, which assigns a new instance through
        ' its ByRef parameter.
        mObj = New BSNguoiDung
        Try
            mStr = TableName & "_Load_All"
            mCom.CommandText = mStr
            ' The connection must already be open. ExecuteReader throws on a closed one, and that
            ' error is reported and turned into False.
            mCom.Connection = Me.DBWork
            mCom.CommandType = CommandType.StoredProcedure
            mRw = mCom.ExecuteReader
            mAList = New ArrayList
            ' All rows are copied out and the reader is closed before any object is built.
            ' Building a user loads its Nhom over the same DBWork connection, and SqlConnection
            ' allows only one open reader by default.
            While mRw.Read
                ' A fresh array per row is needed because GetValues writes into the array it is
                ' given. Reusing one array would leave every list entry pointing at the last row.
                ReDim oValues(mRw.FieldCount - 1)
                mRw.GetValues(oValues)
                mAList.Add(oValues)
                oValues = Nothing
            End While
            mRw.Close()
            For Each Obj In mAList
                If nUndecrypted = 0 Then
                    GetObject(mObj, Obj)
                Else
                    GetObjectUndecrypted(mObj, Obj)
                End If

                ' Added under mObj.Count. If two rows give the same Count, the second is reported
                ' as a duplicate and dropped, but loading continues.
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb version of LoadAll over ACCWork. It always decrypts and buffers rows for the same
    ''' reason as the SQL version.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim mCom As OleDbCommand
        mCom = New OleDbCommand
        Dim mRw As OleDbDataReader
        Dim mStr As String
        Dim mAList As ArrayList
        Dim mObj As BSNguoiDung
        Dim oValues() As Object
        Dim Obj As Object
        Try
            mStr = TableName & "_Load_All"
            mCom.CommandText = mStr
            mCom.Connection = Me.ACCWork
            mCom.CommandType = CommandType.StoredProcedure
            mRw = mCom.ExecuteReader
            mAList = New ArrayList
            While mRw.Read
                ReDim oValues(mRw.FieldCount - 1)
                mRw.GetValues(oValues)
                mAList.Add(oValues)
                oValues = Nothing
            End While
            mRw.Close()
            For Each Obj In mAList
                GetObject(mObj, Obj, True)
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "Updates"

#Region "Delete"
    ''' <summary>
    ''' Asks each stored user to delete itself, choosing Delete(True) for ViaStore and Delete() for
    ''' ViaCode. Objects with any other IO method are skipped. The list is cleared only after the
    ''' loop finishes, since it cannot change while the enumerator is in use. An exception stops the
    ''' loop and leaves the list intact.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BSNguoiDung
            Dim iEnum As IDictionaryEnumerator
            iEnum = mCol.GetEnumerator
            While iEnum.MoveNext
                mObj = CType(iEnum.Value, BSNguoiDung)
                If mObj.DataIOMethod = BNHDatabeseIOMethod.ViaStore Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.ViaCode Then
                    mObj.Delete()
                End If
            End While
            RemoveAll()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "Save"
    ''' <summary>
    ''' Saves every user by the method its DataIOMethod selects, in key order. The first exception
    ''' stops the loop, so later users stay unsaved and the result is False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BSNguoiDung
            Dim iEnum As IDictionaryEnumerator
            iEnum = mCol.GetEnumerator
            While iEnum.MoveNext
                mObj = CType(iEnum.Value, BSNguoiDung)
                If mObj.DataIOMethod = BNHDatabeseIOMethod.ViaStore Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.ViaCode Then
                    mObj.Save()
                End If
            End While
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#End Region

#Region "Properties"
    Public Property IsCrytoUserName() As Boolean
        Get
            Return mvarIsCrytoUserName
        End Get
        Set(ByVal value As Boolean)
            mvarIsCrytoUserName = value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property

    Public Property TableNameNhom() As String
        Get
            Return mvarTableNameNhom
        End Get
        Set(ByVal value As String)
            mvarTableNameNhom = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up an entry by key. A missing key gives Nothing from SortedList, not an error. An
    ''' Integer argument binds to the positional overload below, so an integer key must be passed
    ''' typed as Object.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BSNguoiDung
        Get
            Dim mObj As BSNguoiDung
            Try
                mObj = CType(mCol.Item(vntIndexKey), BSNguoiDung)
            Catch Exp As Exception
                MessageBox.Show(Exp.Message)
            End Try
            Return mObj
        End Get
    End Property
    ''' <summary>
    ''' Positional access in sorted key order, from 0 to Count - 1. An out-of-range index is
    ''' reported and returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BSNguoiDung
        Get
            Dim mObj As BSNguoiDung
            Try
                mObj = CType(mCol.GetByIndex(nPos), BSNguoiDung)
            Catch Exp As Exception
                MessageBox.Show(Exp.Message)
            End Try
            Return mObj
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count()
        End Get
    End Property
#End Region

#Region "Functions & Subs"
    ''' <summary>
    ''' Yields the stored BSNguoiDung values, not key/value pairs, which is what lets For Each Me
    ''' work in Save(IsAccess).
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Removes by mObj.Count, so it only finds objects stored through the single-argument Add. A
    ''' missing key is silently ignored by SortedList.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BSNguoiDung)
        mCol.Remove(mObj.Count())
    End Sub
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub New()
        mCol = New SortedList
        TableName = "BS_DMUC_NguoiDung"
    End Sub
    ''' <summary>
    ''' The default table name is set first and then replaced by Table.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mCol = New SortedList
        TableName = "BS_DMUC_NguoiDung"
        TableName = Table
    End Sub

#Region "InputData"
    ''' <summary>
    ''' Opens frmNguoiDung modally for entering one new user. The form gets this collection as Col
    ''' and a fresh BSNguoiDung sharing this table name and DBWork. The object is bound to the
    ''' form's controls before PrepareControls and ShowObject run. Returns True only when the dialog
    ''' closes with OK.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As frmNguoiDung = New frmNguoiDung
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BSNguoiDung(Me.TableName) With {.DBWork = DBWork}
                .mObject.SetControlToObject(frm)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .mObject.ShowObject()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                Else
                    .InputData = False
                End If
            End With
            ' The result is read from the form before it is disposed, because the form's state is
            ' unavailable afterwards.
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
#End Region

#Region "ShowList"
    ''' <summary>
    ''' Clearing the sorter makes the ListView keep rows in the order they are added: the optional
    ''' "Add New..." row first, then users in key order. Drawing each row is left to each user's
    ''' ShowToListView.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
        Dim tmpItem As System.Windows.Forms.ListViewItem
        Dim mObj As BSNguoiDung
        Dim i As Integer
        If AddItem = True Then
            tmpItem = New System.Windows.Forms.ListViewItem
            tmpItem.Text = "Add New..."
            tmpItem.Tag = ADD_NEW_ITEM
            Lv.Items.Add(tmpItem)
            ' Adds one empty subitem per column so the bold placeholder row has a cell under every
            ' column header.
            For i = 1 To Lv.Columns.Count
                tmpItem.SubItems.Add("")
            Next
            tmpItem.Font = New Font(tmpItem.Font, tmpItem.Font.Style Or System.Drawing.FontStyle.Bold)
        End If

        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next
    End Function
#End Region

#Region "ShowToCombo"
    ''' <summary>
    ''' Clears the combo, then adds the BSNguoiDung objects themselves, so the selected item can be
    ''' cast back to a user. The visible text comes from the object's ToString.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim mObj As BSNguoiDung
        Try
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show((exp.ToString), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
#End Region

#Region "API ACCESS"
    ''' <summary>
    ''' Saves each user through its Save(IsAccess), in key order. The first exception stops the
    ''' remaining saves and makes the result False.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mObj As BSNguoiDung
        Try
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next
            Save = True
        Catch Exp As Exception
            MessageBox.Show(Exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loops over a snapshot of the values, because Remove changes mCol and would break a live
    ''' enumeration. Each user is deleted and then removed under its Count key, so a user whose
    ''' delete throws stays in the list along with all later ones.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mObj As BSNguoiDung
        Try
            For Each mObj In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
                Me.Remove(mObj)
            Next
            Delete = True
        Catch Exp As Exception
            MessageBox.Show(Exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "UpdateData"
    ''' <summary>
    ''' Opens the list form non-modally, as an MDI child when frmMDI is given. The form receives
    ''' this collection, the group collection and the logged-in user, and fills itself before being
    ''' shown. Any edits happen in that form after this call returns.
    ''' </summary>
    Public Overridable Function UpdateData(ByRef mObjLogin As BSNguoiDung, ByRef mColNhom As BSColNhom, Optional ByRef frmMDI As Form = Nothing) As Boolean
        Dim mfrm As frmListviewBS
        Try
            mfrm = New frmListviewBS
            With mfrm
                If Not frmMDI Is Nothing Then .MdiParent = frmMDI
                .TypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNguoiDung
                .mColNhom = mColNhom
                .mColNguoiDung = Me
                .UserLogin = mObjLogin
                .ShowCollectionToListview(True)
                .Show()
            End With
        Catch Exp As Exception
            MessageBox.Show(Exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "LoadByNhom"
    Public Overridable Function LoadByNhom(ByRef Nhom As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim mCom As OleDbCommand
        mCom = New OleDbCommand
        Dim mRw As OleDbDataReader
        Dim mStr As String
        Dim mAList As ArrayList
        Dim mObj As BSNguoiDung
        Dim oValues() As Object
        Dim Obj As Object
        Try
            mStr = TableName & "_Load_ByNhom"
            mCom.CommandText = mStr
            mCom.Connection = Me.ACCWork
            ' OleDb passes parameters by position, not by name, so the stored procedure's first
            ' parameter receives Nhom.
            mCom.Parameters.AddWithValue("@mvarNhom", Nhom)
            mCom.CommandType = CommandType.StoredProcedure
            mRw = mCom.ExecuteReader
            mAList = New ArrayList
            While mRw.Read
                ReDim oValues(mRw.FieldCount - 1)
                mRw.GetValues(oValues)
                mAList.Add(oValues)
                oValues = Nothing
            End While
            mRw.Close()
            For Each Obj In mAList
                GetObject(mObj, Obj, True)
                Add(mObj)
                mObj = Nothing
            Next
            mCom = Nothing
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overridable Function LoadByNhom(ByRef Nhom As Integer) As Boolean
        Dim mCom As SqlCommand
        mCom = New SqlCommand
        Dim mRw As SqlDataReader
        Dim mStr As String
        Dim mAList As ArrayList
        Dim mObj As BSNguoiDung
        Dim oValues() As Object
        Dim Obj As Object
        Try
            mStr = TableName & "_Load_ByNhom"
            mCom.CommandText = mStr
            mCom.Connection = Me.DBWork
            mCom.Parameters.AddWithValue("@mvarNhom", Nhom)
            mCom.CommandType = CommandType.StoredProcedure
            mRw = mCom.ExecuteReader
            mAList = New ArrayList
            While mRw.Read
                ReDim oValues(mRw.FieldCount - 1)
                mRw.GetValues(oValues)
                mAList.Add(oValues)
                oValues = Nothing
            End While
            mRw.Close()
            For Each Obj In mAList
                GetObject(mObj, Obj)
                Add(mObj)
                mObj = Nothing
            Next
            mCom = Nothing
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

End Class
