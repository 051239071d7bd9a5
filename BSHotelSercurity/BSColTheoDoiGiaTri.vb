Imports PRINOVO

''' <summary>Traced value changes entered in frmTheoDoiGiaTri; NguoiDung is the user they are entered for.</summary>
Public Class BSColTheoDoiGiaTri
    Inherits BLData60.BNHBaseDataClass
    Private ReadOnly mCol As New List(Of BSTheoDoiGiaTri)
    Public Property NguoiDung As BSNguoiDung

    Public Sub New()
        TableName = "BS_DATA_TheoDoiGiaTri"
    End Sub

    Public Sub Add(ByVal mObj As BSTheoDoiGiaTri)
        mCol.Add(mObj)
    End Sub

    ''' <summary>Opens frmTheoDoiGiaTri in input mode: each OK saves one record and clears the form; Done closes.</summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmTheoDoiGiaTri
        With frm
            .InputData = True
            .IsSaveInput = bIsSaveInput
            .Col = Me
            .mObject = New BSTheoDoiGiaTri(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .Title = Title}
            If Trim(frmCaption) <> "" Then .Text = frmCaption
            .PrepareControls()
            .mObject.ShowObject(frm)
            InputData = (.ShowDialog() = DialogResult.OK)
        End With
        frm.Dispose()
    End Function
End Class
