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
        Dim first As String = CType(x, ListViewItem).SubItems(_column).Text
        Dim second As String = CType(y, ListViewItem).SubItems(_column).Text
        Dim result As Integer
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

End Class
