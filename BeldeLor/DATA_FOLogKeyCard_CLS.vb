' Holds one key-card log row and moves it to and from the database through stored procedures named
' TableName plus a suffix. It works on SQL Server through DBWork or on Access through ACCWork.
' Loading runs LoadBy, which builds the call with Command and Param and hands the reader to
' LoadFromRecord; that fills the fields through FillFrom and then loads the linked user, of whom
' the row keeps only the ID. Saving inserts when ID is 0 and updates otherwise. A shared counter
' numbers each instance and copy, and DATA_FOLogKeyCard_COLL uses that number as its default key.
Imports BLData60
Imports System.Data.SqlClient
Public Class DATA_FOLogKeyCard_CLS
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' Parent holds one of these values as an integer, and the collection's LoadByParent sends it
    ''' with CInt, so the numbers must match those stored in the database.
    ''' </summary>
    Public Enum LockStatus
        CreateKey = 0
        CreateKeySuccess = 1
        CheckOutKey = 2
        CheckOutKeySucsess = 3
    End Enum

    ''' <summary>
    ''' Shared by every instance: each constructor and Copy add one and give the new value to
    ''' m_CountMe, so the first record made gets 1, the second 2, and so on.
    ''' </summary>
    Private Shared m_Count As Integer

    ''' <summary>
    ''' This record's creation number; Count returns it, and the collection's Add(mObj) and
    ''' Remove(mObj) use it as the key.
    ''' </summary>
    Private m_CountMe As Integer
    Private m_IsSpyAction As Boolean
    Private m_ReportFileName As String
    Private m_FOServer As String
    Private n_IsValid As Integer
    Private s_Roompass As String
    Private n_IsCopyKey As Integer
    Private s_UserName As String
    Private s_GuestName As String
    Private n_ID As Integer
    ''' <summary>
    ''' Kept as an Integer so FillFrom can take the column value directly; the Parent property
    ''' exposes it as a LockStatus.
    ''' </summary>
    Private m_Parent As Integer
    Private M_InHouse As Integer
    Private n_CardNo As Integer
    Private m_SoPhong As String
    ''' <summary>
    ''' Date.MinValue in any of the three dates means no value: Param sends it as NULL, and FillFrom
    ''' turns a NULL back into Date.MinValue.
    ''' </summary>
    Private m_DateIn As Date
    Private m_DateOut As Date
    Private m_TGTN As Date
    ''' <summary>
    ''' Only its ID is read from or written to the row; everything else about the user comes from
    ''' its own Load, which runs after each load of this record.
    ''' </summary>
    Private m_NguoiDung As PRINOVO.BSNguoiDung
    Private m_CapDo As Integer
    Private m_GhiChu As String


    ''' <summary>
    ''' The creation number, not a number of rows.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return m_CountMe
        End Get
    End Property

    Public Property IsSpyAction() As Boolean
        Get
            Return m_IsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            m_IsSpyAction = Value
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

    Public Property FOServer() As String
        Get
            Return m_FOServer
        End Get
        Set(ByVal Value As String)
            m_FOServer = Value
        End Set
    End Property
    Public Property IsValid() As Integer
        Get
            Return n_IsValid
        End Get
        Set(ByVal Value As Integer)
            n_IsValid = Value
        End Set
    End Property
    Public Property RoomPass() As String
        Get
            Return s_Roompass
        End Get
        Set(ByVal Value As String)
            s_Roompass = Value
        End Set
    End Property
    Public Property IsCopyKey() As Integer
        Get
            Return n_IsCopyKey
        End Get
        Set(ByVal Value As Integer)
            n_IsCopyKey = Value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return s_UserName
        End Get
        Set(ByVal Value As String)
            s_UserName = Value
        End Set
    End Property

    Public Property GuestName() As String
        Get
            Return s_GuestName
        End Get
        Set(ByVal Value As String)
            s_GuestName = Value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return n_ID
        End Get
        Set(ByVal Value As Integer)
            n_ID = Value
        End Set
    End Property
    Public Property Parent() As LockStatus
        Get
            Return m_Parent
        End Get
        Set(ByVal Value As LockStatus)
            m_Parent = Value
        End Set
    End Property

    Public Property InHouse() As Integer
        Get
            Return M_InHouse
        End Get
        Set(ByVal Value As Integer)
            M_InHouse = Value
        End Set
    End Property
    Public Property CardNo() As Integer
        Get
            Return n_CardNo
        End Get
        Set(ByVal Value As Integer)
            n_CardNo = Value
        End Set
    End Property

    Public Property SoPhong() As String
        Get
            Return m_SoPhong
        End Get
        Set(ByVal Value As String)
            m_SoPhong = Value
        End Set
    End Property
    Public Property DateIn() As Date
        Get
            Return m_DateIn
        End Get
        Set(ByVal Value As Date)
            m_DateIn = Value
        End Set
    End Property

    Public Property DateOut() As Date
        Get
            Return m_DateOut
        End Get
        Set(ByVal Value As Date)
            m_DateOut = Value
        End Set
    End Property

    Public Property TGTN() As Date
        Get
            Return m_TGTN
        End Get
        Set(ByVal Value As Date)
            m_TGTN = Value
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

    Public Property CapDo() As Integer
        Get
            Return m_CapDo
        End Get
        Set(ByVal Value As Integer)
            m_CapDo = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return m_GhiChu
        End Get
        Set(ByVal Value As String)
            m_GhiChu = Value
        End Set
    End Property

    ''' <summary>
    ''' LoadFromRecord picks the user's Load overload from the reader's own type: Load() for a
    ''' SqlDataReader, Load(True) otherwise.
    ''' </summary>
    Private Function LoadFromDataReader(ByRef dr As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Return LoadFromRecord(dr)
    End Function


    Private Function LoadFromDataReader(ByRef dr As SqlClient.SqlDataReader) As Boolean
        Return LoadFromRecord(dr)
    End Function

    ''' <summary>Takes the first row, if any, and closes the reader; then loads the user.</summary>
    Private Function LoadFromRecord(ByVal dr As Common.DbDataReader) As Boolean
        Try
            ' Only the first row is read. With no row the fields keep their current values, yet
            ' the user is still loaded, and its result is what this returns.
            If dr.Read() Then
                Dim row(dr.FieldCount - 1) As Object
                dr.GetValues(row)
                FillFrom(row)
            End If
            ' Closed before the user is loaded on this record's connection, since a SqlConnection
            ' with an open reader refuses another command unless multiple active result sets are
            ' enabled.
            dr.Close()
            m_NguoiDung.DBWork = DBWork
            m_NguoiDung.ACCWork = ACCWork
            m_NguoiDung.DataIOMethod = DataIOMethod
            Return If(TypeOf dr Is SqlDataReader, m_NguoiDung.Load(), m_NguoiDung.Load(True))
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the fields from a row whose columns are: FOServer, IsValid, RoomPass, IsCopyKey, UserName,
    ''' GuestName, ID, Parent, InHouse, CardNo, SoPhong, DateIn, DateOut, TGTN, user ID, CapDo, GhiChu. A NULL
    ''' becomes "", 0, or Date.MinValue for a date.
    ''' </summary>
    Friend Sub FillFrom(ByVal row As Object())
        ' DBNull is turned into Nothing first, so If(x, "") gives "" for text, and assigning
        ' Nothing to an Integer or Date field gives 0 or Date.MinValue. Other values go through
        ' late-bound conversion; a column that cannot convert throws, and the callers catch it and
        ' return False.
        Dim v = row.Select(Function(x) If(IsDBNull(x), Nothing, x)).ToArray()
        m_FOServer = If(v(0), "") : n_IsValid = v(1) : s_Roompass = If(v(2), "") : n_IsCopyKey = v(3) : s_UserName = If(v(4), "")
        s_GuestName = If(v(5), "") : n_ID = v(6) : m_Parent = v(7) : M_InHouse = v(8) : n_CardNo = v(9) : m_SoPhong = If(v(10), "")
        ' Only the user's ID is set here; LoadFromRecord or the collection's FillItem then loads
        ' the rest.
        m_DateIn = v(11) : m_DateOut = v(12) : m_TGTN = v(13) : m_NguoiDung.ID = v(14) : m_CapDo = v(15) : m_GhiChu = If(v(16), "")
    End Sub

    ''' <summary>The stored procedure TableName_Suffix of Owner (a record or the log) on its DBWork, or on its ACCWork for the Access overloads.</summary>
    Friend Shared Function Command(ByVal Owner As BNHBaseDataClass, ByVal Suffix As String, ByVal IsAccess As Boolean) As Common.DbCommand
        ' For example, TableName DATA_FOLogKeyCard and Suffix _Load give the procedure
        ' DATA_FOLogKeyCard_Load; the connection is used as it is and is not opened here.
        Dim cmd As Common.DbCommand = If(IsAccess, New OleDb.OleDbCommand(Owner.TableName & Suffix, Owner.ACCWork), New SqlCommand(Owner.TableName & Suffix, Owner.DBWork))
        cmd.CommandType = CommandType.StoredProcedure
        Return cmd
    End Function

    ''' <summary>
    ''' OleDb passes stored-procedure parameters by position and ignores their names, so on Access
    ''' the order of Param calls must match the procedure.
    ''' </summary>
    Friend Shared Sub Param(ByVal cmd As Common.DbCommand, ByVal Name As String, ByVal Value As Object)
        Dim p = cmd.CreateParameter()
        p.ParameterName = Name
        ' Nothing becomes DBNull; a boxed 0, False or "" is not Nothing and is sent as it is.
        p.Value = If(Value, DBNull.Value)
        ' An unset date is stored as NULL as well, which FillFrom reads back as Date.MinValue.
        If TypeOf Value Is Date AndAlso CDate(Value) = Date.MinValue Then p.Value = DBNull.Value
        cmd.Parameters.Add(p)
    End Sub

    ''' <summary>
    ''' Any error, such as a closed connection or a missing procedure, shows a message box and gives
    ''' False instead of throwing.
    ''' </summary>
    Private Function LoadBy(ByVal Suffix As String, ByVal Name As String, ByVal Value As Object, ByVal IsAccess As Boolean) As Boolean
        Try
            Dim cmd = Command(Me, Suffix, IsAccess)
            Param(cmd, Name, Value)
            Return LoadFromRecord(cmd.ExecuteReader())
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Load() As Boolean
        ' Looks up by the current ID, so set ID before calling.
        Return LoadBy("_Load", "@mvarID", n_ID, False)
    End Function

    ''' <summary>
    ''' The found row fills every field, including ID, so a later Save updates that record.
    ''' </summary>
    Public Function LoadByCardNo(ByVal nCardNo As Integer) As Boolean
        Return LoadBy("_Load_ByCardNo", "@mvarCardNo", nCardNo, False)
    End Function


    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Return LoadBy("_Load", "@mvarID", n_ID, True)
    End Function

    ''' <summary>
    ''' Inserts the record (ID 0; the new ID comes back in @mvarID, or from @@IDENTITY on Access) or
    ''' updates it. The parameters follow the column order of FillFrom.
    ''' </summary>
    Private Function SaveTo(ByVal IsAccess As Boolean) As Boolean
        Try
            ' A record with ID 0 calls TableName_Insert; any other ID calls TableName_Update with
            ' that ID as the key.
            Dim cmd = Command(Me, If(n_ID = 0, "_Insert", "_Update"), IsAccess)
            ' The Access insert gets no ID parameter at all, since OleDb matches by position and
            ' the new ID is read afterwards; the SQL Server insert gets @mvarID first, marked
            ' Output on the next line.
            If n_ID <> 0 OrElse Not IsAccess Then Param(cmd, "@mvarID", n_ID)
            If n_ID = 0 AndAlso Not IsAccess Then cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
            ' CObj on the first value makes each tuple's second item an Object, so Param receives
            ' every value boxed; this order is also the positional order Access sees after the ID.
            For Each p In {("FOServer", CObj(m_FOServer)), ("IsValid", n_IsValid), ("RoomPass", s_Roompass), ("IsCopyKey", n_IsCopyKey),
                           ("UserName", s_UserName), ("GuestName", s_GuestName), ("Parent", m_Parent), ("InHouse", M_InHouse), ("CardNo", n_CardNo),
                           ("SoPhong", m_SoPhong), ("DateIn", m_DateIn), ("DateOut", m_DateOut), ("TGTN", m_TGTN), ("NguoiDung", m_NguoiDung.ID),
                           ("CapDo", m_CapDo), ("GhiChu", m_GhiChu)}
                Param(cmd, "@mvar" & p.Item1, p.Item2)
            Next
            cmd.ExecuteNonQuery()
            If n_ID = 0 Then
                If IsAccess Then
                    ' @@IDENTITY is read on the same ACCWork connection straight after the insert,
                    ' which ties it to this row; the result is converted to Integer on assignment.
                    n_ID = New OleDb.OleDbCommand("SELECT @@IDENTITY", ACCWork).ExecuteScalar()
                Else
                    ' The insert procedure must set @mvarID; afterwards ID is non-zero, so the
                    ' next Save updates instead of inserting again.
                    n_ID = cmd.Parameters("@mvarID").Value
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Return SaveTo(False)
    End Function
    ''' <summary>
    ''' These four lookups always use DATA_FOLogKeyCard, whatever table name an instance has, and
    ''' turn a missing value into 0 or "".
    ''' </summary>
    Public Shared Function GetMaxID_SoPhong(ByRef DBW As SqlConnection, ByVal sRmsNo As String) As Integer
        Return If(Lookup(DBW, "_GetMaxID_SoPhong", sRmsNo), 0)
    End Function
    Public Shared Function GetRoomPass_SoPhong(ByRef DBW As SqlConnection, ByVal sRmsNo As String) As String
        Return If(Lookup(DBW, "_GetRoomPass_SoPhong", sRmsNo), "")
    End Function
    Public Shared Function GetMaxID(ByRef DBW As SqlConnection) As Integer
        Return If(Lookup(DBW, "_GetMaxID"), 0)
    End Function
    Public Shared Function GetMaxCardNo(ByRef DBW As SqlConnection) As Integer
        Return If(Lookup(DBW, "_GetMaxCardNo"), 0)
    End Function

    ''' <summary>The one value of DATA_FOLogKeyCard_Suffix (for one room when sRmsNo is given); Nothing when there is none or on an error.</summary>
    Private Shared Function Lookup(ByVal DBW As SqlConnection, ByVal Suffix As String, Optional ByVal sRmsNo As String = Nothing) As Object
        Try
            Dim cmd As New SqlCommand("DATA_FOLogKeyCard" & Suffix, DBW)
            cmd.CommandType = CommandType.StoredProcedure
            ' Only the room lookups pass a room; the two maximum lookups pass none.
            If sRmsNo IsNot Nothing Then cmd.Parameters.AddWithValue("@mvarSoPhong", sRmsNo)
            ' ExecuteScalar gives the first column of the first row, or Nothing when no row comes
            ' back.
            Dim value = cmd.ExecuteScalar()
            ' DBNull also becomes Nothing, so the callers' defaults cover both an empty result and
            ' a NULL.
            Return If(IsDBNull(value), Nothing, value)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Key card", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Return SaveTo(True)
    End Function

    ''' <summary>
    ''' Both constructors set the same field defaults, so change them together. This one calls the
    ''' base constructor without a table name and takes the default table, DATA_FOLogKeyCard.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOLogKeyCard"
        m_Count += 1
        m_CountMe = m_Count
        ' A new user object for every record, so FillFrom and SaveTo can reach NguoiDung.ID
        ' without a Nothing check.
        m_NguoiDung = New PRINOVO.BSNguoiDung

        m_IsSpyAction = False

        n_IsValid = 0

        n_IsCopyKey = 0

        n_ID = 0

        M_InHouse = 0

        n_CardNo = 0

        m_CapDo = 0

    End Sub

    Public Sub New(ByVal Table As String)
        ' The given table name goes to the base constructor and TableName is not set again, so
        ' every procedure this record calls is named from it.
        MyBase.New(Table)

        m_Count += 1
        m_CountMe = m_Count
        m_NguoiDung = New PRINOVO.BSNguoiDung

        m_IsSpyAction = False

        n_IsValid = 0

        n_IsCopyKey = 0

        n_ID = 0

        M_InHouse = 0

        n_CardNo = 0

        m_CapDo = 0

    End Sub
    ''' <summary>A new record with this one's values and ID 0 (its own creation number), saved when IsSave is set.</summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DATA_FOLogKeyCard_CLS
        ' MemberwiseClone copies fields shallowly, so the copy and this record share the same
        ' NguoiDung object; changing one's user changes the other's.
        Copy = CType(MemberwiseClone(), DATA_FOLogKeyCard_CLS)
        ' The copy gets its own creation number, so both records can sit in a collection keyed by
        ' Count.
        m_Count += 1
        Copy.m_CountMe = m_Count
        Copy.n_ID = 0
        If IsSave Then
            ' The Save result is not returned; Copy.ID stays 0 when the insert fails.
            If IsAccess Then Copy.Save(True) Else Copy.Save()
        End If
    End Function

    ''' <summary>Runs TableName_Suffix with one parameter, unless this record was never stored (ID 0).</summary>
    Private Function Execute(ByVal Suffix As String, ByVal IsAccess As Boolean, ByVal Name As String, ByVal Value As Object, Optional ByVal Name2 As String = Nothing, Optional ByVal Value2 As Object = Nothing) As Boolean
        ' An unsaved record reports success without running anything; this also holds for
        ' DeleteByParent, which needs a non-zero ID even though it deletes by Parent.
        If n_ID = 0 Then Return True
        Try
            Dim cmd = Command(Me, Suffix, IsAccess)
            Param(cmd, Name, Value)
            If Name2 IsNot Nothing Then Param(cmd, Name2, Value2)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Return Execute("_Delete", False, "@mvarID", n_ID)
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Return Execute("_Delete", True, "@mvarID", n_ID)
    End Function
    ''' <summary>Deletes every record with this record's lock status (Parent).</summary>
    Public Function DeleteByParent() As Boolean
        Return Execute("_Delete_ByParent", False, "@mvarParent", m_Parent)
    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Return Execute("_Delete_ByParent", True, "@mvarParent", m_Parent)
    End Function
    ''' <summary>Stores this record's RoomPass.</summary>
    Public Function UpdateRoomPass() As Boolean
        ' Runs only on SQL Server; a Nothing RoomPass is sent as "".
        Return Execute("_Update_RoomPass", False, "@mvarID", n_ID, "@mvarRoomPass", If(s_Roompass, ""))
    End Function

    ''' <summary>
    ''' The collection's ShowToComboBox adds the records themselves, so this trimmed room number is
    ''' the text a ComboBox shows; Nothing gives "".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return If(m_SoPhong, "").Trim
    End Function
End Class
