''' <summary>
''' Sorts ListView rows by one column's text, in the order given: numbers and dates by value when
''' both cells hold one, other text alphabetically.
''' </summary>
Public Class ListViewComparer
    Implements System.Collections.IComparer

    ''' <summary>
    ''' The index into SubItems, where index 0 is the item's own text.
    ''' </summary>
    Private mColumn As Integer
    Private mOrder As SortOrder

    Public Sub New(ByVal Column As Integer, ByVal Order As SortOrder)
        mColumn = Column
        mOrder = Order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim textX As String = CellText(DirectCast(x, ListViewItem))
        Dim textY As String = CellText(DirectCast(y, ListViewItem))
        Dim numberX, numberY As Double
        Dim dateX, dateY As Date
        Dim result As Integer

        ' Both cells must parse to use number order. For example, "10" against "9" compares 10
        ' with 9 and sorts after it, where text order would put "10" first.
        If Double.TryParse(textX, numberX) AndAlso Double.TryParse(textY, numberY) Then
            result = numberX.CompareTo(numberY)
        ElseIf Date.TryParse(textX, dateX) AndAlso Date.TryParse(textY, dateY) Then
            result = dateX.CompareTo(dateY)
        Else
            result = String.Compare(textX, textY, StringComparison.CurrentCultureIgnoreCase)
        End If

        ' Negating reverses the order, and equal cells stay 0.
        If mOrder = SortOrder.Descending Then result = -result
        Return result
    End Function

    Private Function CellText(ByVal Item As ListViewItem) As String
        ' A row with too few subitems gives an empty cell, which never parses and so sorts as
        ' text.
        If mColumn < Item.SubItems.Count Then Return Item.SubItems(mColumn).Text
        Return ""
    End Function

End Class
