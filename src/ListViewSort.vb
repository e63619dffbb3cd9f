''' <summary>
''' Comparers for ListView.ListViewItemSorter: each compares two rows by the text of one column,
''' read as a number, a date or a string, in the given order.
''' </summary>
Public Class ListViewNumericSort
    Implements IComparer

    Private sortCol As Integer
    Private sortDir As SortOrder

    Public Sub New(ByVal Column As Integer, ByVal Order As SortOrder)
        sortCol = Column
        sortDir = Order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Val reads the leading number, so "4.37 GB" compares as 4.37.
        Dim result As Integer = Val(CellText(x, sortCol)).CompareTo(Val(CellText(y, sortCol)))
        If sortDir = SortOrder.Descending Then result = -result
        Return result
    End Function

    ' A row with fewer cells than the column counts as an empty cell.
    Friend Shared Function CellText(ByVal item As Object, ByVal Column As Integer) As String
        Dim lvi As ListViewItem = CType(item, ListViewItem)
        If Column < lvi.SubItems.Count Then Return lvi.SubItems(Column).Text
        Return ""
    End Function

End Class

Public Class ListViewDateSort
    Implements IComparer

    Private sortCol As Integer
    Private sortDir As SortOrder

    Public Sub New(ByVal Column As Integer, ByVal Order As SortOrder)
        sortCol = Column
        sortDir = Order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim result As Integer = ToDate(ListViewNumericSort.CellText(x, sortCol)).CompareTo(ToDate(ListViewNumericSort.CellText(y, sortCol)))
        If sortDir = SortOrder.Descending Then result = -result
        Return result
    End Function

    ' Text that is not a date sorts before every date.
    Private Shared Function ToDate(ByVal text As String) As Date
        If IsDate(text) Then Return CDate(text)
        Return Date.MinValue
    End Function

End Class

Public Class ListViewStringSort
    Implements IComparer

    Private sortCol As Integer
    Private sortDir As SortOrder

    Public Sub New(ByVal Column As Integer, ByVal Order As SortOrder)
        sortCol = Column
        sortDir = Order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim result As Integer = StrComp(ListViewNumericSort.CellText(x, sortCol), ListViewNumericSort.CellText(y, sortCol), CompareMethod.Text)
        If sortDir = SortOrder.Descending Then result = -result
        Return result
    End Function

End Class
