Imports BLData60

Imports System.Windows.Forms
Imports HotelSystemOptions

''' <summary>
''' A set of key card records kept in a SortedList. IEnumerable lets callers loop over it with For
''' Each.
''' </summary>
Public Class DATA_FOLogKeyCard_COLL
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Private m_IsSaveInput As Boolean

    Private m_NguoiDung As PRINOVO.BSNguoiDung
    Private m_ReportFileName As String
    Private m_TableNameNguoiDung As String
    ''' <summary>
    ''' A SortedList keeps entries ordered by key, not by insertion, and throws ArgumentException on
    ''' a duplicate key. Each record therefore needs a unique key.
    ''' </summary>
    Private m_coll As SortedList

    Public Property IsSaveInput() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property
    Public Property NguoiDung() As PRINOVO.BSNguoiDung
        Get

        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)

        End Set
    End Property

    Public Property ReportFileName() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Property TableNameNguoiDung() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Sub Add(ByRef mObj As DATA_FOLogKeyCard_CLS)


    End Sub

    ''' <summary>
    ''' Overload choice follows the second argument's type. An Integer binds here and a Boolean
    ''' binds to KeyID. Pass a variable typed Object to reach the Key form.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef ColCount As Integer)


    End Sub

    Public Sub Add(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef Key As Object)

    End Sub

    Public Sub Add(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef KeyID As Boolean)

    End Sub

    Private Function LoadFromDataReaderByParent(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef o As Object, ByRef IsAccess As Boolean) As Boolean
        Return True
    End Function

    Private Function LoadFromDataReaderByParent(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef prg As Object) As Boolean
        Return True
    End Function

    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Return True
    End Function

    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Return True
    End Function
    Public Function FindAllChildrent(ByRef ParentID As Integer) As DATA_FOLogKeyCard_COLL
    End Function

    ''' <summary>
    ''' When omitted, nMinutesBefore is 5 and prg is Nothing.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As DATA_FOLogKeyCard_CLS.LockStatus, Optional ByVal nMinutesBefore As Integer = 5, Optional ByVal sFOServer As String = "", Optional ByRef prg As Object = Nothing) As Boolean
        Return True
    End Function
    Public Overrides Function Delete() As Boolean
        Return True
    End Function
    Public Overrides Function Save() As Boolean
        Return True
    End Function


    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DATA_FOLogKeyCard_CLS
        Get

        End Get
    End Property
    ''' <summary>
    ''' An Integer argument binds to this positional overload and never to the key lookup above.
    ''' Pass a value typed Object to look up by key.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As DATA_FOLogKeyCard_CLS
        Get

        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get

        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator


    End Function

    Public Sub Remove(ByRef mObj As DATA_FOLogKeyCard_CLS)


    End Sub

    Public Sub Remove(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef KeyID As Boolean)


    End Sub

    ''' <summary>
    ''' An Integer second argument picks this overload and a Boolean picks the KeyID one. Use the
    ''' single-argument form to remove by key.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef ColCount As Integer)

    End Sub

    Public Sub Remove(ByRef Key As Object)
    End Sub

    Public Sub New()
        MyBase.New()

        m_TableNameNguoiDung = ""

        ' The list is created in both constructors, so it is never Nothing after construction.
        ' Keep both constructors in step.
        m_coll = New SortedList

    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New(Table)

        m_TableNameNguoiDung = ""

        m_coll = New SortedList

    End Sub
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Return True
    End Function
    Public Function FindByID(ByRef ID As Integer) As DATA_FOLogKeyCard_CLS

    End Function
    Public Sub RemoveAll()

    End Sub

    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Return True
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Return True
    End Function
End Class
