Imports BLData60
Imports HotelSystemOptions
Imports System.Data.SqlClient
''' <summary>
''' One issued key card record, holding the room, guest, stay dates, lock status and the user who
''' made it.
''' </summary>
Public Class DATA_FOLogKeyCard_CLS
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' Each key action has a matching success value that follows it: CreateKey is 0 then 1, and
    ''' CheckOutKey is 2 then 3.
    ''' </summary>
    Public Enum LockStatus
        CreateKey = 0
        CreateKeySuccess = 1
        CheckOutKey = 2
        CheckOutKeySucsess = 3
    End Enum

    Private Shared m_Count As Integer

    Private M_ID As Integer
    Private m_IsSpyAction As Boolean
    ''' <summary>
    ''' String fields such as this one are not set by either constructor, so they stay Nothing, not
    ''' empty, until assigned.
    ''' </summary>
    Private m_ReportFileName As String
    Private m_FOServer As String
    Private n_IsValid As Integer
    Private s_Roompass As String
    Private n_IsCopyKey As Integer
    Private n_UserName As String
    Private s_GuestName As String
    Private n_ID As Integer
    Private m_Parent As Integer
    Private M_InHouse As Integer
    Private n_CardNo As Integer
    Private m_SoPhong As String
    ''' <summary>
    ''' Neither constructor sets the three date fields. An unassigned date reads as Date.MinValue
    ''' rather than Nothing, so test for that value.
    ''' </summary>
    Private m_DateIn As Date
    Private m_DateOut As Date
    Private m_TGTN As Date
    Private m_NguoiDung As PRINOVO.BSNguoiDung
    Private m_CapDo As Integer
    Private m_GhiChu As String


    Public ReadOnly Property Count() As Integer
        Get

        End Get
    End Property

    Public Property IsSpyAction() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Property ReportFileName() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property FOServer() As String
        Get

        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property IsValid() As Integer
        Get

        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property
    Public Property RoomPass() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Property IsCopyKey() As Integer
        Get

        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property
    Public Property UserName() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property GuestName() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Property ID() As Integer
        Get

        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property
    ''' <summary>
    ''' VB does not range-check enum-typed values, so integers outside 0 to 3 can still be stored
    ''' through this property.
    ''' </summary>
    Public Property Parent() As LockStatus
        Get

        End Get
        Set(ByVal Value As LockStatus)

        End Set
    End Property

    Public Property InHouse() As Integer
        Get

        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property
    Public Property CardNo() As Integer
        Get

        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property

    Public Property SoPhong() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Property DateIn() As Date
        Get

        End Get
        Set(ByVal Value As Date)

        End Set
    End Property

    Public Property DateOut() As Date
        Get

        End Get
        Set(ByVal Value As Date)

        End Set
    End Property

    Public Property TGTN() As Date
        Get

        End Get
        Set(ByVal Value As Date)

        End Set
    End Property

    Public Property NguoiDung() As PRINOVO.BSNguoiDung
        Get

        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)

        End Set
    End Property

    Public Property CapDo() As Integer
        Get

        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property

    Public Property GhiChu() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    ''' <summary>
    ''' The reader overload is picked by reader type. The OleDb one also takes the IsAccess flag,
    ''' and the SqlClient one does not.
    ''' </summary>
    Private Function LoadFromDataReader(ByRef dr As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Return True
    End Function


    Private Function LoadFromDataReader(ByRef dr As SqlClient.SqlDataReader) As Boolean
        Return True
    End Function


    Public Overrides Function Load() As Boolean
        Return True
    End Function

    Public Function LoadByCardNo(ByVal nCardNo As Integer) As Boolean
        Return True
    End Function


    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Return True
    End Function
    Public Overrides Function Save() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' These Shared lookups work on the SqlConnection the caller supplies and use no instance
    ''' state.
    ''' </summary>
    Public Shared Function GetMaxID_SoPhong(ByRef DBW As SqlConnection, ByVal sRmsNo As String) As Integer

    End Function
    Public Shared Function GetRoomPass_SoPhong(ByRef DBW As SqlConnection, ByVal sRmsNo As String) As String

    End Function
    Public Shared Function GetMaxID(ByRef DBW As SqlConnection) As Integer

    End Function
    Public Shared Function GetMaxCardNo(ByRef DBW As SqlConnection) As Integer

    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Both constructors set the same field defaults, so change them together. This one calls the
    ''' base constructor without a table name.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        M_ID = 0

        m_IsSpyAction = False

        n_IsValid = 0

        n_IsCopyKey = 0

        n_ID = 0

        M_InHouse = 0

        n_CardNo = 0

        m_CapDo = 0

    End Sub

    ''' <summary>
    ''' Passes Table to the base class. The defaults below must stay identical to the ones in the
    ''' parameterless constructor.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New(Table)

        M_ID = 0

        m_IsSpyAction = False

        n_IsValid = 0

        n_IsCopyKey = 0

        n_ID = 0

        M_InHouse = 0

        n_CardNo = 0

        m_CapDo = 0

    End Sub
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DATA_FOLogKeyCard_CLS

    End Function

    Public Overrides Function Delete() As Boolean
        Return True
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Return True
    End Function
    Public Function DeleteByParent() As Boolean
        Return True
    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Return True
    End Function
    Public Function UpdateRoomPass() As Boolean
        Return True
    End Function
End Class
