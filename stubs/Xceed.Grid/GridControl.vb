' A stand-in for Xceed's grid control (Xceed.Grid), a third-party grid that no package registry
' serves: only the members that SyviVex calls, with real rows shown in a ListView in details view.

''' <summary>The grid: its rows are the list's items, its cells their sub-items.</summary>
Public Class GridControl
    Inherits ListView
    Public ReadOnly Property DataRows As DataRowCollection

    Public Sub New()
        View = View.Details
        FullRowSelect = True
        DataRows = New DataRowCollection(Me)
    End Sub
End Class

''' <summary>The grid's data rows, in the order they were added.</summary>
Public Class DataRowCollection
    Inherits List(Of DataRow)
    Private ReadOnly mGrid As GridControl

    Friend Sub New(ByVal Grid As GridControl)
        mGrid = Grid
    End Sub

    ''' <summary>Adds an empty row at the end of the grid and returns it.</summary>
    Public Function AddNew() As DataRow
        Dim row As New DataRow
        mGrid.Items.Add(row.Item)
        Add(row)
        Return row
    End Function
End Class

''' <summary>One row of the grid.</summary>
Public Class DataRow
    Friend ReadOnly Item As New ListViewItem

    Public Property Font As Font
        Get
            Return Item.Font
        End Get
        Set(ByVal value As Font)
            Item.Font = value
        End Set
    End Property

    Public Property Tag As Object
        Get
            Return Item.Tag
        End Get
        Set(ByVal value As Object)
            Item.Tag = value
        End Set
    End Property

    ''' <summary>The cell of column Index (from 0), made when first asked for.</summary>
    Public ReadOnly Property Cells(ByVal Index As Integer) As Cell
        Get
            While Item.SubItems.Count <= Index
                Item.SubItems.Add("")
            End While
            Return New Cell(Item.SubItems(Index))
        End Get
    End Property
End Class

''' <summary>One cell of a row; its value is shown as text.</summary>
Public Class Cell
    Private ReadOnly mSubItem As ListViewItem.ListViewSubItem

    Friend Sub New(ByVal SubItem As ListViewItem.ListViewSubItem)
        mSubItem = SubItem
    End Sub

    Public Property Value As Object
        Get
            Return mSubItem.Text
        End Get
        Set(ByVal value As Object)
            mSubItem.Text = CStr(value)
        End Set
    End Property
End Class
