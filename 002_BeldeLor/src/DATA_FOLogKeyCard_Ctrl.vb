Imports BLData60
Imports System.Windows.Forms
Imports HotelSystemOptions
Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Every helper here is Shared, so callers use them through the class name without creating an
''' instance.
''' </summary>
Public Class DATA_FOLogKeyCard_Ctrl
    Inherits BNHBaseDataClass
    Private Shared m_Count As Integer
    Private M_ID As Integer
    Public Const ADD_NEW_ITEM = "BNH_ADDNEW"
    Sub New()

    End Sub
    Public ReadOnly Property Count() As Integer
        Get

        End Get
    End Property

    Public Shared Function ShowToListView(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef Lv As Object) As Boolean
        Return True
    End Function
    Public Shared Function ShowToListView(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' This overload takes a typed ListView and a whole collection. AddItem is False unless the
    ''' caller passes it.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mCol As DATA_FOLogKeyCard_COLL, ByRef [Lv] As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Both optional arguments are ByRef, so a variable the caller passes here may be reassigned.
    ''' </summary>
    Public Shared Function Show(ByRef mObj As DATA_FOLogKeyCard_CLS, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As PRINOVO.BSNguoiDung = Nothing) As Boolean
        Return True
    End Function

    Public Shared Function InputData(ByRef mCol As DATA_FOLogKeyCard_COLL, ByRef mObjLogin As PRINOVO.BSNguoiDung, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Return True
    End Function
End Class
