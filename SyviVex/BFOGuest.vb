Namespace Global.BFOGuest05
    ''' <summary>A hotel guest (table DATA_FOGuest), as the guest combos show it: ID and name.</summary>
    Public Class BFOGuest
        Inherits BLData60.BNHBaseDataClass
        Public Property ID As Integer
        Public Property HoTen As String = ""

        Public Overrides Function ToString() As String
            Return HoTen
        End Function
    End Class

    ''' <summary>The guests, for a guest combo.</summary>
    Public Class BFOColGuest
        Inherits BLData60.BNHBaseDataClass
        Private ReadOnly mCol As New List(Of BFOGuest)

        Public Sub New(Optional ByVal Table As String = "DATA_FOGuest")
            TableName = Table
        End Sub

        ''' <summary>Loads every guest (rows: ID, name).</summary>
        Public Function LoadAll() As Boolean
            Dim cmd = Procedure("_Load_All")
            mCol.Clear()
            For Each row In ReadRows(cmd)
                mCol.Add(New BFOGuest With {.DBWork = DBWork, .ID = row(0), .HoTen = row(1)})
            Next
            Return True
        End Function

        Public Function ShowToComboBox(ByVal cbShow As ComboBox) As Boolean
            cbShow.Items.Clear()
            cbShow.Items.AddRange(mCol.ToArray())
            Return True
        End Function
    End Class
End Namespace
