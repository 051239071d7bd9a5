' Keeps DATA_FOLogKeyCard_CLS records in a SortedList, so enumeration, Item by position and
' ShowToComboBox all follow key order. The Add overloads choose the key: the record's creation
' number, the current count, a given key or the record's ID, and a Remove call must match the key
' that was used. LoadRows builds a stored-procedure call with the record class's Command and
' Param. It turns each returned row into a new record through FillItem, which fills it with
' FillFrom and loads its user, and adds it by creation number. Save and Delete hand the work to
' each record.
Imports BLData60

Imports System.Windows.Forms

Public Class DATA_FOLogKeyCard_COLL
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Private m_IsSaveInput As Boolean

    Private m_NguoiDung As PRINOVO.BSNguoiDung
    Private m_ReportFileName As String
    ''' <summary>
    ''' When not empty, FillItem puts this table name on each loaded record's user before loading
    ''' it.
    ''' </summary>
    Private m_TableNameNguoiDung As String
    ''' <summary>
    ''' SortedList needs keys that compare with each other: a duplicate key, or an Integer key
    ''' beside a key of another type, makes Add throw, which AddUnder turns into a message box, and
    ''' the item is not added.
    ''' </summary>
    Private m_coll As SortedList

    Public Property IsSaveInput() As Boolean
        Get
            Return m_IsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            m_IsSaveInput = Value
        End Set
    End Property
    Public Property NguoiDung() As PRINOVO.BSNguoiDung
        Get
            Return m_NguoiDung
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            m_NguoiDung = Value
        End Set
    End Property

    Public Property ReportFileName() As String
        Get
            Return m_ReportFileName
        End Get
        Set(ByVal Value As String)
            m_ReportFileName = Value
        End Set
    End Property
    Public Property TableNameNguoiDung() As String
        Get
            Return m_TableNameNguoiDung
        End Get
        Set(ByVal Value As String)
            m_TableNameNguoiDung = Value
        End Set
    End Property

    Public Sub Add(ByRef mObj As DATA_FOLogKeyCard_CLS)
        ' Creation numbers never repeat, so this key cannot collide with another record's.
        AddUnder(mObj.Count, mObj)
    End Sub

    Private Sub AddUnder(ByVal Key As Object, ByVal mObj As DATA_FOLogKeyCard_CLS)
        Try
            m_coll.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Add(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef ColCount As Integer)
        ' Keys by the count before adding. With keys 0, 1 and 2, removing key 0 leaves a count of
        ' 2, which is already taken, so the next add fails with a message.
        AddUnder(m_coll.Count, mObj)
    End Sub

    Public Sub Add(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef Key As Object)
        AddUnder(Key, mObj)
    End Sub

    Public Sub Add(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef KeyID As Boolean)
        ' Unsaved records all have ID 0, so only one of them can be added this way.
        AddUnder(mObj.ID, mObj)
    End Sub

    Private Function LoadFromDataReaderByParent(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef o As Object, ByRef IsAccess As Boolean) As Boolean
        ' The Access item gets only ACCWork and the SQL Server item only DBWork; FillItem gives
        ' its user both.
        mObj = New DATA_FOLogKeyCard_CLS(TableName) With {.ACCWork = ACCWork, .DataIOMethod = DataIOMethod, .Title = Title}
        Return FillItem(mObj, o, True)
    End Function

    Private Function LoadFromDataReaderByParent(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef prg As Object) As Boolean
        mObj = New DATA_FOLogKeyCard_CLS(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .Title = Title}
        Return FillItem(mObj, prg, False)
    End Function

    ''' <summary>Fills a new item from one row (the record's column order), then loads its user.</summary>
    Private Function FillItem(ByVal mObj As DATA_FOLogKeyCard_CLS, ByVal row As Object(), ByVal IsAccess As Boolean) As Boolean
        Try
            If m_ReportFileName IsNot Nothing Then mObj.ReportFileName = m_ReportFileName
            mObj.FillFrom(row)
            With mObj.NguoiDung
                .DBWork = DBWork : .ACCWork = ACCWork : .DataIOMethod = DataIOMethod
                If m_TableNameNguoiDung <> "" Then .TableName = m_TableNameNguoiDung
                ' The result is the user's load result; LoadRows adds the item whatever it is.
                Return If(IsAccess, .Load(True), .Load())
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Runs TableName_Suffix and adds an item for each row; it does not clear the collection first.</summary>
    Private Function LoadRows(ByVal Suffix As String, ByVal IsAccess As Boolean, ParamArray NamesAndValues As Object()) As Boolean
        Try
            Dim cmd = DATA_FOLogKeyCard_CLS.Command(Me, Suffix, IsAccess)
            ' NamesAndValues holds name and value pairs, so it must have an even length; an odd
            ' one runs past the end and ends in the Catch.
            For i = 0 To NamesAndValues.Length - 1 Step 2
                DATA_FOLogKeyCard_CLS.Param(cmd, NamesAndValues(i), NamesAndValues(i + 1))
            Next
            For Each row In ReadRows(cmd)
                Dim mObj As DATA_FOLogKeyCard_CLS = Nothing
                If IsAccess Then LoadFromDataReaderByParent(mObj, row, True) Else LoadFromDataReaderByParent(mObj, row)
                ' Each new item has a fresh creation number, so loading the same rows twice gives
                ' two items per row rather than an error.
                Add(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Return LoadRows("_Load_All", False)
    End Function

    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Return LoadRows("_Load_All", True)
    End Function
    ''' <summary>
    ''' The result is a new collection with the default table and no connection, holding the same
    ''' record objects, not copies.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As DATA_FOLogKeyCard_COLL
        FindAllChildrent = New DATA_FOLogKeyCard_COLL
        For Each mObj As DATA_FOLogKeyCard_CLS In m_coll.Values
            If mObj.Parent = ParentID Then FindAllChildrent.Add(mObj)
        Next
    End Function

    Public Function LoadByParent(ByRef Parent As DATA_FOLogKeyCard_CLS.LockStatus, Optional ByVal nMinutesBefore As Integer = 5, Optional ByVal sFOServer As String = "", Optional ByRef prg As Object = Nothing) As Boolean
        ' An empty sFOServer is sent as "", not as NULL, because Param turns only Nothing into
        ' NULL.
        Return LoadRows("_Load_ByParent", False, "@mvarParent", CInt(Parent), "@mvarMinutesBefore", nMinutesBefore, "@mvarFOServer", sFOServer)
    End Function
    ''' <summary>Deletes each item by its own IO mode (Access or SQL Server), then empties the collection.</summary>
    Public Overrides Function Delete() As Boolean
        ' A record whose DataIOMethod is neither of these two is not deleted, yet RemoveAll still
        ' takes it out of the collection.
        For Each mObj As DATA_FOLogKeyCard_CLS In m_coll.Values
            If mObj.DataIOMethod = BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_MDB Then mObj.Delete(True) Else If mObj.DataIOMethod = BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_SQLSERVER Then mObj.Delete()
        Next
        RemoveAll()
        Return True
    End Function
    Public Overrides Function Save() As Boolean
        For Each mObj As DATA_FOLogKeyCard_CLS In m_coll.Values
            If mObj.DataIOMethod = BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_MDB Then mObj.Save(True) Else If mObj.DataIOMethod = BNHDatabeseIOMethod.ZENLETEC_DB_AUTO_SQLSERVER Then mObj.Save()
        Next
        Return True
    End Function


    ''' <summary>
    ''' Any non-Integer argument comes here; an Integer argument picks the position overload below,
    ''' so an Integer key has to be passed as an Object.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DATA_FOLogKeyCard_CLS
        Get
            Return m_coll.Item(vntIndexKey)
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As DATA_FOLogKeyCard_CLS
        Get
            ' Positions follow key order: with keys 3, 7 and 9, Item(0) is the record under 3; a
            ' position out of range gives Nothing.
            Return If(nPos >= 0 AndAlso nPos < m_coll.Count, m_coll.GetByIndex(nPos), Nothing)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return m_coll.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return m_coll.Values.GetEnumerator
    End Function

    Public Sub Remove(ByRef mObj As DATA_FOLogKeyCard_CLS)
        ' Matches only a record added under its creation number.
        m_coll.Remove(mObj.Count)
    End Sub

    Public Sub Remove(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef KeyID As Boolean)
        ' Matches only a record added under its ID.
        m_coll.Remove(mObj.ID)
    End Sub

    Public Sub Remove(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef ColCount As Integer)
        ' Finds the record by reference, so it works whatever key the record was added under.
        Dim i = m_coll.IndexOfValue(mObj)
        If i >= 0 Then m_coll.RemoveAt(i)
    End Sub

    Public Sub Remove(ByRef Key As Object)
        Try
            m_coll.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOLogKeyCard"
        m_NguoiDung = New PRINOVO.BSNguoiDung

        m_TableNameNguoiDung = ""

        m_coll = New SortedList

    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New(Table)
        m_NguoiDung = New PRINOVO.BSNguoiDung

        m_TableNameNguoiDung = ""

        m_coll = New SortedList

    End Sub
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        ' Clears the box first; each entry shows the record's ToString, its trimmed room number.
        cbShow.Items.Clear()
        For Each mObj As DATA_FOLogKeyCard_CLS In m_coll.Values
            cbShow.Items.Add(mObj)
        Next
        Return True
    End Function
    Public Function FindByID(ByRef ID As Integer) As DATA_FOLogKeyCard_CLS
        ' Gives the first match in key order; with ID 0 that is the first unsaved record.
        For Each mObj As DATA_FOLogKeyCard_CLS In m_coll.Values
            If mObj.ID = ID Then Return mObj
        Next
        Return Nothing
    End Function
    Public Sub RemoveAll()
        m_coll.Clear()
    End Sub

    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        For Each mObj As DATA_FOLogKeyCard_CLS In m_coll.Values
            mObj.Save(IsAccess)
        Next
        ' Returns True whatever the items report; each failed save has already shown its own
        ' message box.
        Return True
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        ' The values are copied first because Remove changes the SortedList, and enumerating a
        ' SortedList throws once it changes. Remove(mObj) drops only items keyed by creation
        ' number.
        For Each mObj As DATA_FOLogKeyCard_CLS In New ArrayList(m_coll.Values)
            mObj.Delete(IsAccess)
            Remove(mObj)
        Next
        Return True
    End Function
End Class
