''' <summary>One entry of an index list (such as a currency of DMUC_CHDonViTienTe): ID, code and name.</summary>
Public Class BLIndex
    Inherits BNHBaseDataClass
    Public Property ID As Integer
    Public Property Ma As String = ""
    Public Property Ten As String = ""

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    ''' <summary>Loads the entry of ID (rows: ID, code, name).</summary>
    Public Overrides Function Load() As Boolean
        Dim row = LoadRecord(ID)
        If row IsNot Nothing Then Ma = row(1) : Ten = row(2)
        Return True
    End Function

    Public Overrides Function ToString() As String
        Return Ma
    End Function
End Class
