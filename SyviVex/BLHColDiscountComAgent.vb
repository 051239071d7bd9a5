' Keeps an in-memory set of BLHDiscountComAgent items sorted by key, and loads, saves, deletes and
' displays them. Each loader runs a stored procedure whose name is TableName plus a suffix. The
' SqlClient loaders use DBWork, and the overloads that take IsAccess use OleDb over ACCWork. A
' loader first copies every result row into its own object array and closes the reader. It then
' turns each row into an item with GetObject and files it with Add. GetObject passes the
' collection's connection, table name, IO method and title down to each item, and loads the item's
' ComAgent and NguoiDung sub-objects once the reader is closed. Errors are caught and shown in a
' message box, so callers see False or Nothing instead of an exception.
Option Strict Off
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports PRINOVO

Public Class BLHColDiscountComAgent
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Backing store for all items, keyed by whichever Add overload filed them. Enumeration, the
    ''' positional Item and every display method follow key order. SortedList throws on a duplicate
    ''' key or a Nothing key, and the Add overloads catch and report that.
    ''' </summary>
    Private mCol As New Collections.SortedList
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    ''' <summary>
    ''' When not Nothing, GetObject copies this onto every loaded item; when it is Nothing, items
    ''' keep their own report file name.
    ''' </summary>
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' When set, replaces the table name of each loaded item's ComAgent before that sub-object
    ''' loads; when Nothing, the ComAgent keeps its own default table.
    ''' </summary>
    Private mvarTableNameComAgent As String
    Public Property TableNameComAgent() As String
        Get
            TableNameComAgent = mvarTableNameComAgent
        End Get
        Set(ByVal Value As String)
            mvarTableNameComAgent = Value
        End Set
    End Property
    ''' <summary>
    ''' Same as TableNameComAgent, but applies to each item's NguoiDung sub-object.
    ''' </summary>
    Private mvarTableNameNguoiDung As String
    Public Property TableNameNguoiDung() As String
        Get
            TableNameNguoiDung = mvarTableNameNguoiDung
        End Get
        Set(ByVal Value As String)
            mvarTableNameNguoiDung = Value
        End Set
    End Property
    ''' <summary>
    ''' Files the item under its own Count value. Remove(mObj) looks items up by the same value, so
    ''' the two must stay in step. Every loader uses this overload, and a second item with an equal
    ''' Count is reported and not added.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BLHDiscountComAgent)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the caller's key as given. SortedList compares keys to keep its order, so keys of types
    ''' that cannot be compared with the existing keys make the insert fail.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BLHDiscountComAgent, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The value of KeyID is never read; passing any Boolean just selects keying by the item's ID.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BLHDiscountComAgent, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one item from a buffered row for the OleDb path; IsAccess only picks this overload
    ''' and its value is not read. mObj is replaced with the new instance before any column is read,
    ''' so if a later step fails the caller still holds a partly filled item and False is returned.
    ''' The row must list columns in this fixed order: ID, Parent, ComAgent ID, NgayThang, the five
    ''' discounts, NguoiDung ID, CapDo, TGTN, FlagType, Status, GhiChu, DayFrom, DayTo.
    ''' </summary>
    Private Overloads Function GetObject(ByRef mObj As BLHDiscountComAgent, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Dim mReturn As Boolean
        Try
            mObj = New BLHDiscountComAgent
            mObj.ACCWork = Me.ACCWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If

            ' DBNull columns become 0, or "" for GhiChu. For example, a row starting (5, DBNull,
            ' 12) gives ID 5, Parent 0 and ComAgent.ID 12. A row with fewer than 17 columns throws
            ' at the first missing index.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.ComAgent.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)

            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.DiscountFB = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.DiscountRoom = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.DiscountMiniBar = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.DiscountLaundry = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.DiscountOtherSerices = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.Status = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.GhiChu = IIf(Not IsDBNull(mRow(14)), mRow(14), "")
            mObj.DayFrom = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            mObj.DayTo = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)


            ' The connection, IO method and table name must be set before Load, and Load must
            ' follow the ComAgent.ID assignment above so it fetches the record that this row
            ' points to.
            mObj.ComAgent.ACCWork = Me.ACCWork
            mObj.ComAgent.DataIOMethod = Me.DataIOMethod
            If Me.TableNameComAgent IsNot Nothing Then
                mObj.ComAgent.TableName = Me.TableNameComAgent
            End If
            ' Load(True) is the Access/OleDb form that matches this overload; the SQL overload
            ' calls Load() instead.
            mObj.ComAgent.Load(True)

            mObj.NguoiDung.ACCWork = Me.ACCWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Me.TableNameNguoiDung IsNot Nothing Then
                mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            End If
            mObj.NguoiDung.Load(True)
            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' SQL Server counterpart of the overload above. It is identical except that it passes DBWork
    ''' rather than ACCWork and calls the sub-objects' parameterless Load.
    ''' </summary>
    Private Overloads Function GetObject(ByRef mObj As BLHDiscountComAgent, ByRef mRow As Object) As Boolean
        Dim mReturn As Boolean
        Try
            mObj = New BLHDiscountComAgent
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If

            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.ComAgent.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)

            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.DiscountFB = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.DiscountRoom = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.DiscountMiniBar = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.DiscountLaundry = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.DiscountOtherSerices = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.Status = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.GhiChu = IIf(Not IsDBNull(mRow(14)), mRow(14), "")
            mObj.DayFrom = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            mObj.DayTo = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)


            mObj.ComAgent.DBWork = Me.DBWork
            mObj.ComAgent.DataIOMethod = Me.DataIOMethod
            If Me.TableNameComAgent IsNot Nothing Then
                mObj.ComAgent.TableName = Me.TableNameComAgent
            End If
            mObj.ComAgent.Load()

            mObj.NguoiDung.DBWork = Me.DBWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Me.TableNameNguoiDung IsNot Nothing Then
                mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            End If
            mObj.NguoiDung.Load()
            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Runs TableName &amp; "_Load_All" over DBWork; with the default table name that is
    ''' DATA_CHDiscountComAgent_Load_All. The collection is not cleared first, so results are added
    ''' to any items already held.
    ''' </summary>
    Public Overloads Function LoadAll() As Boolean
        Dim mReturn As Boolean
        Dim mCommand As New SqlCommand
        Dim mReader As SqlDataReader
        Dim SQLCheck As String
        Dim mAryList As ArrayList
        Dim mRow() As Object
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            SQLCheck = Me.TableName & "_Load_All"
            mCommand.CommandText = SQLCheck
            mCommand.Connection = Me.DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader
            mAryList = New ArrayList
            Do While mReader.Read
                ' A new array is allocated for every row because the ArrayList stores a reference.
                ' Reusing one array would leave every entry pointing at the last row read.
                ReDim mRow(mReader.FieldCount - 1)
                mReader.GetValues(mRow)
                mAryList.Add(mRow)
                mRow = Nothing
            Loop
            ' The reader is closed before any item is built, so the sub-object loads inside
            ' GetObject run while no reader is open on the connection.
            mReader.Close()

            Dim mObj As Object
            For Each mObj In mAryList
                ' The Boolean result of GetObject is not checked; whatever instance it left in
                ' mDiscountComAgent is filed by its Count.
                GetObject(mDiscountComAgent, mObj)
                Add(mDiscountComAgent)
                mDiscountComAgent = Nothing
            Next

            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' OleDb version of LoadAll over ACCWork; the IsAccess value itself is never read.
    ''' </summary>
    Public Overloads Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim mReturn As Boolean
        Dim mCommand As New OleDbCommand
        Dim mReader As OleDbDataReader
        Dim SQLCheck As String
        Dim mAryList As ArrayList
        Dim mRow() As Object
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            SQLCheck = Me.TableName & "_Load_All"
            mCommand.CommandText = SQLCheck
            mCommand.Connection = Me.ACCWork
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader
            mAryList = New ArrayList
            Do While mReader.Read
                ReDim mRow(mReader.FieldCount - 1)
                mReader.GetValues(mRow)
                mAryList.Add(mRow)
                mRow = Nothing
            Loop
            mReader.Close()

            Dim mObj As Object
            For Each mObj In mAryList
                GetObject(mDiscountComAgent, mObj, True)
                Add(mDiscountComAgent)
                mDiscountComAgent = Nothing
            Next

            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' Returns a new collection holding the items whose Parent equals ParentID; for example,
    ''' ParentID 0 selects items whose Parent column was DBNull or 0. The matching objects
    ''' themselves are added rather than copies, so changes through either collection show in both.
    ''' The new collection gets only the default table name and no connection or title. No match
    ''' gives an empty collection; an exception gives Nothing.
    ''' </summary>
    Public Overloads Function FindAllChildrent(ByRef ParentID As Integer) As BLHColDiscountComAgent
        Dim mCoDiscountComAgent As BLHColDiscountComAgent
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            mCoDiscountComAgent = New BLHColDiscountComAgent
            For Each mDiscountComAgent In mCol.Values
                If mDiscountComAgent.Parent = ParentID Then
                    mCoDiscountComAgent.Add(mDiscountComAgent)
                End If
            Next
            FindAllChildrent = mCoDiscountComAgent
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim mReturn As Boolean
        Dim mCommand As New SqlCommand
        Dim mReader As SqlDataReader
        Dim SQLCheck As String
        Dim mAryList As ArrayList
        Dim mRow() As Object
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            SQLCheck = Me.TableName & "_Load_ByParent"
            mCommand.CommandText = SQLCheck
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarParent", Parent)
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader
            mAryList = New ArrayList
            Do While mReader.Read
                ReDim mRow(mReader.FieldCount - 1)
                mReader.GetValues(mRow)
                mAryList.Add(mRow)
                mRow = Nothing
            Loop
            mReader.Close()

            Dim mObj As Object
            For Each mObj In mAryList
                GetObject(mDiscountComAgent, mObj)
                Add(mDiscountComAgent)
                mDiscountComAgent = Nothing
            Next

            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' OleDb version of LoadByParent over ACCWork; the IsAccess value only selects this overload.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim mReturn As Boolean
        Dim mCommand As New OleDbCommand
        Dim mReader As OleDbDataReader
        Dim SQLCheck As String
        Dim mAryList As ArrayList
        Dim mRow() As Object
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            SQLCheck = Me.TableName & "_Load_ByParent"
            mCommand.CommandText = SQLCheck
            mCommand.Connection = Me.ACCWork
            mCommand.Parameters.AddWithValue("@mvarParent", Parent)
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader
            mAryList = New ArrayList
            Do While mReader.Read
                ReDim mRow(mReader.FieldCount - 1)
                mReader.GetValues(mRow)
                mAryList.Add(mRow)
                mRow = Nothing
            Loop
            mReader.Close()

            Dim mObj As Object
            For Each mObj In mAryList
                GetObject(mDiscountComAgent, mObj, True)
                Add(mDiscountComAgent)
                mDiscountComAgent = Nothing
            Next

            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    Public Function LoadByNgayThang(ByVal FlagType As Integer, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim mReturn As Boolean
        Dim mCommand As New SqlCommand
        Dim mReader As SqlDataReader
        Dim SQLCheck As String
        Dim mAryList As ArrayList
        Dim mRow() As Object
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            SQLCheck = Me.TableName & "_Load_ByNgayThang"
            mCommand.CommandText = SQLCheck
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mCommand.Parameters.AddWithValue("@mvarFlagType", FlagType)
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader
            mAryList = New ArrayList
            Do While mReader.Read
                ReDim mRow(mReader.FieldCount - 1)
                mReader.GetValues(mRow)
                mAryList.Add(mRow)
                mRow = Nothing
            Loop
            mReader.Close()

            Dim mObj As Object
            For Each mObj In mAryList
                GetObject(mDiscountComAgent, mObj)
                Add(mDiscountComAgent)
                mDiscountComAgent = Nothing
            Next

            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Date-range load over DBWork without a FlagType filter; the range bounds are passed to the
    ''' procedure as given.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim mReturn As Boolean
        Dim mCommand As New SqlCommand
        Dim mReader As SqlDataReader
        Dim SQLCheck As String
        Dim mAryList As ArrayList
        Dim mRow() As Object
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            SQLCheck = Me.TableName & "_Load_ByNgayThang"
            mCommand.CommandText = SQLCheck
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader
            mAryList = New ArrayList
            Do While mReader.Read
                ReDim mRow(mReader.FieldCount - 1)
                mReader.GetValues(mRow)
                mAryList.Add(mRow)
                mRow = Nothing
            Loop
            mReader.Close()

            Dim mObj As Object
            For Each mObj In mAryList
                GetObject(mDiscountComAgent, mObj)
                Add(mDiscountComAgent)
                mDiscountComAgent = Nothing
            Next

            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' OleDb form of the date-range load. OleDb binds parameters by position, so NgayDau must stay
    ''' ahead of NgayCuoi.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim mReturn As Boolean
        Dim mCommand As New OleDbCommand
        Dim mReader As OleDbDataReader
        Dim SQLCheck As String
        Dim mAryList As ArrayList
        Dim mRow() As Object
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            SQLCheck = Me.TableName & "_Load_ByNgayThang"
            mCommand.CommandText = SQLCheck
            mCommand.Connection = Me.ACCWork
            mCommand.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader
            mAryList = New ArrayList
            Do While mReader.Read
                ReDim mRow(mReader.FieldCount - 1)
                mReader.GetValues(mRow)
                mAryList.Add(mRow)
                mRow = Nothing
            Loop
            mReader.Close()

            Dim mObj As Object
            For Each mObj In mAryList
                GetObject(mDiscountComAgent, mObj, True)
                Add(mDiscountComAgent)
                mDiscountComAgent = Nothing
            Next

            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' Items marked SQL Server are deleted with Delete() and items marked MDB with Delete(True).
    ''' Items with any other DataIOMethod are not deleted from storage.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim mReturn As Boolean
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            Dim mEnum As IDictionaryEnumerator
            mEnum = mCol.GetEnumerator
            Do While mEnum.MoveNext
                mDiscountComAgent = mEnum.Value
                ' DataIOMethod is read from each item, not from the collection, so one collection
                ' can hold items bound for either store.
                If mDiscountComAgent.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_SQLSERVER Then
                    mDiscountComAgent.Delete()
                ElseIf mDiscountComAgent.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_MDB Then
                    mDiscountComAgent.Delete(True)
                End If
            Loop
            ' Clearing happens only after the loop, because removing items while the enumerator is
            ' live would invalidate it. Every item is dropped from memory, including those that
            ' matched neither branch and stayed in storage.
            Me.RemoveAll()
            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' Saves each item according to its own DataIOMethod and skips the rest; the collection is left
    ''' unchanged. An exception partway stops the loop, and items saved before it stay saved.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim mDiscountComAgent As BLHDiscountComAgent
        Dim mReturn As Boolean
        Try
            Dim mEnum As IDictionaryEnumerator
            mEnum = mCol.GetEnumerator
            Do While mEnum.MoveNext
                mDiscountComAgent = mEnum.Value
                If mDiscountComAgent.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_SQLSERVER Then
                    mDiscountComAgent.Save()
                ElseIf mDiscountComAgent.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_MDB Then
                    mDiscountComAgent.Save(True)
                End If
            Loop
            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' A key that is not present gives Nothing, not an error. An Integer argument binds to the
    ''' positional overload below, so to look up an Integer key it must be passed as Object, for
    ''' example Item(CObj(5)).
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLHDiscountComAgent
        Get
            Try
                Item = mCol(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End Get
    End Property
    ''' <summary>
    ''' Walks the items in key order and returns the nPos-th, counting from 0. With keys 3, 7 and
    ''' 10, Item(1) returns the item filed under 7. An out-of-range or negative position returns
    ''' Nothing. Each call walks from the start, so looping over positions costs quadratic time.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BLHDiscountComAgent
        Get
            Dim mCount As Integer
            Dim obj As BLHDiscountComAgent
            Dim mReturn As BLHDiscountComAgent
            Try
                For Each obj In Me
                    If mCount = nPos Then
                        mReturn = obj
                        Exit For
                    End If
                    mCount = mCount + 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Return mReturn
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property
    ''' <summary>
    ''' Yields the values only, in key order; For Each over the collection gives BLHDiscountComAgent
    ''' objects, not key/value pairs.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Removes the entry whose key equals mObj.Count. An item filed by ID or by a custom key is
    ''' only removed if that key happens to equal its Count. A missing key is ignored, and this
    ''' overload has no error handler.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BLHDiscountComAgent)
        mCol.Remove(mObj.Count)
    End Sub
    ''' <summary>
    ''' A BLHDiscountComAgent argument binds to the overload above, so this one is reached for keys
    ''' of any other type.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub New()
        MyBase.New()
        Me.TableName = MyTableName
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        ' The default is overwritten on the next line, so the final TableName is always the Table
        ' argument.
        Me.TableName = MyTableName
        Me.TableName = Table
    End Sub
    ''' <summary>
    ''' Default table name, used as the prefix of every TableName-based procedure name.
    ''' </summary>
    Const MyTableName As String = "DATA_CHDiscountComAgent"
    ''' <summary>
    ''' Opens frmDiscountComAgent as a modal editor over a new item with this collection's table,
    ''' DBWork and IO method. When a login user is given, it becomes the item's NguoiDung. The
    ''' form's InputData is set True before showing, so the return value is True unless the form
    ''' itself sets it False. The result is read before Dispose, because the form's state is gone
    ''' afterwards. A blank caption keeps the form's own title.
    ''' </summary>
    Public Overridable Overloads Function InputData(ByRef mCoKhachHang1 As BL05KhachHang1.BLColKhachHang1, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, Optional ByVal mObjLogin As BSNguoiDung = Nothing) As Boolean
        Dim frm As New frmDiscountComAgent
        Dim mReturn As Boolean
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .ColKhachHang1 = mCoKhachHang1
                .mObject = New BLHDiscountComAgent(Me.TableName)
                .mObject.DBWork = Me.DBWork
                .mObject.DataIOMethod = Me.DataIOMethod
                If mObjLogin IsNot Nothing Then
                    .mObject.NguoiDung = mObjLogin
                End If
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    .InputData = True
                End If
            End With
            mReturn = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            mReturn = False
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' Clearing the sorter keeps rows in the order they are added, which is key order. Existing
    ''' ListView rows are not cleared, so calling this twice lists each item twice. There is no
    ''' error handler, and AddItem with a Nothing ListView throws.
    ''' </summary>
    Public Overridable Overloads Function ShowToListView(ByRef Lv As System.Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Lv IsNot Nothing Then
            Lv.ListViewItemSorter = Nothing
        End If
        Dim mItem As ListViewItem
        Dim mDiscountComAgent As BLHDiscountComAgent
        Dim i As Integer
        Dim mReturn As Boolean
        If AddItem Then
            ' The "Add New..." row goes first and is told apart by its ZENLETEC_ADDNEW tag, not by
            ' its text.
            mItem = New ListViewItem
            mItem.Text = "Add New..."
            mItem.Tag = "ZENLETEC_ADDNEW"
            Lv.Items.Add(mItem)
            For i = 1 To Lv.Columns.Count
                mItem.SubItems.Add("")
            Next
            mItem.Font = New Font(mItem.Font, mItem.Font.Style Or FontStyle.Bold)
        End If
        ' Each item adds its own row, so the columns shown are decided by
        ' BLHDiscountComAgent.ShowToListView.
        For Each mDiscountComAgent In mCol.Values
            mDiscountComAgent.ShowToListView(Lv)
            mDiscountComAgent = Nothing
        Next
        mReturn = True
        Return mReturn
    End Function
    ''' <summary>
    ''' Replaces the combo's contents with the item objects themselves. The combo shows each item's
    ''' ToString, and SelectedItem returns the item object directly.
    ''' </summary>
    Public Overridable Overloads Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim mDiscountComAgent As BLHDiscountComAgent
        Dim mReturn As Boolean
        Try
            cbShow.Items.Clear()
            For Each mDiscountComAgent In mCol.Values
                cbShow.Items.Add(mDiscountComAgent)
                mDiscountComAgent = Nothing
            Next
            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' Empties the in-memory set only; nothing is deleted from storage.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Unlike Save(), passes the caller's IsAccess to every item whatever its own DataIOMethod
    ''' says, so all items go to one store.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mReturn As Boolean
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            For Each mDiscountComAgent In Me
                mDiscountComAgent.Save(IsAccess)
            Next
            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' Loops over a snapshot of the values because Remove changes mCol inside the loop; enumerating
    ''' mCol.Values directly would fail after the first removal. Each item is deleted with the
    ''' caller's IsAccess and then removed by its Count key. An exception leaves the items not yet
    ''' reached both stored and in memory.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mReturn As Boolean
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            For Each mDiscountComAgent In New ArrayList(mCol.Values)
                mDiscountComAgent.Delete(IsAccess)
                Remove(mDiscountComAgent)
            Next
            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
    ''' <summary>
    ''' The optional bold "&lt;Add New...&gt;" row is added before the data rows. Each item then
    ''' appends its own row, and existing grid rows are kept. On an exception the function returns
    ''' False.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef grid As Xceed.Grid.GridControl, Optional ByRef AddNew As Boolean = False) As Boolean
        Dim r As Xceed.Grid.DataRow
        Dim obj As BLHDiscountComAgent
        Try
            ' The bold "<Add New...>" row is added before the data rows and is marked by its
            ' ZENLETEC_ADDNEW tag.
            If AddNew Then
                r = grid.DataRows.AddNew
                r.Font = New Font(r.Font, r.Font.Style Or FontStyle.Bold)
                r.Cells(0).Value = "<Add New...>"
                r.Tag = "ZENLETEC_ADDNEW"
            End If
            For Each obj In Me
                obj.ShowToXceedGrid(grid)
            Next
            ShowToXceedGrid = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The procedure name is fixed rather than built from TableName, so a table passed to
    ''' New(Table) does not redirect this call. It sends the ComAgent ID, the day value and the
    ''' applied date, runs over DBWork only, and, like the other loaders, adds to the current items
    ''' without clearing them.
    ''' </summary>
    Public Function LoadByComAgentAndDayTrongKhoang(ByVal nIDComAgent As Integer, ByVal dDay As Integer, ByRef dDateAplied As Date) As Boolean
        Dim mReturn As Boolean
        Dim mCommand As New SqlCommand
        Dim mReader As SqlDataReader
        Dim SQLCheck As String
        Dim mAryList As ArrayList
        Dim mRow() As Object
        Dim mDiscountComAgent As BLHDiscountComAgent
        Try
            SQLCheck = "DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang_NgayApDung"
            mCommand.CommandText = SQLCheck
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarComAgent", nIDComAgent)
            mCommand.Parameters.AddWithValue("@mvarDay", dDay)
            mCommand.Parameters.AddWithValue("@mvarNgayApDung", dDateAplied)
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader
            mAryList = New ArrayList
            Do While mReader.Read
                ReDim mRow(mReader.FieldCount - 1)
                mReader.GetValues(mRow)
                mAryList.Add(mRow)
                mRow = Nothing
            Loop
            mReader.Close()

            Dim mObj As Object
            For Each mObj In mAryList
                GetObject(mDiscountComAgent, mObj)
                Add(mDiscountComAgent)
                mDiscountComAgent = Nothing
            Next

            mReturn = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mReturn
    End Function
End Class
