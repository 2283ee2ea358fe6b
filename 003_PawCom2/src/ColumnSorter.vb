''' <summary>
''' Orders list view rows by the text of one column, ascending or descending.
''' </summary>
Friend NotInheritable Class ColumnSorter
    Implements IComparer

    Private m_column As Integer
    Private m_order As SortOrder

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        m_column = column
        m_order = order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim result As Integer = String.Compare(CellText(x), CellText(y))
        If m_order = SortOrder.Descending Then result = -result
        Return result
    End Function

    ''' <summary>
    ''' A row without that column sorts as empty text.
    ''' </summary>
    Private Function CellText(ByVal row As Object) As String
        Dim item As ListViewItem = CType(row, ListViewItem)
        If m_column >= item.SubItems.Count Then Return String.Empty
        Return item.SubItems(m_column).Text
    End Function

End Class
