''' <summary>An index list (such as the currencies of DMUC_CHDonViTienTe).</summary>
Public Class BLColIndex
    Inherits BNHBaseDataClass
    Private ReadOnly mCol As New List(Of BLIndex)

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    ''' <summary>Loads every entry (rows: ID, code, name).</summary>
    Public Function LoadAll() As Boolean
        Dim cmd = Procedure("_Load_All")
        mCol.Clear()
        For Each row In ReadRows(cmd)
            mCol.Add(New BLIndex(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .ID = row(0), .Ma = row(1), .Ten = row(2)})
        Next
        Return True
    End Function

    Public Function ShowToComboBox(ByVal cbShow As ComboBox) As Boolean
        cbShow.Items.Clear()
        cbShow.Items.AddRange(mCol.ToArray())
        Return True
    End Function
End Class
