Partial Public NotInheritable Class MainForm
    Inherits Form

    'FIRST LIST PRINTPAGE
    Private Sub PrintFirstListViewPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles ReportDocument.PrintPage

        ' Prints TableList as a grid, one PrintPage call per page; the _first fields carry
        ' position between calls: _firstRowIndex is the next row, _firstLastRow the page's first
        ' row, _firstSubItemStart the column a continuation page starts at, _firstOverflowCount
        ' whether columns were cut off, and _firstPageCount and _firstContinuedCount the footer
        ' numbers.
        Dim list As ListView = TableList
        Dim mode As Integer = 1
        ' Fonts are made on every page and disposed at the end of the handler; the row height
        ' comes from the 10-point item font.
        Dim itemFont As New Font(StringLookup.GetString("~MV^S"), 10)
        Dim headerFont As New Font(StringLookup.GetString("~MV^S"), 12, FontStyle.Bold)
        Dim titleFont As New Font(StringLookup.GetString("~MV^S"), 15, FontStyle.Bold)
        Dim footerFont As New Font(StringLookup.GetString("~MV^S"), 9)

        ' Column the header and data rows start from; nonzero only on a continuation page.
        Dim startColumn As Integer = 0

        Dim x As Single = e.MarginBounds.Left
        Dim y As Single = e.MarginBounds.Top
        Dim cellText As String = StringLookup.GetString("")
        ' Every row, header included, is three item-font lines tall, the room the wrapping code
        ' fills.
        Dim linesPerRow As Integer = 3
        ' Nonzero once a column on this page has passed the right margin; local, so it starts at
        ' zero on each page.
        Dim overflowWidth As Single = 0
        Dim lineHeight As Single = itemFont.GetHeight(e.Graphics)
        Dim rowsPerPage As Integer = 25

        ' Counts every page event; cleared with the rest of the state once the list is done.
        _firstPageNumber += 1

        'FIRST PRINTED PAGE
        If _firstOverflowCount < 1 Then
            _firstSubItemStart = 0
            _firstPageY = e.MarginBounds.Top
            _firstContinuedCount = 0
            _firstPageCount += 1
        Else     '---GET Y AND X FROM LAST PAGE
            ' The previous page cut columns off, so this page prints the same rows again from the
            ' first column that did not fit, keeping the page number and raising the continuation
            ' count.
            _firstRowIndex = _firstLastRow
            _firstOverflowCount = 0
            y = _firstPageY
            _firstContinuedCount += 1
            startColumn = _firstSubItemStart
        End If

        ' Remembers this page's start row and top so a following continuation page can rewind to
        ' them.
        _firstPageY = y
        _firstLastRow = _firstRowIndex

        'CALCULATE # OF ROWS PER PRINTED PAGE
        Select Case mode
            Case 1
                If _firstRowIndex < 1 Then
                    rowsPerPage = Val(Math.Truncate((e.MarginBounds.Height - (y - e.MarginBounds.Top) - lineHeight * 1) / (lineHeight * linesPerRow)).ToString) - 1

                Else
                    rowsPerPage = Val(Math.Truncate((e.MarginBounds.Height - (y - e.MarginBounds.Top) - lineHeight * 1) / (lineHeight * linesPerRow)).ToString)
                End If
            Case 2
                rowsPerPage = Val(Math.Truncate((e.MarginBounds.Height - (y - e.MarginBounds.Top) - lineHeight * 1) / (lineHeight * linesPerRow)).ToString) - 1
            Case Else
                rowsPerPage = Val(Math.Truncate((e.MarginBounds.Height - (y - e.MarginBounds.Top) - lineHeight * 1) / (lineHeight * linesPerRow)).ToString)
        End Select

        ' At least one row per page, so a margin area shorter than one row still advances through
        ' the list.
        If rowsPerPage < 1 Then
            rowsPerPage = 1
        End If

        ' The field itself is the loop counter, so after the loop it holds the row after the last
        ' one tried, which is where the next page begins.
        For _firstRowIndex = _firstRowIndex To _firstRowIndex + rowsPerPage - 1
            If _firstRowIndex <= list.Items.Count - 1 Then
                ' And and Or do not short-circuit and And binds tighter, so this is (mode = 1 And
                ' row 0) Or (mode = 2 And the page's first row); with mode 1 the header goes above
                ' row 0, also on its continuation pages.
                If mode = 1 And _firstRowIndex < 1 Or (mode = 2 And _firstRowIndex = _firstLastRow) Then
                    For col = startColumn To list.Columns.Count - 1
                        ' Columns 4 units wide or less are skipped entirely, without taking any
                        ' space, so hidden columns do not print.
                        If list.Columns(col).Width > 4 Then
                            ' The first column on a line is drawn even when wider than the page;
                            ' any later one only if its right edge stays inside the margin.
                            If x = e.MarginBounds.Left Or (x + list.Columns(col).Width <= e.MarginBounds.Right) Then
                                cellText = StringLookup.GetString("")
                                Try
                                    cellText = list.Columns(col).Text
                                Catch ex As Exception
                                End Try
                                Using borderPen As New Pen(Brushes.LightGray, 2)
                                    e.Graphics.DrawRectangle(borderPen, x, y, list.Columns(col).Width, lineHeight * linesPerRow)
                                End Using
                                If e.Graphics.MeasureString(cellText, headerFont).Width < list.Columns(col).Width Then
                                    e.Graphics.DrawString(cellText, headerFont, Brushes.DarkGray, x, y)
                                Else
                                    ' Wraps the text character by character into at most three
                                    ' lines: each line grows while it fits the column, the
                                    ' character that first overflows is put back by charIndex -= 1
                                    ' and starts the next line, and text left after the third line
                                    ' is not drawn.
                                    Dim candidate As String = StringLookup.GetString("")
                                    Dim lineText As String = StringLookup.GetString("")
                                    Dim charIndex As Integer = 0
                                    Dim measuredWidth As Single = 0
                                    For lineNumber As Integer = 0 To linesPerRow - 1
                                        measuredWidth = -1.0
                                        ' measuredWidth starts at -1 so the loop runs at least
                                        ' once for each line.
                                        While measuredWidth <= list.Columns(col).Width
                                            charIndex += 1
                                            If charIndex > Len(cellText) Then
                                                ' Forces the while loop to end once every character
                                                ' is used.
                                                measuredWidth = list.Columns(col).Width + 1
                                            Else
                                                candidate = candidate + Mid(cellText, charIndex, 1)
                                                If e.Graphics.MeasureString(candidate, headerFont).Width <= list.Columns(col).Width Then
                                                    lineText = candidate
                                                Else
                                                    charIndex -= 1
                                                End If
                                                ' Measuring the candidate that includes the rejected
                                                ' character pushes the width past the column and
                                                ' ends this line.
                                                measuredWidth = e.Graphics.MeasureString(candidate, headerFont).Width
                                            End If
                                        End While
                                        e.Graphics.DrawString(lineText, headerFont, Brushes.DarkGray, x, y + lineHeight * lineNumber)
                                        lineText = StringLookup.GetString("")
                                        candidate = StringLookup.GetString("")
                                    Next
                                End If
                            End If
                            ' x advances even for a column that was not drawn, so every later
                            ' column on this line also fails the fit test.
                            x += list.Columns(col).Width
                        End If
                    Next
                    y += lineHeight * linesPerRow
                End If
                x = e.MarginBounds.Left
                ' Loops over this row's own sub-items from startColumn, so a row with fewer cells
                ' than columns ends early and cut columns line up with the header on the
                ' continuation page.
                For col = startColumn To list.Items(_firstRowIndex).SubItems.Count - 1
                    If list.Columns(col).Width > 4 Then
                        ' A column that starts right of the left margin and would pass the right
                        ' margin marks the page as cut: only the first such column on this page
                        ' (overflowWidth still 0) is saved as the continuation start and raises
                        ' _firstOverflowCount.
                        If e.MarginBounds.Left <> x And x + list.Columns(col).Width > e.MarginBounds.Right Then
                            If overflowWidth = 0 Then
                                _firstSubItemStart = col
                                _firstOverflowCount = _firstOverflowCount + 1
                                overflowWidth = e.MarginBounds.Left + list.Columns(col).Width
                            Else
                                overflowWidth += list.Columns(col).Width
                            End If
                            ' Requests another page so the cut columns get printed.
                            e.HasMorePages = True
                        End If
                        If x = e.MarginBounds.Left Or (x + list.Columns(col).Width <= e.MarginBounds.Right) Then
                            cellText = StringLookup.GetString("")
                            Try
                                cellText = list.Items(_firstRowIndex).SubItems(col).Text
                            Catch ex As Exception
                            End Try
                            ' Data cells get a thin border, header cells a 2-wide pen.
                            e.Graphics.DrawRectangle(Pens.LightGray, x, y, list.Columns(col).Width, lineHeight * linesPerRow)
                            ' Text narrower than the column is drawn on one line at the cell's
                            ' top-left; wider text goes through the same three-line wrap as the
                            ' header, in the item font.
                            If e.Graphics.MeasureString(cellText, itemFont).Width < list.Columns(col).Width Then
                                e.Graphics.DrawString(cellText, itemFont, Brushes.Black, x, y)
                            Else
                                Dim candidate As String = StringLookup.GetString("")
                                Dim lineText As String = StringLookup.GetString("")
                                Dim charIndex As Integer = 0
                                Dim measuredWidth As Single = 0
                                For lineNumber As Integer = 0 To linesPerRow - 1
                                    measuredWidth = -1.0
                                    While measuredWidth <= list.Columns(col).Width
                                        charIndex += 1
                                        If charIndex > Len(cellText) Then
                                            measuredWidth = list.Columns(col).Width + 1
                                        Else
                                            candidate = candidate + Mid(cellText, charIndex, 1)
                                            If e.Graphics.MeasureString(candidate, itemFont).Width <= list.Columns(col).Width Then
                                                lineText = candidate
                                            Else
                                                charIndex -= 1
                                            End If
                                            measuredWidth = e.Graphics.MeasureString(candidate, itemFont).Width
                                        End If
                                    End While
                                    e.Graphics.DrawString(lineText, itemFont, Brushes.Black, x, y + lineHeight * lineNumber)
                                    lineText = StringLookup.GetString("")
                                    candidate = StringLookup.GetString("")
                                Next
                            End If
                        End If
                        x += list.Columns(col).Width
                    End If
                Next
                y += lineHeight * linesPerRow
                x = e.MarginBounds.Left
                ' Set after each printed row; only the end-of-list check below turns it off.
                e.HasMorePages = True
            Else
                ' Past the last item: another page is still needed if columns were cut off on this
                ' one.
                If _firstOverflowCount > 0 Then
                    e.HasMorePages = True
                End If
            End If
        Next

        ' The footer line sits one item line above the bottom margin, with the page text
        ' right-aligned on it.
        e.Graphics.DrawLine(Pens.DarkGray, e.MarginBounds.Left, e.MarginBounds.Bottom - lineHeight, e.MarginBounds.Right, e.MarginBounds.Bottom - lineHeight)
        ' Footer text is a lookup prefix and the page count, with another lookup text and the
        ' continuation count appended from the first continuation page on.
        Dim pageText As String = StringLookup.GetString("") & _firstPageCount
        If _firstContinuedCount > 0 Then
            pageText += StringLookup.GetString("") & _firstContinuedCount
        End If
        e.Graphics.DrawString(pageText, footerFont, Brushes.DarkGray, e.MarginBounds.Right - e.Graphics.MeasureString(pageText, footerFont).Width, e.MarginBounds.Bottom - lineHeight)


        ' The last row was passed and nothing is left to the right, so every field is reset and
        ' printing stops; the reset also lets the same document be previewed or printed again from
        ' row 0.
        If _firstRowIndex > list.Items.Count - 1 And _firstOverflowCount < 1 Then
            _firstRowIndex = 0
            _firstPageNumber = 0
            _firstPageCount = 0
            _firstContinuedCount = 0
            _firstLastRow = 0
            _firstSubItemStart = 0
            _firstPageY = e.MarginBounds.Top

            e.HasMorePages = False
        End If
        itemFont.Dispose()
        headerFont.Dispose()
        titleFont.Dispose()
        footerFont.Dispose()

    End Sub

    'SECOND LIST PRINTPAGE
    Private Sub PrintSecondListViewPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SummaryDocument.PrintPage

        ' Same algorithm as the TableList handler, for ObjectList, with these fields in the same
        ' roles: _layoutTop is the next row, _layoutSpacingD the page's first row, _layoutSpacingF
        ' the continuation start column, _layoutSpacingH the overflow count, _scaleFactorY the
        ' saved top, _layoutBottom the page number, _layoutSpacingB the continuation count and
        ' _layoutHeight the page-event count.
        Dim list As ListView = ObjectList
        Dim mode As Integer = 1
        Dim itemFont As New Font(StringLookup.GetString("~MV^S"), 10)
        Dim headerFont As New Font(StringLookup.GetString("~MV^S"), 12, FontStyle.Bold)
        Dim titleFont As New Font(StringLookup.GetString("~MV^S"), 15, FontStyle.Bold)
        Dim footerFont As New Font(StringLookup.GetString("~MV^S"), 9)

        Dim startColumn As Integer = 0
        Dim x As Single = e.MarginBounds.Left
        Dim y As Single = e.MarginBounds.Top
        Dim cellText As String = StringLookup.GetString("")
        Dim linesPerRow As Integer = 3
        Dim overflowWidth As Single = 0
        Dim lineHeight As Single = itemFont.GetHeight(e.Graphics)
        Dim rowsPerPage As Integer = 25

        _layoutHeight += 1

        ' A fresh page moves down the list; otherwise the rows of the page before are printed
        ' again from the column where they were cut.
        If _layoutSpacingH < 1 Then
            _layoutSpacingF = 0
            _scaleFactorY = e.MarginBounds.Top
            _layoutSpacingB = 0
            _layoutBottom += 1
        Else     '---GET Y AND X FROM LAST PAGE
            _layoutTop = _layoutSpacingD
            _layoutSpacingH = 0
            y = _scaleFactorY
            _layoutSpacingB += 1
            ' startColumn comes from the column saved when the page before was cut.
            startColumn = _layoutSpacingF
        End If

        _scaleFactorY = y
        _layoutSpacingD = _layoutTop

        Select Case mode
            Case 1
                ' With y at the top this gives one row fewer on pages starting at row 0, leaving
                ' room for the header.
                If _layoutTop < 1 Then
                    rowsPerPage = Val(Math.Truncate((e.MarginBounds.Height - (y - e.MarginBounds.Top) - lineHeight * 1) / (lineHeight * linesPerRow)).ToString) - 1
                Else
                    rowsPerPage = Val(Math.Truncate((e.MarginBounds.Height - (y - e.MarginBounds.Top) - lineHeight * 1) / (lineHeight * linesPerRow)).ToString)
                End If
            Case 2
                rowsPerPage = Val(Math.Truncate((e.MarginBounds.Height - (y - e.MarginBounds.Top) - lineHeight * 1) / (lineHeight * linesPerRow)).ToString) - 1
            Case Else
                rowsPerPage = Val(Math.Truncate((e.MarginBounds.Height - (y - e.MarginBounds.Top) - lineHeight * 1) / (lineHeight * linesPerRow)).ToString)
        End Select

        ' Kept to one row at least, as in the first handler.
        If rowsPerPage < 1 Then
            rowsPerPage = 1
        End If

        ' _layoutTop is the loop counter, so it ends at the row the next page starts from.
        For _layoutTop = _layoutTop To _layoutTop + rowsPerPage - 1
            If _layoutTop <= list.Items.Count - 1 Then
                ' As in the first handler, with mode 1 the header row is drawn only above row 0,
                ' including on continuation pages of that row.
                If mode = 1 And _layoutTop < 1 Or (mode = 2 And _layoutTop = _layoutSpacingD) Then
                    For col = startColumn To list.Columns.Count - 1
                        If list.Columns(col).Width > 4 Then
                            If x = e.MarginBounds.Left Or (x + list.Columns(col).Width <= e.MarginBounds.Right) Then
                                cellText = StringLookup.GetString("")
                                Try
                                    cellText = list.Columns(col).Text
                                Catch ex As Exception
                                End Try
                                Using borderPen As New Pen(Brushes.LightGray, 2)
                                    e.Graphics.DrawRectangle(borderPen, x, y, list.Columns(col).Width, lineHeight * linesPerRow)
                                End Using
                                If e.Graphics.MeasureString(cellText, headerFont).Width < list.Columns(col).Width Then
                                    e.Graphics.DrawString(cellText, headerFont, Brushes.DarkGray, x, y)
                                Else
                                    Dim candidate As String = StringLookup.GetString("")
                                    Dim lineText As String = StringLookup.GetString("")
                                    Dim charIndex As Integer = 0
                                    Dim measuredWidth As Single = 0
                                    For lineNumber As Integer = 0 To linesPerRow - 1
                                        measuredWidth = -1.0
                                        While measuredWidth <= list.Columns(col).Width
                                            charIndex += 1
                                            If charIndex > Len(cellText) Then
                                                measuredWidth = list.Columns(col).Width + 1
                                            Else
                                                candidate = candidate + Mid(cellText, charIndex, 1)
                                                If e.Graphics.MeasureString(candidate, headerFont).Width <= list.Columns(col).Width Then
                                                    lineText = candidate
                                                Else
                                                    charIndex -= 1
                                                End If
                                                measuredWidth = e.Graphics.MeasureString(candidate, headerFont).Width
                                            End If
                                        End While
                                        e.Graphics.DrawString(lineText, headerFont, Brushes.DarkGray, x, y + lineHeight * lineNumber)
                                        lineText = StringLookup.GetString("")
                                        candidate = StringLookup.GetString("")
                                    Next
                                End If
                            End If
                            x += list.Columns(col).Width
                        End If
                    Next
                    y += lineHeight * linesPerRow
                End If
                x = e.MarginBounds.Left
                For col = startColumn To list.Items(_layoutTop).SubItems.Count - 1
                    If list.Columns(col).Width > 4 Then
                        ' The first column on this page to pass the right margin becomes the
                        ' continuation start column in _layoutSpacingF.
                        If e.MarginBounds.Left <> x And x + list.Columns(col).Width > e.MarginBounds.Right Then
                            If overflowWidth = 0 Then
                                _layoutSpacingF = col
                                _layoutSpacingH = _layoutSpacingH + 1
                                overflowWidth = e.MarginBounds.Left + list.Columns(col).Width
                            Else
                                overflowWidth += list.Columns(col).Width
                            End If
                            e.HasMorePages = True
                        End If
                        If x = e.MarginBounds.Left Or (x + list.Columns(col).Width <= e.MarginBounds.Right) Then
                            cellText = StringLookup.GetString("")
                            Try
                                cellText = list.Items(_layoutTop).SubItems(col).Text
                            Catch ex As Exception
                            End Try
                            e.Graphics.DrawRectangle(Pens.LightGray, x, y, list.Columns(col).Width, lineHeight * linesPerRow)
                            If e.Graphics.MeasureString(cellText, itemFont).Width < list.Columns(col).Width Then
                                e.Graphics.DrawString(cellText, itemFont, Brushes.Black, x, y)
                            Else
                                Dim candidate As String = StringLookup.GetString("")
                                Dim lineText As String = StringLookup.GetString("")
                                Dim charIndex As Integer = 0
                                Dim measuredWidth As Single = 0
                                For lineNumber As Integer = 0 To linesPerRow - 1
                                    measuredWidth = -1.0
                                    While measuredWidth <= list.Columns(col).Width
                                        charIndex += 1
                                        If charIndex > Len(cellText) Then
                                            measuredWidth = list.Columns(col).Width + 1
                                        Else
                                            candidate = candidate + Mid(cellText, charIndex, 1)
                                            If e.Graphics.MeasureString(candidate, itemFont).Width <= list.Columns(col).Width Then
                                                lineText = candidate
                                            Else
                                                charIndex -= 1
                                            End If
                                            measuredWidth = e.Graphics.MeasureString(candidate, itemFont).Width
                                        End If
                                    End While
                                    e.Graphics.DrawString(lineText, itemFont, Brushes.Black, x, y + lineHeight * lineNumber)
                                    lineText = StringLookup.GetString("")
                                    candidate = StringLookup.GetString("")
                                Next
                            End If
                        End If
                        x += list.Columns(col).Width
                    End If
                Next
                y += lineHeight * linesPerRow
                x = e.MarginBounds.Left
                e.HasMorePages = True
            Else
                If _layoutSpacingH > 0 Then
                    e.HasMorePages = True
                End If
            End If
        Next

        ' Footer built as in the first handler from _layoutBottom and _layoutSpacingB.
        e.Graphics.DrawLine(Pens.DarkGray, e.MarginBounds.Left, e.MarginBounds.Bottom - lineHeight, e.MarginBounds.Right, e.MarginBounds.Bottom - lineHeight)
        Dim pageText As String = StringLookup.GetString("") & _layoutBottom
        If _layoutSpacingB > 0 Then
            pageText += StringLookup.GetString("") & _layoutSpacingB
        End If
        e.Graphics.DrawString(pageText, footerFont, Brushes.DarkGray, e.MarginBounds.Right - e.Graphics.MeasureString(pageText, footerFont).Width, e.MarginBounds.Bottom - lineHeight)

        ' Resets every field once the list and any cut columns are done, so the next print or
        ' preview starts at row 0.
        If _layoutTop > list.Items.Count - 1 And _layoutSpacingH < 1 Then
            _layoutTop = 0
            _layoutHeight = 0
            _layoutBottom = 0
            _layoutSpacingB = 0
            _layoutSpacingD = 0
            _layoutSpacingF = 0
            _scaleFactorY = e.MarginBounds.Top

            e.HasMorePages = False
        End If
        itemFont.Dispose()
        headerFont.Dispose()
        titleFont.Dispose()
        footerFont.Dispose()

    End Sub

    'PRINT BUTTON CLICK
    Private Sub PrintFirstDocument(ByVal sender As Object, ByVal e As EventArgs) Handles ViewSplitButton.ButtonClick

        Try

            ' The PrinterDialog component is shared; its Document is set on each click so the
            ' printer chosen applies to the list printed here.
            Dim dialog As PrintDialog = PrinterDialog

            dialog.Document = ReportDocument

            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' Printing raises ReportDocument.PrintPage, handled by PrintFirstListViewPage,
                ' once per page.
                dialog.Document.Print()

            End If

        Catch ex As Exception

            ' Any failure, from the dialog or from the page handler, ends in this message instead
            ' of an unhandled exception.
            MsgBox(Localizer.GetText(StringLookup.GetString("VROPLLV]VSZ`LK^RO^MZ")) & StringLookup.GetString(ChrW(17)), MsgBoxStyle.OkOnly, StringLookup.GetString(""))

        End Try

    End Sub
    Private Sub PrintSecondDocument(ByVal sender As Object, ByVal e As EventArgs) Handles ExportSplitButton.ButtonClick
        Try

            Dim dialog As PrintDialog = PrinterDialog

            ' SummaryDocument prints ObjectList through PrintSecondListViewPage.
            dialog.Document = SummaryDocument

            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                dialog.Document.Print()

            End If

        Catch ex As Exception

            MsgBox(Localizer.GetText(StringLookup.GetString("VROPLLV]VSZ`LK^RO^MZ")) & StringLookup.GetString(ChrW(17)), MsgBoxStyle.OkOnly, StringLookup.GetString(""))

        End Try
    End Sub

    'PRINT BUTTON MENU ITEM
    Private Sub PrintSecondDocumentFromMenu(ByVal sender As Object, ByVal e As EventArgs) Handles _printListBelowMenuItem.Click
        Try

            Dim dialog As PrintDialog = PrinterDialog
            dialog.Document = SummaryDocument

            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                dialog.Document.Print()

            End If

        Catch ex As Exception

            MsgBox(Localizer.GetText(StringLookup.GetString("VROPLLV]VSZ`LK^RO^MZ")) & StringLookup.GetString(ChrW(17)), MsgBoxStyle.OkOnly, StringLookup.GetString(""))

        End Try
    End Sub
    Private Sub PreviewSecondDocument(ByVal sender As Object, ByVal e As EventArgs) Handles _previewBelowMenuItem.Click
        Try

            ' The preview runs the same PrintPage handler as printing; the state reset at its end
            ' lets a later print start at row 0.
            PreviewDialog.Document = SummaryDocument
            PreviewDialog.ShowDialog()

        Catch ex As Exception

            MsgBox(Localizer.GetText(StringLookup.GetString("QZLLJQ^`LK^RO^QKZ`VQLK")) & StringLookup.GetString(ChrW(17)), MsgBoxStyle.OkOnly, StringLookup.GetString(""))

        End Try
    End Sub
    Private Sub PrintFirstDocumentFromMenu(ByVal sender As Object, ByVal e As EventArgs) Handles _printListAboveMenuItem.Click
        Try

            Dim dialog As PrintDialog = PrinterDialog
            dialog.Document = ReportDocument

            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                dialog.Document.Print()

            End If

        Catch ex As Exception

            MsgBox(Localizer.GetText(StringLookup.GetString("VROPLLV]VSZ`LK^RO^MZ")) & StringLookup.GetString(ChrW(17)), MsgBoxStyle.OkOnly, StringLookup.GetString(""))

        End Try
    End Sub
    Private Sub PreviewFirstDocument(ByVal sender As Object, ByVal e As EventArgs) Handles _previewAboveMenuItem.Click
        Try

            PreviewDialog.Document = ReportDocument
            PreviewDialog.ShowDialog()

        Catch ex As Exception

            MsgBox(Localizer.GetText(StringLookup.GetString("QZLLJQ^`LK^RO^QKZ`VQLK")) & StringLookup.GetString(ChrW(17)), MsgBoxStyle.OkOnly, StringLookup.GetString(""))

        End Try
    End Sub
    Private Sub ShowPageSetup()

        Try

            ' The dialog edits ReportDocument's settings, and on OK the same PageSettings object
            ' is given to both documents, so both lists print with one layout.
            PageSetup.Document = ReportDocument

            If PageSetup.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ReportDocument.DefaultPageSettings = PageSetup.PageSettings
                SummaryDocument.DefaultPageSettings = PageSetup.PageSettings
            End If

        Catch ex As Exception

            MsgBox(Localizer.GetText(StringLookup.GetString("QZLLJQ^`LK^RO^QKZ`VQLK")) & StringLookup.GetString(ChrW(17)), MsgBoxStyle.OkOnly, StringLookup.GetString(""))

        End Try

    End Sub
    Private Sub PageSetupBelowClick(ByVal sender As Object, ByVal e As EventArgs) Handles _pageSetupBelowMenuItem.Click
        ShowPageSetup()
    End Sub
    Private Sub PageSetupAboveClick(ByVal sender As Object, ByVal e As EventArgs) Handles _pageSetupAboveMenuItem.Click
        ShowPageSetup()
    End Sub
    Private Sub ExitClick(ByVal sender As Object, ByVal e As EventArgs) Handles _exitMenuItem.Click
        Close()
    End Sub
    Private Sub OpenClick(ByVal sender As Object, ByVal e As EventArgs) Handles _openMenuItem.Click
        ' While _selectedIndex is above zero, no new archive is opened and only a message is
        ' shown.
        If AppState._selectedIndex > 0 Then
            MsgBox(Localizer.GetText(StringLookup.GetString("[PR^Q[^" & ChrW(15) & ChrW(14) & ChrW(13))) & StringLookup.GetString(ChrW(19) & ChrW(31)) & Localizer.GetText(StringLookup.GetString("VROPLLV]VSZ`\PQKVQJ^MZ")) & StringLookup.GetString(ChrW(17)) & Environment.NewLine & Environment.NewLine & Localizer.GetText(StringLookup.GetString("[PR^Q[^" & ChrW(15) & ChrW(14) & ChrW(12))) & StringLookup.GetString(ChrW(31)) & Localizer.GetText(StringLookup.GetString("MV^IIV^MZ`OMPXM^RR^")) & StringLookup.GetString(ChrW(17)), MsgBoxStyle.OkOnly, StringLookup.GetString(""))
        Else
            ' CType converts the form's Size to a Point with width as X and height as Y.
            Dim confirmed As Boolean = AppState.ChooseArchive(Location, CType(Size, Point))
            If confirmed = True Then

                ' Runs only when a path was chosen; AppState._archivePath already holds it.
                LoadEntries()
                InitializeView()
                UpdateSelectionState()
            End If
        End If

    End Sub

    Private Sub TablesListMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ResultList.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Each context menu item is enabled exactly when its matching toolbar button is, so
            ' the menu offers only what the buttons allow at that moment.
            SettingsMenuItem.Enabled = _newTableButton.Enabled
            ImportMenuItem.Enabled = EditButton.Enabled
            _renameTableMenuItem.Enabled = _renameTableButton.Enabled
            UndoMenuItem.Enabled = _deleteTableButton.Enabled
            ViewMenuItem.Enabled = _newTableLinkButton.Enabled
            ZoomMenuItem.Enabled = _deleteTableLinkButton.Enabled
            RowContextMenu.Show(Control.MousePosition)
        End If
    End Sub
    ''' <summary>
    ''' Menu item and toolbar button share one handler, so both paths run the same method.
    ''' </summary>
    Private Sub NewTableClick(ByVal sender As Object, ByVal e As EventArgs) Handles SettingsMenuItem.Click, _newTableButton.Click
        NewTable()
    End Sub
    Private Sub EditTableClick(ByVal sender As Object, ByVal e As EventArgs) Handles ImportMenuItem.Click, EditButton.Click
        EditTable()
    End Sub
    Private Sub RenameTableClick(ByVal sender As Object, ByVal e As EventArgs) Handles _renameTableMenuItem.Click, _renameTableButton.Click
        RenameTable()
    End Sub
    Private Sub DeleteTableClick(ByVal sender As Object, ByVal e As EventArgs) Handles UndoMenuItem.Click, _deleteTableButton.Click
        DeleteTable()
    End Sub
    Private Sub NewTableLinkClick(ByVal sender As Object, ByVal e As EventArgs) Handles ViewMenuItem.Click, _newTableLinkButton.Click
        NewTableLink()
    End Sub
    Private Sub DeleteTableLinkClick(ByVal sender As Object, ByVal e As EventArgs) Handles ZoomMenuItem.Click, _deleteTableLinkButton.Click
        DeleteTableLink()
    End Sub
    Private Sub MainListMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TableList.MouseUp
        ' The menu appears only while the new-record button is enabled.
        If e.Button = Windows.Forms.MouseButtons.Right And _newRecordButton.Enabled Then
            SortMenuItem.Enabled = _newRecordButton.Enabled
            GroupMenuItem.Enabled = _deleteRecordButton.Enabled
            ColumnMenuItem.Enabled = _editRecordButton.Enabled
            ListContextMenu.Show(Control.MousePosition)
        End If
    End Sub
    Private Sub RelatedListMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ObjectList.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right And _newElementLinkButton.Enabled Then
            FilterMenuItem.Enabled = _newElementLinkButton.Enabled
            ShowMenuItem.Enabled = _deleteElementLinkButton.Enabled
            HideMenuItem.Enabled = _editElementRecordButton.Enabled
            ExpandMenuItem.Enabled = _newFieldAndLinkButton.Enabled
            TreeContextMenu.Show(Control.MousePosition)
        End If
    End Sub
    Private Sub NewRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles SortMenuItem.Click, _newRecordButton.Click
        NewRecord()
    End Sub
    Private Sub DeleteRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles GroupMenuItem.Click, _deleteRecordButton.Click
        DeleteRecord()
    End Sub
    Private Sub EditRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles ColumnMenuItem.Click, _editRecordButton.Click
        EditRecord()
    End Sub
    Private Sub NewElementLinkClick(ByVal sender As Object, ByVal e As EventArgs) Handles FilterMenuItem.Click, _newElementLinkButton.Click
        NewElementLink()
    End Sub
    Private Sub DeleteElementLinkClick(ByVal sender As Object, ByVal e As EventArgs) Handles ShowMenuItem.Click, _deleteElementLinkButton.Click
        DeleteElementLink()
    End Sub
    Private Sub EditElementRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles HideMenuItem.Click, _editElementRecordButton.Click
        EditElementRecord()
    End Sub
    Private Sub NewFieldAndLinkClick(ByVal sender As Object, ByVal e As EventArgs) Handles ExpandMenuItem.Click, _newFieldAndLinkButton.Click
        NewFieldAndLink()
    End Sub

    Private Sub ShowAboutDialog(ByVal sender As Object, ByVal e As EventArgs) Handles _aboutMenuItem.Click

        Dim dialog As New AboutForm2

        ' ShowDialog blocks until the box closes; forms shown this way are not disposed on close,
        ' hence the explicit Dispose.
        dialog.ShowDialog()
        dialog.Focus()
        dialog.Dispose()

    End Sub

    Private Sub EnglishClick(ByVal sender As Object, ByVal e As EventArgs) Handles _englishMenuItem.Click
        ' The token is stored before ApplyLanguage runs, since Translate reads AppState._language
        ' on every call.
        AppState._language = StringLookup.GetString("ZQX")
        ApplyLanguage()
    End Sub
    Private Sub SpanishClick(ByVal sender As Object, ByVal e As EventArgs) Handles _spanishMenuItem.Click
        AppState._language = StringLookup.GetString("ZLO")
        ApplyLanguage()
    End Sub
    Private Sub ItalianClick(ByVal sender As Object, ByVal e As EventArgs) Handles _italianMenuItem.Click
        AppState._language = StringLookup.GetString("VK^")
        ApplyLanguage()
    End Sub


    ''' <summary>
    ''' Runs once before the first MainForm is created or a shared member used, so the assembly
    ''' resolver is hooked up before the form's instance code runs.
    ''' </summary>
    Shared Sub New()
        AssemblyResolver.Initialize()
    End Sub
End Class
