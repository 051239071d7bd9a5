' Shared names for the security library: a caption title, the database table names for action
' tracking, access times, users, groups and rights, two marker strings for a tree root and a
' new-item entry, and a helper that selects a text box's whole content.
Option Strict Off
Option Explicit On
Module mLib
    Public sTitle As String = "Sample Vendor Security Object Library"

    Public Const KEY_CRYT As String = "856N0"
    Public Const TABLE_TheoDoiHoatDong As String = "BS_DATA_TheoDoiHoatDong"
    Public Const TABLE_ThoiGianTN As String = "BS_DATA_ThoiGianTruyNhap"
    Public Const TABLE_NguoiDung As String = "BS_DMUC_NguoiDung"
    Public Const TABLE_NhomNguoiDung As String = "BS_DMUC_Nhom"
    Public Const TABLE_QuyenNguoiDung As String = "BS_DMUC_QuyenNguoiDung"
    Public Const TABLE_CacQuyen As String = "BS_DMUC_Quyen"
    Public Const TABLE_QuyenNhomNguoiDung As String = "BS_DMUC_QuyenNhom"
    Public Const BNH_ROOT_TREEVIEW As String = "BNHROOTTREE"
    Public Const ADD_NEW_ITEM As String = "BNH_ADD_NEW"

    Public Sub SelectTextBox(ByRef txtSelect As System.Windows.Forms.TextBox)
        ' Selecting from position 0 for the full Text length highlights everything; with empty
        ' text the length is 0 and nothing is selected.
        With txtSelect
            .SelectionStart = 0          'Total length of your text
            .SelectionLength = .Text.Length
        End With
    End Sub

End Module
