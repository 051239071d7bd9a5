''' <summary>Shifts entered in BS_DATA_TraceShift_FRM.</summary>
Public Class BS_DATA_TraceShift_COLL
    Inherits BLData60.BNHBaseDataClass
    Private ReadOnly mCol As New List(Of BS_DATA_TraceShift)

    Public Sub New()
        TableName = "BS_DATA_TraceShift"
    End Sub

    Public Sub Add(ByVal mObj As BS_DATA_TraceShift)
        ' Only appends to the list; nothing here saves or checks for duplicates.
        mCol.Add(mObj)
    End Sub

    ''' <summary>Opens BS_DATA_TraceShift_FRM in input mode: each OK saves one shift and clears the form; Done closes.</summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New BS_DATA_TraceShift_FRM
        With frm
            .InputData = True
            .IsSaveInput = bIsSaveInput
            .Col = Me
            ' The new shift has ID 0, so a Save on it runs the _Insert procedure. It shares this
            ' collection's connection, IO method and title.
            .mObject = New BS_DATA_TraceShift(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .Title = Title}
            If Trim(frmCaption) <> "" Then .Text = frmCaption
            .PrepareControls()
            .ShowObject()
            InputData = (.ShowDialog() = DialogResult.OK)
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm.Dispose()
    End Function
End Class
