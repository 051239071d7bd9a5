''' <summary>Guest discounts entered in frmDiscountGuest.</summary>
Public Class BLHColDiscountGuest
    Inherits BLData60.BNHBaseDataClass
    Private ReadOnly mCol As New List(Of BLHDiscountGuest)

    Public Sub New(Optional ByVal Table As String = "DATA_CHDiscountGuest")
        TableName = Table
    End Sub

    Public Sub Add(ByVal mObj As BLHDiscountGuest)
        mCol.Add(mObj)
    End Sub

    ''' <summary>Opens frmDiscountGuest in input mode: each OK saves one discount and clears the form; Done closes.</summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmDiscountGuest
        With frm
            .InputData = True
            .IsSaveInput = bIsSaveInput
            .Col = Me
            ' The new discount copies this collection's table, connection, I/O method and title,
            ' so whatever it saves goes to the same table the collection was built for.
            .mObject = New BLHDiscountGuest(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .Title = Title}
            .mObject.SetControlToObject(frm)
            If Trim(frmCaption) <> "" Then .Text = frmCaption
            .PrepareControls()
            ' SetControlToObject must run before ShowObject, which writes into the bound boxes;
            ' PrepareControls runs between them, so the combos are prepared before ShowObject
            ' looks for the guest and user in them.
            .mObject.ShowObject()
            InputData = (.ShowDialog() = DialogResult.OK)
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm.Dispose()
    End Function
End Class
