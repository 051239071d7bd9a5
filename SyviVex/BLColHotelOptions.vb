''' <summary>Hotel options entered in frmHotelOptions' input mode.</summary>
Public Class BLColHotelOptions
    Inherits BLData60.BNHBaseDataClass
    Private ReadOnly mCol As New List(Of BLHotelOptions)

    Public Sub Add(ByVal mObj As BLHotelOptions)
        mCol.Add(mObj)
    End Sub
End Class
