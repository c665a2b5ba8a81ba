''' <summary>
''' CHECKS SMALL RULES OF THE APPLICATION IN ISOLATION: THE ORDER ListViewColumnSorter GIVES,
''' QUOTING OF VALUES, DATE NUMBERING AND HOW TABLE CODES PICK A LIST GROUP. Sorted WRAPS EACH TEXT
''' IN A ListViewItem AND SORTS THE ARRAY WITH A SORTER ON COLUMN 0, SO THE SORTER'S Compare ALONE
''' DECIDES THE ORDER THAT THE TESTS CHECK.
''' </summary>
Public Class RuleTests

    Private Shared Function Sorted(ByVal order As SortOrder, ParamArray texts As String()) As String()
        Dim items As ListViewItem() = texts.Select(Function(text) New ListViewItem(text)).ToArray()
        Array.Sort(items, New ListViewColumnSorter(0, order))
        Return items.Select(Function(item) item.Text).ToArray()
    End Function

    <Fact>
    Public Sub SorterComparesNumbersAsNumbersAndTextWithoutCase()
        ' NUMERIC TEXT COMPARES BY VALUE, SO 9 COMES BEFORE 10 AND 10 BEFORE 100, NOT IN CHARACTER
        ' ORDER.
        Assert.Equal({"9", "10", "100"}, Sorted(SortOrder.Ascending, "100", "9", "10"))
        Assert.Equal({"apple", "Banana", "cherry"}, Sorted(SortOrder.Ascending, "cherry", "apple", "Banana"))
        Assert.Equal({"100", "10", "9"}, Sorted(SortOrder.Descending, "9", "100", "10"))
        ' WITH SortOrder.None, Compare RETURNS 0 EVEN FOR DIFFERENT VALUES, SO THE SORTER LEAVES
        ' ORDER UNDECIDED.
        Assert.Equal(0, New ListViewColumnSorter(0, SortOrder.None).Compare(New ListViewItem("1"), New ListViewItem("2")))
    End Sub

    <Fact>
    Public Sub ValuesAreQuotedAndDatesNumbered()
        ' A SINGLE QUOTE INSIDE THE VALUE IS DOUBLED AND THE WHOLE VALUE IS WRAPPED IN SINGLE
        ' QUOTES.
        Assert.Equal("'O''Brien'", AppState.QuoteValue("O'Brien"))
        ' THE TIME OF DAY IS DROPPED; ONLY YEAR, MONTH AND DAY DIGITS REMAIN, IN THAT ORDER.
        Assert.Equal("20260304", AppState.ToDateNumber(CType(New Date(2026, 3, 4, 15, 30, 0), String)))
    End Sub

    <Fact>
    Public Sub TableCodesGoIntoTheGroupOfTheirPrefix()
        Using list As New ListView()
            list.Groups.AddRange({New ListViewGroup(), New ListViewGroup(), New ListViewGroup()})
            Dim codes As String() = {"K^^`1", "K]^`2", "K^\`3", "K]\`4", "K^K`5", "K]K`6"}
            ' EACH CODE IS ADDED AS AN ITEM BEFORE S_GruppoListView RUNS, AND ITS POSITION IN THE
            ' LIST IS PASSED AS THE INDEX.
            For index As Integer = 0 To codes.Length - 1
                list.Items.Add(codes(index))
                AppState.S_GruppoListView(codes(index), list, index)
            Next
            ' CODES ARE EXPECTED TO FALL INTO GROUPS IN PAIRS, IN THE ORDER THEY WERE ADDED.
            Assert.Equal({0, 0, 1, 1, 2, 2}, list.Items.Cast(Of ListViewItem)().Select(Function(item) list.Groups.IndexOf(item.Group)))
        End Using
    End Sub

End Class
