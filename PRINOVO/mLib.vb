''' <summary>
''' Shared constants for the library's table names, marker strings and key string, a public default
''' title, and SelectTextBox, which selects a TextBox's whole text by starting the selection at 0
''' with the text's length.
''' </summary>
Module mLib
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADD_NEW"
    Public Const ZENLETEC_ROOT_TREEVIEW As String = "BNHROOTTREE"
    Public Const KEY_CRYT As String = "856N0"
    Public Const TABLE_CacQuyen As String = "BS_DMUC_Quyen"
    Public Const TABLE_NguoiDung As String = "BS_DMUC_NguoiDung"
    Public Const TABLE_NhomNguoiDung As String = "BS_DMUC_Nhom"
    Public Const TABLE_QuyenNguoiDung As String = "BS_DMUC_QuyenNguoiDung"
    Public Const TABLE_QuyenNhomNguoiDung As String = "BS_DMUC_QuyenNhom"
    Public Const TABLE_ThoiGianTN As String = "BS_DATA_ThoiGianTruyNhap"
    Public Const TABLE_TheoDoiHoatDong As String = "BS_DATA_TheoDoiHoatDong"
    Public sTitle As String = "Contoso Sercurity Object Library"

    Public Sub SelectTextBox(ByRef txtSelect As TextBox)
        txtSelect.SelectionStart = 0
        txtSelect.SelectionLength = txtSelect.Text.Length
    End Sub
End Module
