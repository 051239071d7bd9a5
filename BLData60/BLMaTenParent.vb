''' <summary>
''' One entry of a code/name list (for example a right of BS_DMUC_Quyen): ID, code (Ma), name (Ten),
''' note (GhiChu) and the entry it belongs to (Parent), stored through TableName_* procedures.
''' </summary>
Public Class BLMaTenParent
    Inherits BNHBaseDataClass
    Private Shared mintCount As Integer
    Private ReadOnly mvarCountMe As Integer
    Public Property ID As Integer
    Public Property Ma As String = ""
    Public Property Ten As String = ""
    Public Property GhiChu As String = ""
    Public Property Parent As BLMaTenParent

    Public Sub New()
        mintCount += 1
        mvarCountMe = mintCount
    End Sub

    Public Sub New(ByVal Table As String)
        Me.New()
        TableName = Table
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    Public Overrides Function Save() As Boolean
        Return SaveRecord(ID, ("Ma", Ma), ("Ten", Ten), ("GhiChu", GhiChu), ("Parent", If(Parent Is Nothing, 0, Parent.ID)))
    End Function

    Public Overrides Function Delete() As Boolean
        If ID = 0 Then Return True
        Try
            Dim cmd = Procedure("_Delete")
            cmd.Parameters.AddWithValue("@mvarID", ID)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Adds a row with the code, name and note, as many as the list has columns; Tag is the entry.</summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Dim item As ListViewItem = Lv.Items.Add(Ma)
        Dim values As String() = {Ten, GhiChu}
        For i = 1 To Lv.Columns.Count - 1
            item.SubItems.Add(If(i <= values.Length, values(i - 1), ""))
        Next
        item.Tag = Me
        Return True
    End Function

    Public Overrides Function ToString() As String
        Return Ten
    End Function
End Class
