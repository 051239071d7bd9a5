Imports BLData60
Imports PRINOVO

''' <summary>
''' A keyed, sorted collection of BSTheoDoiHanhDong records. Most methods report errors in a
''' message box and return False instead of throwing.
''' </summary>
Public Class BSColTheoDoiHanhDong
    Inherits BNHBaseDataClass        ' Inherits for DataIO
    Implements IEnumerable

#Region "Collection properties"
    ' The collection
    Private mCol As New SortedList
    ' Column miêu tả input data active (custom in this class)
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

#End Region

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Private mvarTableNameParent As String
    Public Property TableNameParent() As String
        Get
            Return mvarTableNameParent
        End Get
        Set(ByVal Value As String)
            mvarTableNameParent = Value
        End Set
    End Property
    Public Sub Add(ByRef mObj As BSTheoDoiHanhDong)
        '-----------------------------
        'create a new object
        Try
            ' The key is the object's creation number (its Count), so objects added through this
            ' overload enumerate in the order they were made, and a removal frees no key.
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Add(ByRef mObj As BSTheoDoiHanhDong, ByRef Key As Object)
        '-----------------------------
        'create a new object
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The value of KeyID is never read. Passing any Boolean only selects this overload, which
    ''' keys the object by its ID. A second object with the same ID is rejected with a message,
    ''' and all keys in one collection must be of mutually comparable types for SortedList to
    ''' order them.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSTheoDoiHanhDong, ByRef KeyID As Boolean)
        '-----------------------------
        'create a new object
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills mObj from one row using the OLE DB connection ACCWork. The value of IsAccess is
    ''' not read; it only selects this overload. Returns True once the object and its parent are
    ''' filled. On an exception the message is shown, False is returned, and mObj keeps whatever
    ''' had been assigned before the failure.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSTheoDoiHanhDong, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        '-----------------------------
        'create a new object
        Try
            mObj = New BSTheoDoiHanhDong
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title        ' in class BNHBaseDataClass
            ' ReportFileName is copied only when it has been set. Otherwise each object keeps
            ' its own default.
            If ReportFileName Is Nothing = False Then
                mObj.ReportFileName = ReportFileName
            End If
            ' Row columns are read by position, so every stored procedure used by the loaders
            ' must return ID, parent ID, TableID, ActionID, ObjectID and NgayThang in that
            ' order. A NULL column becomes 0.
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent.ID = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.TableID = IIf(IsDBNull(mRow(2)) = False, mRow(2), 0)
            mObj.ActionID = IIf(IsDBNull(mRow(3)) = False, mRow(3), 0)
            mObj.ObjectID = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.NgayThang = IIf(IsDBNull(mRow(5)) = False, mRow(5), 0)


            ' The parent gets the same connection, IO method and, if set, TableNameParent
            ' before Load is called, so it is fully configured at the moment it loads. Each
            ' record therefore costs one extra parent load.
            mObj.Parent.ACCWork = ACCWork
            mObj.Parent.DataIOMethod = Me.DataIOMethod
            ' Without TableNameParent the parent keeps its own default table name.
            If TableNameParent Is Nothing = False Then
                mObj.Parent.TableName = TableNameParent
            End If
            mObj.Parent.Load(True)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fills mObj from one row using the SQL Server connection DBWork, then loads its parent
    ''' through the same connection. The result follows the same rules as the OLE DB overload.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSTheoDoiHanhDong, ByRef mRow As Object) As Boolean
        '-----------------------------
        'create a new object
        Try
            mObj = New BSTheoDoiHanhDong
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title        ' in class BNHBaseDataClass
            If ReportFileName Is Nothing = False Then
                mObj.ReportFileName = ReportFileName
            End If
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent.ID = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.TableID = IIf(IsDBNull(mRow(2)) = False, mRow(2), 0)
            mObj.ActionID = IIf(IsDBNull(mRow(3)) = False, mRow(3), 0)
            mObj.ObjectID = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.NgayThang = IIf(IsDBNull(mRow(5)) = False, mRow(5), 0)

            mObj.Parent.DBWork = DBWork
            mObj.Parent.DataIOMethod = Me.DataIOMethod
            If TableNameParent Is Nothing = False Then
                mObj.Parent.TableName = TableNameParent
            End If
            mObj.Parent.Load()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends every record to the collection and does not clear it first, so calling a loader
    ''' twice gives duplicate entries under new Count keys. DBWork must be an open
    ''' SqlConnection, since ExecuteReader requires one. Errors are shown in a message box and
    ''' False is returned.
    ''' </summary>
    Public Function LoadAll() As Boolean
        ' Danh cho su dung DB kieu truyen thong - Disconnect mode
        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim CommandLoadAll As String
        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadAll = Me.TableName + "_Load_All"
            cmd.CommandText = CommandLoadAll
            cmd.Connection = Me.DBWork

            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ' A fresh array is needed for every row because rows keeps a reference to it.
                ' Reusing one array would leave every entry holding the values of the last row
                ' read.
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            ' All rows are copied out and the reader is closed before any object is built,
            ' because GetObject calls Parent.Load on this same DBWork connection, and a
            ' connection cannot run another command while a data reader is still open on it.
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The value of IsAccess is not read. It only selects the OLE DB path through ACCWork.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        ' Danh cho su dung DB kieu truyen thong - Disconnect mode
        Dim cmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim CommandLoadAll As String
        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadAll = Me.TableName + "_Load_All"
            cmd.CommandText = CommandLoadAll
            cmd.Connection = Me.ACCWork

            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row, True)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean

        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim CommandLoadByParent As String

        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadByParent = Me.TableName & "_Load_ByParent"
            cmd.CommandText = CommandLoadByParent
            cmd.Connection = Me.DBWork
            cmd.Parameters.Add("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean

        Dim cmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim CommandLoadByParent As String

        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadByParent = Me.TableName & "_Load_ByParent"
            cmd.CommandText = CommandLoadByParent
            cmd.Connection = Me.ACCWork
            ' OLE DB passes stored-procedure parameters by position, not by name, so the order
            ' of Parameters.Add calls must match the procedure's parameter order.
            cmd.Parameters.Add("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row, True)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Delete() As Boolean

        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Delete all objects in this collection
            Dim mEnumerator As IDictionaryEnumerator
            mEnumerator = mCol.GetEnumerator()
            While mEnumerator.MoveNext()
                mObj = mEnumerator.Value
                ' Only objects kept in Access or SQL Server are deleted from the database. Any
                ' other object is skipped there but still removed from the collection by
                ' RemoveAll below.
                If mObj.DataIOMethod = BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_MDB Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_SQLSERVER Then
                    mObj.Delete()
                End If
            End While
            ' Remove all object in this collection
            Me.RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean

        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Save all objects in collection
            Dim mEnumerator As IDictionaryEnumerator
            mEnumerator = mCol.GetEnumerator()
            While mEnumerator.MoveNext()
                mObj = mEnumerator.Value
                ' Objects kept in neither Access nor SQL Server are left unsaved, with no
                ' message shown.
                If mObj.DataIOMethod = BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_MDB Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_SQLSERVER Then
                    mObj.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#Region "Collection methods"
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BSTheoDoiHanhDong
        Get
            Try
                ' used when referencing an element in the collection
                ' vntIndexKey contains either the Index or Key to the collection,
                ' this is why it is declared as a Variant
                ' Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' An Integer argument binds here: the zero-based position in key order. One past the end is
    ''' refused with a message.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BSTheoDoiHanhDong
        Get
            Try
                ' used when referencing an element in the collection
                ' vntIndexKey contains either the Index or Key to the collection,
                ' this is why it is declared as a Variant
                ' Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
                Item = mCol.GetByIndex(nPos)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            ' used when retrieving the number of elements in the
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Enumerates values in key order, which is insertion order only for Count-keyed entries.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' this property is intended to support For...Each syntax
        ' Syntax: For Each foo In x
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function
    ''' <summary>
    ''' The lookup is by mObj.ID, so this finds only objects added through the ID-keyed Add.
    ''' SortedList.Remove does nothing when the key is absent. Because the parameter is typed,
    ''' passing a BSTheoDoiHanhDong always chooses this overload over Remove(Key).
    ''' </summary>
    Public Sub Remove(ByRef mObj As BSTheoDoiHanhDong)
        ' used when removing an element from the collection
        ' vntIndexKey contains either the Index or Key, which is why
        ' it is declared as a Variant
        ' Syntax: x.Remove(xyz)
        mCol.Remove(mObj.ID)
    End Sub
    Public Sub Remove(ByRef Key As Object)
        ' used when removing an element from the collection
        ' vntIndexKey contains either the Index or Key, which is why
        ' it is declared as a Variant
        ' Syntax: x.Remove(xyz)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


    Public Sub New()
        MyBase.New()
        '--------------------------------------------
        ' Note: value for mvarTableName was declared in class BNHBaseDataClass
        Me.TableName = "BS_DATA_TheoDoiHoatDong"

    End Sub
    ''' <summary>
    ''' Table replaces the default table name. TableName is also the prefix for the
    ''' stored-procedure names that the loaders build from it.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        '--------------------------------------------
        ' Note: value for mvarTableName was declared in class BNHBaseDataClass
        Me.TableName = "BS_DATA_TheoDoiHoatDong"
        Me.TableName = Table
    End Sub
    ''' <summary>
    ''' Returns True only when the form closes with OK. Cancel, closing the form, or an
    ''' exception all give False.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        '------------------------------------------------------------
        ' Input individual data for this collection
        '   Input so luong tung phan tu mot
        '   Neu bam nut Cancel, giu y nghia la nguoi dung khong muon so luong nay
        '   tuc la tong input data la khong thanh cong -> return = False
        '   Nguoc lai neu bam nut OK thi la thanh cong -> return = True
        '------------------------------------------------------------
        Dim mFrm As New frmTheoDoiHoatDong
        Try
            With mFrm
                ' Set properties of form
                .InputData = True
                ' Set default value of IsSaveInput
                '   Nếu hàm được gọi với giá trị tham số bỏ trống thì giá trị tham số
                '   bIsSaveInput = cái gì của .mIsSaveInput
                .IsSaveInput = bIsSaveInput
                ' Col and mObject must be set before PrepareControls and ShowObject, which run
                ' against them.
                .Col = Me
                ' Create a new object
                .mObject = New BSTheoDoiHanhDong(Me.TableName)
                .mObject.SetControlToObject(mFrm)

                ' A blank or whitespace-only caption keeps the form's own title.
                If Trim(frmCaption) = "" = False Then
                    .Text = frmCaption
                End If

                ' Prepare data for comboboxes
                '   There are three place to set:
                '       - Prepare fist
                '       - After that, call mObject.ShowObject
                '       - Finally, it is optional where user click Add New
                ' This is place 1
                .PrepareControls()

                ' Show properties of this class to controls of form
                .mObject.ShowObject()

                ' Show form
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    .InputData = True
                Else
                    .InputData = False
                End If
            End With
            ' The result is read from the form before it is disposed.
            InputData = mFrm.InputData

            ' Release resource
            mFrm.Dispose()
            mFrm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
    ''' <summary>
    ''' Clearing the sorter first keeps rows in collection order, because a ListView with a
    ''' sorter reorders items as they are added.
    ''' </summary>
    Public Overridable Function ShowToListView(ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Lv Is Nothing = False Then
            Lv.ListViewItemSorter = Nothing
        End If
        If AddItem = True Then
            Dim i As Integer
            Dim mLv As New ListViewItem
            mLv.Text = "Add New..."
            ' The Tag marks this row as the add-new entry rather than a record.
            mLv.Tag = ADD_NEW_ITEM
            Lv.Items.Add(mLv)
            ' The item already holds one subitem for its text, so this gives Columns.Count + 1
            ' subitems in total. For example, 3 columns give 4 subitems, all blank except the
            ' first.
            For i = 1 To Lv.Columns.Count
                mLv.SubItems.Add("")
            Next
            mLv.Font = New Font(mLv.Font, mLv.Font.Style Or FontStyle.Bold)
        End If

        Dim mObj As BSTheoDoiHanhDong
        For Each mObj In Me.mCol.Values
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next

    End Function
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        ' Purpose: Show data of this collection to ComboBox
        ' Copy object without checking AddNew

        Try
            Dim mObj As BSTheoDoiHanhDong
            ' The box is cleared first so repeated calls do not duplicate entries. The objects
            ' themselves are added, so each one is displayed through its ToString unless
            ' DisplayMember is set.
            cbShow.Items.Clear()

            For Each mObj In Me.mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub RemoveAll()
        ' Xoa tat ca phan tu cua collection
        Me.mCol.Clear()
    End Sub
    ''' <summary>
    ''' The IsAccess flag is passed to every object regardless of its DataIOMethod.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObj As BSTheoDoiHanhDong In Me
                mObj.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObj As BSTheoDoiHanhDong In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
                mCol.RemoveAt(mCol.IndexOfValue(mObj))
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean

        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim CommandLoadByNgayThang As String

        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadByNgayThang = Me.TableName & "_Load_ByNgayThang"
            cmd.CommandText = CommandLoadByNgayThang
            cmd.Connection = Me.DBWork
            cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByNgayThangVaHanhDong(ByRef nActionID As Integer, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean

        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim CommandLoadByNgayThangVaHanhDong As String

        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadByNgayThangVaHanhDong = "BS_DATA_TheoDoiHoatDong_Load_ByNgayThangActionID"
            cmd.CommandText = CommandLoadByNgayThangVaHanhDong
            cmd.Connection = Me.DBWork
            cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            cmd.Parameters.Add("@mvarActionID", nActionID)
            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByNgayThangVaObjectID(ByRef nObjectID As Integer, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean

        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim CommandLoadByNgayThangVaObjectID As String

        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadByNgayThangVaObjectID = "BS_DATA_TheoDoiHoatDong_Load_ByNgayThangObjectID"
            cmd.CommandText = CommandLoadByNgayThangVaObjectID
            cmd.Connection = Me.DBWork
            cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            cmd.Parameters.Add("@mvarObjectID", nObjectID)
            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByObjectID(ByRef nObjectID As Integer) As Boolean

        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim CommandLoadByObjectID As String

        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadByObjectID = "BS_DATA_TheoDoiHoatDong_Load_ByObjectID"
            cmd.CommandText = CommandLoadByObjectID
            cmd.Connection = Me.DBWork
            cmd.Parameters.Add("@mvarObjectID", nObjectID)
            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByActiontID(ByRef nActiontID As Integer) As Boolean

        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim CommandLoadByActiontID As String

        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadByActiontID = "BS_DATA_TheoDoiHoatDong_Load_ByActionID"
            cmd.CommandText = CommandLoadByActiontID
            cmd.Connection = Me.DBWork
            cmd.Parameters.Add("@mvarActionID", nActiontID)
            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByNgayThangVaUser(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef mvarUserID As Integer) As Boolean

        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim CommandLoadByNgayThangVaUser As String

        Dim row As Object
        Dim rows As ArrayList
        Dim mRecord() As Object
        Dim mObj As BSTheoDoiHanhDong

        Try
            ' Get data from DBServer to collection
            CommandLoadByNgayThangVaUser = Me.TableName & "_Load_ByNgayThangVaUser"
            cmd.CommandText = CommandLoadByNgayThangVaUser
            cmd.Connection = Me.DBWork
            cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            cmd.Parameters.Add("@mvarUserID", mvarUserID)
            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader

            ' Read data to rows (ArrayList)
            rows = New ArrayList
            Do While reader.Read
                ReDim mRecord(reader.FieldCount - 1)
                reader.GetValues(mRecord)
                rows.Add(mRecord)
                mRecord = Nothing
            Loop
            reader.Close()

            ' Get data from rows to object and add to collection
            For Each row In rows

                Me.GetObject(mObj, row)
                Me.Add(mObj)
                mObj = Nothing

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
