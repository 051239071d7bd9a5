' Holds exchange-rate records of type BLTheoDoiTyGia in a SortedList, keyed by generated integers,
' by caller keys or by record ID, and loads, saves, deletes and displays them as a group. The Load
' methods run a stored procedure named from TableName and buffer every row. They then build each
' record through GetObject, which copies the shared connection, IO method and table names onto the
' record and its two currency objects and loads those currencies. SQL Server paths use DBWork. In
' GetObject and the Load overloads the IsAccess flag is never read and only selects the OleDb path
' over ACCWork. Save and Delete hand the work to each record, and Delete then empties the list.
Option Strict Off
Option Explicit On
Imports BLData60
Public Class BLColTheoDoiTyGia
	Inherits BLData60.BNHBaseDataClass
	Implements Collections.IEnumerable

	''' <summary>
	''' Every record lives here, and the SortedList orders entries by key, so enumeration,
	''' positional Item and the list and combo displays all follow key order.
	''' </summary>
	Dim mCol As Collections.SortedList = New Collections.SortedList
	Dim mvarIsSaveInput As Boolean

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
	Dim mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
	Dim mvarTableNameCurrency1 As String
    ''' <summary>
    ''' When left Nothing, GetObject keeps each currency object's own table name.
    ''' </summary>
    Public Property TableNameCurrency1() As String
        Get
            TableNameCurrency1 = mvarTableNameCurrency1
        End Get
        Set(ByVal Value As String)
            mvarTableNameCurrency1 = Value
        End Set
    End Property
	Dim mvarTableNameCurrency2 As String
    Public Property TableNameCurrency2() As String
        Get
            TableNameCurrency2 = mvarTableNameCurrency2
        End Get
        Set(ByVal Value As String)
            mvarTableNameCurrency2 = Value
        End Set
    End Property
	Public Sub Add(ByRef mObj As BLTheoDoiTyGia)
		Try
			' The key is one past the last key (0 for the first), so it is free after a removal too.
			mCol.Add(If(mCol.Count = 0, 0, mCol.GetKey(mCol.Count - 1) + 1), mObj)
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	''' <summary>
	''' The SortedList must be able to compare Key with the keys already present; a duplicate or
	''' Nothing key raises an error that is shown, and the record is not added.
	''' </summary>
	Public Sub Add(ByRef mObj As BLTheoDoiTyGia, ByRef Key As Object)
		Try
			mCol.Add(Key, mObj)
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	''' <summary>
	''' KeyID is never read; this overload just keys the record by its ID, which is the key
	''' Remove(mObj) later looks up. A second record with the same ID is refused with a message.
	''' </summary>
	Public Sub Add(ByRef mObj As BLTheoDoiTyGia, ByRef KeyID As Boolean)
		Try
			mCol.Add(mObj.ID, mObj)
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
    ''' <summary>
    ''' IsAccess is not read; this overload differs from the other only in using ACCWork and calling
    ''' each currency's Load with True.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BLTheoDoiTyGia, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
        ' The record is created before any field is read, so mObj is not Nothing even when a later
        ' step fails; the Load methods do not check the result, so such a record is still added
        ' after the message.
        mObj = New BLTheoDoiTyGia
        mObj.ACCWork = Me.ACCWork
        mObj.TableName = Me.TableName
        mObj.DataIOMethod = Me.DataIOMethod
        mObj.Title = Title
        ' ReportFileName is copied only when set, so an unset collection value leaves the record's
        ' own one.
        If Not Me.ReportFileName Is Nothing Then
            mObj.ReportFileName = Me.ReportFileName
        End If
            ' The procedure must return columns in this order: ID, date, first currency ID, second
            ' currency ID, rate, source. Null values become 0, the empty date, or "" for the source.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(1)), mRow(1), Nothing)
            mObj.Currency1.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.Currency2.ID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.GiaTri = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.NguonGoc = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.Currency1.ACCWork = Me.ACCWork
            mObj.Currency1.DataIOMethod = Me.DataIOMethod
        ' The table name overrides only when set; otherwise the currency keeps the table name it
        ' was built with.
        If Not TableNameCurrency1 Is Nothing Then
           mObj.Currency1.TableName = TableNameCurrency1
        End If
            ' Each currency gets its ID, connection, IO method and table before its Load call.
            mObj.Currency1.Load(True)
            mObj.Currency2.ACCWork = Me.ACCWork
            mObj.Currency2.DataIOMethod = Me.DataIOMethod
        If Not TableNameCurrency2 Is Nothing Then
           mObj.Currency2.TableName = TableNameCurrency2
        End If
            mObj.Currency2.Load(True)
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

	Private Function GetObject(ByRef mObj As BLTheoDoiTyGia, ByRef mRow As Object) As Boolean
        Try
        mObj = New BLTheoDoiTyGia
        mObj.DBWork = Me.DBWork
        mObj.TableName = Me.TableName
        mObj.DataIOMethod = Me.DataIOMethod
        mObj.Title = Title
        If Not Me.ReportFileName Is Nothing Then
            mObj.ReportFileName = Me.ReportFileName
        End If
            ' Worked example: the row (7, DBNull, 2, 5, 23500, DBNull) gives ID 7, NgayThang
            ' Nothing, currency IDs 2 and 5, GiaTri 23500 and an empty NguonGoc.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(1)), mRow(1), Nothing)
            mObj.Currency1.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.Currency2.ID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.GiaTri = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.NguonGoc = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.Currency1.DBWork = Me.DBWork
            mObj.Currency1.DataIOMethod = Me.DataIOMethod
        If Not TableNameCurrency1 Is Nothing Then
           mObj.Currency1.TableName = TableNameCurrency1
        End If
            ' Same steps as the OleDb overload, but on DBWork and with the no-argument Load of
            ' each currency.
            mObj.Currency1.Load()
            mObj.Currency2.DBWork = Me.DBWork
            mObj.Currency2.DataIOMethod = Me.DataIOMethod
        If Not TableNameCurrency2 Is Nothing Then
           mObj.Currency2.TableName = TableNameCurrency2
        End If
            mObj.Currency2.Load()
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
	End Function

	''' <summary>
	''' Loaded records are appended with new default keys and existing entries stay, so calling this
	''' twice keeps two copies of each row.
	''' </summary>
	Public Function LoadAll() As Boolean
		Dim mSQLCmd As New SqlClient.SqlCommand
		Dim mRead As SqlClient.SqlDataReader
		Dim vSp As String
        Dim mObj As BLTheoDoiTyGia
        Try
        ' With the default table this runs DATA_CHTheoDoiTyGia_Load_All.
        vSp = TableName & "_Load_All"
        mSQLCmd.CommandText = vSp
        mSQLCmd.Connection = DBWork
        mSQLCmd.CommandType = CommandType.StoredProcedure
        mRead = mSQLCmd.ExecuteReader()
        Dim mRow As Object
        Dim arr As Collections.ArrayList = New Collections.ArrayList
        Dim mValues() As Object
        Do While mRead.Read()
            ' ReDim makes a new array for every row, so each arr entry keeps its own values
            ' instead of all sharing one buffer.
            ReDim mValues(mRead.FieldCount - 1)
            mRead.GetValues(mValues)
            arr.Add(mValues)
            mValues = Nothing
        Loop
        ' The reader is closed before any record is built, so the currency loads in GetObject,
        ' which get this same connection, run with no reader still open on it.
        mRead.Close()
        For Each mRow In arr
            GetObject(mObj, mRow)
            ' Each record gets the next default key, one past the current last key.
            Me.Add(mObj)
            mObj = Nothing
        Next mRow
        Return True
        Catch ex As Exception
            ' If the reader was opened before the failure, it is closed here so the connection can
            ' be used again.
            If mRead IsNot Nothing Then mRead.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the same procedure name as the SQL Server overload, but against ACCWork through OleDb.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim mSQLCmd As New OleDb.OleDbCommand
        Dim mRead As OleDb.OleDbDataReader
        Dim vSp As String
        Dim mObj As BLTheoDoiTyGia
        Try
            vSp = TableName & "_Load_All"
            mSQLCmd.CommandText = vSp
            mSQLCmd.Connection = ACCWork
            mSQLCmd.CommandType = CommandType.StoredProcedure
            mRead = mSQLCmd.ExecuteReader()
            Dim mRow As Object
            Dim arr As Collections.ArrayList = New Collections.ArrayList
            Dim mValues() As Object
            Do While mRead.Read()
                ReDim mValues(mRead.FieldCount - 1)
                mRead.GetValues(mValues)
                arr.Add(mValues)
                mValues = Nothing
            Loop
            mRead.Close()
            For Each mRow In arr
                GetObject(mObj, mRow, True)
                Me.Add(mObj)
                mObj = Nothing
            Next mRow
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Both dates go to the procedure unchanged; the procedure decides which rows fall in the
    ''' range.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim mSQLCmd As New SqlClient.SqlCommand
        Dim mRead As SqlClient.SqlDataReader
        Dim vSp As String
        Dim mObj As BLTheoDoiTyGia
        Try
            vSp = TableName & "_Load_ByNgayThang"
            mSQLCmd.CommandText = vSp
            mSQLCmd.Connection = DBWork
            mSQLCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mSQLCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mSQLCmd.CommandType = CommandType.StoredProcedure
            mRead = mSQLCmd.ExecuteReader()
            Dim mRow As Object
            Dim arr As Collections.ArrayList = New Collections.ArrayList
            Dim mValues() As Object
            Do While mRead.Read()
                ReDim mValues(mRead.FieldCount - 1)
                mRead.GetValues(mValues)
                arr.Add(mValues)
                mValues = Nothing
            Loop
            mRead.Close()
            For Each mRow In arr
                GetObject(mObj, mRow)
                Me.Add(mObj)
                mObj = Nothing
            Next mRow
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim mSQLCmd As New OleDb.OleDbCommand
        Dim mRead As OleDb.OleDbDataReader
        Dim vSp As String
        Dim mObj As BLTheoDoiTyGia
        Try
            vSp = TableName & "_Load_ByNgayThang"
            mSQLCmd.CommandText = vSp
            mSQLCmd.Connection = ACCWork
            ' OleDb binds parameters by position, not by name, so NgayDau must stay before
            ' NgayCuoi.
            mSQLCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mSQLCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mSQLCmd.CommandType = CommandType.StoredProcedure
            mRead = mSQLCmd.ExecuteReader()
            Dim mRow As Object
            Dim arr As Collections.ArrayList = New Collections.ArrayList
            Dim mValues() As Object
            Do While mRead.Read()
                ReDim mValues(mRead.FieldCount - 1)
                mRead.GetValues(mValues)
                arr.Add(mValues)
                mValues = Nothing
            Loop
            mRead.Close()
            For Each mRow In arr
                GetObject(mObj, mRow, True)
                Me.Add(mObj)
                mObj = Nothing
            Next mRow
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

	''' <summary>
	''' Records with ExtendMethod delete through Delete(True), and those with StandardMethod through
	''' Delete(). A record with any other method is not deleted from the data yet is still dropped
	''' from the list.
	''' </summary>
	Public Overrides Function Delete() As Boolean
		Dim mObj As BLTheoDoiTyGia
        Try
            Dim myEnum As Collections.IDictionaryEnumerator = mCol.GetEnumerator
            While myEnum.MoveNext
                mObj = CType(myEnum.Value, BLTheoDoiTyGia)
                If mObj.DataIOMethod = BNHDatabeseIOMethod.ExtendMethod Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.StandardMethod Then
                    mObj.Delete()
                End If
            End While
            ' Clearing comes after the loop because changing the SortedList while its enumerator
            ' is in use makes MoveNext throw. If any record's Delete throws, this line is skipped
            ' and every entry stays.
            Me.RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
	End Function

	''' <summary>
	''' Uses the same per-record dispatch as Delete() but leaves the list unchanged. An exception
	''' stops the loop, so earlier records are saved and later ones are not.
	''' </summary>
	Public Overrides Function Save() As Boolean
		Dim mObj As BLTheoDoiTyGia
        Dim myEnum As Collections.IDictionaryEnumerator
        Try
            myEnum = mCol.GetEnumerator
            While myEnum.MoveNext
                mObj = CType(myEnum.Value, BLTheoDoiTyGia)
                If mObj.DataIOMethod = BNHDatabeseIOMethod.ExtendMethod Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.StandardMethod Then
                    mObj.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
	End Function

	''' <summary>
	''' Looks up by key, and a missing key gives Nothing with no message. An Integer argument binds
	''' to the positional overload instead: with keys 0, 1, 2 after key 1 is removed, Item(2) asks
	''' for position 2 and fails, while Item(CObj(2)) finds key 2 at position 1.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLTheoDoiTyGia
		Get
			'used when referencing an element in the collection
			'vntIndexKey contains the Key to the collection
			Try
				Item = CType(mCol.Item(vntIndexKey), BLTheoDoiTyGia)
			Catch ex As Exception
				System.Windows.Forms.MessageBox.Show(ex.Message)
			End Try
		End Get
	End Property

	''' <summary>
	''' The zero-based position in key order; one past the end is refused with a message.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal nPos As Integer) As BLTheoDoiTyGia
		Get
			'used when referencing an element in the collection
			Try
				' A negative position is refused the same way, and after the message the property
				' returns Nothing.
				Item = CType(mCol.GetByIndex(nPos), BLTheoDoiTyGia)
			Catch ex As Exception
				System.Windows.Forms.MessageBox.Show(ex.Message)
			End Try
		End Get
	End Property

	Public ReadOnly Property Count() As Integer
		Get
			Count = mCol.Count()
		End Get
	End Property

	''' <summary>
	''' Yields the records themselves, not key/value pairs, in key order; For Each over the
	''' collection, including in Save(IsAccess), goes through here.
	''' </summary>
	Public Function GetEnumerator() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
		'this property allows you to enumerate
		'this collection with the For...Each syntax
		GetEnumerator = mCol.Values.GetEnumerator
	End Function

	''' <summary>
	''' Looks up by the record's ID, so it finds the entry only when the record was keyed by ID;
	''' SortedList.Remove ignores a key it does not hold.
	''' </summary>
	Public Sub Remove(ByRef mObj As BLTheoDoiTyGia)
		mCol.Remove(mObj.ID)
	End Sub

	Public Sub Remove(ByRef Key As Object)
		'used when removing an element from the collection
		'Syntax: x.Remove(xyz)
		Try
			mCol.Remove(Key)
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Public Sub New()
		MyBase.New()
		' The default table name from which every stored procedure name is built.
		TableName = "DATA_CHTheoDoiTyGia"
	End Sub

	Public Sub New(ByVal Table As String)
		MyBase.New()
		TableName = "DATA_CHTheoDoiTyGia"
		' Table replaces the default, so the procedures become Table followed by _Load_All or
		' _Load_ByNgayThang.
		TableName = Table
	End Sub

	''' <summary>
	''' Opens the entry form in input mode for a new record of this table, with this collection and
	''' the currency list mColDVTT. Returns the form's InputData flag as it stands after the dialog
	''' closes.
	''' </summary>
	Public Overridable Function InputData(ByRef mColDVTT As BLData60.BLColIndex, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frmTheoDoiTyGia As New frmTheoDoiTyGia
        Try
            With frmTheoDoiTyGia
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BLTheoDoiTyGia(TableName)
                .ColDonViTienTe = mColDVTT
                .mObject.SetControlToObject(frmTheoDoiTyGia)
                ' A blank or all-space caption keeps the form's own title.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .mObject.ShowObject()
                .SetStatusControls()
                .ShowDialog()
                ' InputData was already True before the dialog opened, so the result is False only
                ' if the form cleared it; OK only sets it True again.
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If
            End With
            ' The flag is read before Dispose so it comes from the live form.
            InputData = frmTheoDoiTyGia.InputData
            frmTheoDoiTyGia.Dispose()
            frmTheoDoiTyGia = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
	End Function

	Public Function ShowToListView(ByVal Lv As Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
		' Clearing the item sorter keeps rows in the order they are added: the add-new row first,
		' then the records in key order.
		If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
        If AddItem Then
            Dim mLvl As New Windows.Forms.ListViewItem
            mLvl.Text = "<Add New...>"
            ' The tag string marks this row as the add-new entry rather than a record.
            mLvl.Tag = "ZENLETEC_ADDNEW"
            Lv.Items.Add(mLvl)
            Dim I As Integer
            ' A new item already holds one subitem for its text, so this loop leaves Columns.Count
            ' + 1 subitems; with 3 columns the row has 4, all but the first empty.
            For I = 1 To Lv.Columns.Count
                mLvl.SubItems.Add("")
            Next
            mLvl.Font = New Font(mLvl.Font, mLvl.Font.Style Or FontStyle.Bold)
        End If
        Dim mObj As BLTheoDoiTyGia
		For Each mObj In mCol.Values
			' Each record adds its own row through its ShowToListView.
			mObj.ShowToListView(Lv)
			mObj = Nothing
		Next mObj
	End Function

	Public Function ShowToComboBox(ByRef cbShow As Windows.Forms.ComboBox) As Boolean
        Try
            Dim mObj As BLTheoDoiTyGia
            ' The combo is cleared first and then gets the record objects themselves, so it shows
            ' each one's ToString text and SelectedItem returns the record.
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next mObj
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

	Public Sub RemoveAll()
		' Empties the list only; nothing is deleted from the data.
		mCol.Clear()
	End Sub

    ''' <summary>
    ''' Passes IsAccess on to each record's Save instead of choosing by the record's DataIOMethod as
    ''' Save() does. The first failure stops the loop after the earlier records are saved.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mObj As BLTheoDoiTyGia
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next mObj
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mObj As BLTheoDoiTyGia
            ' The values are copied into a new ArrayList so entries can be removed from mCol
            ' inside the loop. Each entry goes right after its own Delete, so a failure leaves
            ' that record and the later ones in the list.
            For Each mObj In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
                mCol.RemoveAt(mCol.IndexOfValue(mObj))
            Next mObj
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
