''' <summary>The rights form in group mode (IsNhom): the same controls, listing groups instead of users.</summary>
Public Class frmPhanQuyenNhom
    Inherits frmPhanQuyenNguoiDung
End Class
