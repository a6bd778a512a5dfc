''' <summary>
''' Orders ListView items by the text of the subitem at one column index, compared with
''' String.Compare. Descending order works by swapping the two items before the comparison, not by
''' negating the result. Any other SortOrder, including None, sorts ascending. The parameterless
''' constructor sorts column 0 ascending.
''' </summary>
Friend NotInheritable Class ListViewItemComparerImport
    Implements IComparer

    Private ReadOnly column As Integer
    Private ReadOnly m_SortOrder As SortOrder

    Public Sub New()
        column = 0
        m_SortOrder = SortOrder.Ascending
    End Sub

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        Me.column = column
        Me.m_SortOrder = order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim item1, item2 As ListViewItem
        If m_SortOrder = SortOrder.Descending Then
            item2 = CType(x, ListViewItem)
            item1 = CType(y, ListViewItem)
        Else
            item1 = CType(x, ListViewItem)
            item2 = CType(y, ListViewItem)
        End If
        Return String.Compare(item1.SubItems(column).Text, item2.SubItems(column).Text)
    End Function
End Class
