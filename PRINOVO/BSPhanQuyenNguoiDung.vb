Imports BLData60

''' <summary>One right (Quyen, an entry of BS_DMUC_Quyen) given to a user or a group (Parent).</summary>
Public Class BSPhanQuyenNguoiDung
    Inherits BLData60.BNHBaseDataClass
    Private Shared mintCount As Integer
    Private ReadOnly mvarCountMe As Integer
    Private mForm As Object
    Public Property ID As Integer
    Public Property Parent As Object
    Public Property Quyen As New BLMaTenParent(TABLE_CacQuyen)

    Public Enum TypeStatusControls
        ShowOnly = 0
    End Enum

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

    ''' <summary>Stores this right of Parent: inserts it (output @mvarID) or updates it.</summary>
    Public Overrides Function Save() As Boolean
        Return SaveRecord(ID, ("Parent", Parent.ID), ("Quyen", Quyen.ID))
    End Function

    ''' <summary>Binds the rights form: its user or group combo and its list of rights.</summary>
    Public Function SetControlToObject(ByVal frm As Object) As Boolean
        mForm = frm
        Return True
    End Function

    Public Function ShowObject() As Boolean
        Return True
    End Function

    ''' <summary>Takes the picked user or group and the first picked right from the bound form.</summary>
    Public Function TakeObject() As Boolean
        Parent = mForm.cboNguoiDung.SelectedItem
        If mForm.lvRightsAvaible.SelectedItems.Count > 0 Then Quyen = mForm.lvRightsAvaible.SelectedItems(0).Tag
        Return True
    End Function

    ''' <summary>Adds a row with the right's code and name; Tag is this object.</summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Dim item As ListViewItem = Lv.Items.Add(Quyen.Ma)
        item.SubItems.Add(Quyen.Ten)
        item.Tag = Me
        Return True
    End Function
End Class
