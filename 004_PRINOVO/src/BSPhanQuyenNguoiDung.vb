Imports BLData60

''' <summary>One right (Quyen, an entry of BS_DMUC_Quyen) given to a user or a group (Parent).</summary>
Public Class BSPhanQuyenNguoiDung
    Inherits BLData60.BNHBaseDataClass
    Private Shared mintCount As Integer
    Private ReadOnly mvarCountMe As Integer
    Public Property ID As Integer
    Public Property Parent As Object
    Public Property Quyen As New BLMaTenParent(TABLE_CacQuyen)

    Public Sub New()
        mintCount += 1
        mvarCountMe = mintCount
        TableName = TABLE_QuyenNguoiDung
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

    ''' <summary>Adds a row with the right's code and name; Tag is this object.</summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Dim item As ListViewItem = Lv.Items.Add(Quyen.Ma)
        item.SubItems.Add(Quyen.Ten)
        item.Tag = Me
        Return True
    End Function
End Class
