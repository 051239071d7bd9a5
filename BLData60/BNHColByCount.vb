''' <summary>
''' A collection of business objects of one table, kept in a SortedList under each object's creation
''' number (its Count), so that they enumerate in the order they were made.
''' </summary>
Public Class BNHColByCount(Of T)
    Inherits BNHBaseDataClass
    Implements IEnumerable
    Protected ReadOnly mCol As New SortedList
    Private ReadOnly KeyOf As Func(Of T, Integer)

    Protected Sub New(ByVal KeyOf As Func(Of T, Integer))
        Me.KeyOf = KeyOf
    End Sub

    ''' <summary>Adds mObj; one already here is refused with a message.</summary>
    Public Sub Add(ByVal mObj As T)
        Try
            mCol.Add(KeyOf(mObj), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Remove(ByVal mObj As T)
        mCol.Remove(KeyOf(mObj))
    End Sub

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
End Class
