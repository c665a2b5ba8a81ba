''' <summary>
''' Orders ListView rows by the text of one column for ListView.Sort; the column and direction are
''' fixed when it is built, each comparison reads both rows' cell text through ColumnText, and
''' SortOrder.None makes every pair equal.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    Private ReadOnly _column As Integer
    Private ReadOnly _order As SortOrder

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        _column = column
        _order = order
    End Sub

    'TWO NUMBERS COMPARE AS NUMBERS, ANY OTHER TEXT WITHOUT CASE
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        If _order = SortOrder.None Then
            Return 0
        End If
        Dim first As String = ColumnText(CType(x, ListViewItem))
        Dim second As String = ColumnText(CType(y, ListViewItem))
        Dim result As Integer
        ' IsNumeric and CDbl both follow the current culture; a number against text falls to the
        ' text comparison.
        If IsNumeric(first) And IsNumeric(second) Then
            result = CDbl(first).CompareTo(CDbl(second))
        Else
            result = String.Compare(first, second, StringComparison.CurrentCultureIgnoreCase)
        End If
        If _order = SortOrder.Descending Then
            Return -result
        End If
        Return result
    End Function

    'A ROW WITHOUT THE COLUMN SORTS AS EMPTY TEXT
    Private Function ColumnText(ByVal item As ListViewItem) As String
        If _column < item.SubItems.Count Then
            Return item.SubItems(_column).Text
        End If
        Return ""
    End Function

End Class
