Imports System.Drawing.Printing
Imports System.Reflection

Public Class PrintTests

    ''' <summary>
    ''' USED BOTH TO FILL EACH LIST AND AS THE END ROW OF THE LAST PAGE.
    ''' </summary>
    Private Const RowCount As Integer = 60

    'MORE ROWS THAN ONE PAGE HOLDS AND MORE COLUMNS THAN ONE PAGE WIDTH
    Private Shared Sub Fill(ByVal list As ListView)
        list.Columns.Clear()
        For column As Integer = 0 To 9
            ' TEN COLUMNS OF 150 PIXELS MAKE THE LIST 1500 WIDE.
            list.Columns.Add("Column " & column, 150)
        Next
        For row As Integer = 0 To RowCount - 1
            ' THE FIRST COLUMN HOLDS THE ROW NUMBER AND EACH SUB-ITEM "ROW/COLUMN", SO EVERY CELL
            ' TEXT IS DISTINCT.
            Dim item As ListViewItem = list.Items.Add(CStr(row))
            For column As Integer = 1 To 9
                item.SubItems.Add(row & "/" & column)
            Next
        Next
    End Sub

    'RENDERS DOCUMENT THROUGH A PreviewPrintController; EACH PAGE AS {FIRST ROW, END ROW, FIRST COLUMN},
    'READ FROM THE FORM'S PRINT STATE: ITS ROW INDEX, LAST ROW, OVERFLOW COUNT AND SUB-ITEM START
    Private Shared Function Pages(ByVal form As MainForm, ByVal document As PrintDocument, ByVal ParamArray state As String()) As List(Of Integer())
        ' LOOKS UP THE PRIVATE INSTANCE FIELD NAMED BY state(index) THROUGH REFLECTION AND
        ' CONVERTS ITS VALUE TO INTEGER.
        Dim read As Func(Of Integer, Integer) = Function(index) CInt(GetType(MainForm).GetField(state(index), BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form))
        Dim result As New List(Of Integer())
        Dim page As Integer() = Nothing
        Dim before As QueryPageSettingsEventHandler = Sub(sender, e)
                                                          ' QueryPageSettings IS RAISED BEFORE EACH PAGE; A
                                                          ' POSITIVE OVERFLOW COUNT MEANS THE PAGE CONTINUES
                                                          ' THE SAME ROWS FURTHER RIGHT, SO ITS FIRST ROW
                                                          ' COMES FROM THE LAST-ROW FIELD AND ITS FIRST COLUMN
                                                          ' FROM THE SUB-ITEM START. OTHERWISE IT STARTS AT
                                                          ' THE ROW INDEX IN COLUMN 0.
                                                          Dim continued As Boolean = read(2) > 0
                                                          page = {read(If(continued, 1, 0)), 0, If(continued, read(3), 0)}
                                                      End Sub
        Dim after As PrintPageEventHandler = Sub(sender, e)
                                                 ' THE END ROW IS FILLED IN AFTER THE PAGE PRINTS:
                                                 ' THE ROW INDEX REACHED, CAPPED AT RowCount, OR
                                                 ' RowCount ON THE LAST PAGE. A PAGE THAT STARTED AT
                                                 ' ROW 0 WITH THE INDEX NOW AT 25 BECOMES {0, 25, 0}.
                                                 page(1) = If(e.HasMorePages, Math.Min(read(0), RowCount), RowCount)
                                                 result.Add(page)
                                                 ' STOPS THE JOB ONCE 101 PAGES ARE RECORDED, SO A
                                                 ' DOCUMENT THAT KEEPS SETTING HasMorePages STILL
                                                 ' ENDS.
                                                 e.Cancel = result.Count > 100
                                             End Sub
        AddHandler document.QueryPageSettings, before
        AddHandler document.PrintPage, after
        ' RENDERS PAGES TO PREVIEW IMAGES, SO NO PRINTER IS USED.
        document.PrintController = New PreviewPrintController()
        document.Print()
        ' THE HANDLERS MUST COME OFF, BECAUSE THE SAME DOCUMENT IS PRINTED AGAIN AND WOULD
        ' OTHERWISE RECORD EACH PAGE TWICE.
        RemoveHandler document.QueryPageSettings, before
        RemoveHandler document.PrintPage, after
        Return result
    End Function

    'PAGES FROM THE FIRST COLUMN FOLLOW EACH OTHER DOWN THE LIST; THE OTHERS REPEAT THEIR ROWS
    Private Shared Sub AssertEveryRowOnce(ByVal pages As List(Of Integer()))
        Dim nextRow As Integer = 0
        For index As Integer = 0 To pages.Count - 1
            ' A PAGE AT COLUMN 0 STARTS A NEW BAND OF ROWS, WHICH MUST BEGIN WHERE THE LAST BAND
            ' ENDED.
            If pages(index)(2) = 0 Then
                Assert.Equal(nextRow, pages(index)(0))
                nextRow = pages(index)(1)
            Else
                ' A PAGE AT A LATER COLUMN MUST SHOW THE SAME FIRST AND END ROW AS THE PAGE BEFORE
                ' IT.
                Assert.Equal(pages(index - 1).Take(2), pages(index).Take(2))
            End If
        Next
        ' THE LAST BAND MUST END AT RowCount, SO NO ROW IS LEFT OUT.
        Assert.Equal(RowCount, nextRow)
        ' AT LEAST TWO BANDS AND ONE PAGE AT A LATER COLUMN PROVE THAT BOTH ROWS AND COLUMNS
        ' SPILLED OVER.
        Assert.True(pages.Where(Function(page) page(2) = 0).Count() > 1)
        Assert.Contains(pages, Function(page) page(2) > 0)
    End Sub

    <Fact>
    Public Sub EachDocumentPrintsEveryRowOnceOnFurtherPagesAndEnds()
        Using form As MainForm = Archive.ShowForm()
            Fill(form.TableList)
            Fill(form.ObjectList)
            ' THE FIELD NAMES ARE IN THE ORDER THAT read EXPECTS: ROW INDEX, LAST ROW, OVERFLOW
            ' COUNT, SUB-ITEM START. THE SUMMARY DOCUMENT USES THE FOUR _layout FIELDS IN THAT
            ' SAME ORDER.
            Dim above As String() = {"_firstRowIndex", "_firstLastRow", "_firstOverflowCount", "_firstSubItemStart"}
            Dim below As String() = {"_layoutTop", "_layoutSpacingD", "_layoutSpacingH", "_layoutSpacingF"}
            Dim firstRun As List(Of Integer()) = Pages(form, form.ReportDocument, above)
            AssertEveryRowOnce(firstRun)
            ' A SECOND PRINT MUST GIVE THE SAME PAGES, SO PRINT STATE MUST NOT CARRY OVER FROM ONE
            ' JOB TO THE NEXT.
            Assert.Equal(firstRun, Pages(form, form.ReportDocument, above))
            firstRun = Pages(form, form.SummaryDocument, below)
            AssertEveryRowOnce(firstRun)
            Assert.Equal(firstRun, Pages(form, form.SummaryDocument, below))
        End Using
    End Sub

    <Fact>
    Public Sub PageSetupChoiceReachesBothDocuments()
        Using form As MainForm = Archive.ShowForm()
            Archive.Answering(Sub(dialog)
                                  Dim orientation As Control = dialog.Controls.OfType(Of GroupBox)().First(Function(box) box.Text = "Orientation")
                                  ' THE AMPERSAND IS STRIPPED BECAUSE IT ONLY MARKS A MNEMONIC IN
                                  ' THE CAPTION.
                                  orientation.Controls.OfType(Of RadioButton)().First(Function(button) button.Text.Replace("&", "") = "Landscape").Checked = True
                                  Archive.Accept(dialog)
                              End Sub, Sub() form._pageSetupAboveMenuItem.PerformClick())
            ' LANDSCAPE CHOSEN FROM THE ABOVE ITEM MUST REACH BOTH DOCUMENTS.
            Assert.True(form.ReportDocument.DefaultPageSettings.Landscape)
            Assert.True(form.SummaryDocument.DefaultPageSettings.Landscape)
            ' CANCELLING THE BELOW DIALOG MUST LEAVE THE EARLIER LANDSCAPE CHOICE UNCHANGED.
            Archive.Answering(AddressOf Archive.Cancel, Sub() form._pageSetupBelowMenuItem.PerformClick())
            Assert.True(form.SummaryDocument.DefaultPageSettings.Landscape)
        End Using
    End Sub

    'EACH ITEM OPENS THE PRINT OR PREVIEW DIALOG FOR ITS OWN LIST, AND PRINTING RAISES NO ERROR
    <Fact>
    Public Sub PrintAndPreviewItemsServeTheirOwnList()
        Using form As MainForm = Archive.TwoTables()
            form.TableList.Items(0).Selected = True
            form.FilterCombo.SelectedIndex = 0
            Dim shown As New List(Of String)
            Archive.Answering(Sub(dialog)
                                  If TypeOf dialog Is PrintPreviewDialog Then
                                      shown.Add("Preview " & If(CType(dialog, PrintPreviewDialog).Document Is form.ReportDocument, "above", "below"))
                                      dialog.Close()
                                  Else
                                      ' ANY DIALOG THAT IS NOT A PREVIEW IS RECORDED BY ITS TITLE,
                                      ' PLUS THE DOCUMENT THE PRINT DIALOG HOLDS AT THAT MOMENT.
                                      shown.Add(dialog.Text & " " & If(form.PrinterDialog.Document Is form.ReportDocument, "above", "below"))
                                      Archive.Accept(dialog)
                                  End If
                              End Sub, Sub()
                                           ' THE SPLIT BUTTON'S OWN CLICK COMES FIRST IN EACH
                                           ' HALF; THE EXPECTED LIST SHOWS IT OPENING THE PRINT
                                           ' DIALOG FOR ITS LIST, JUST AS THE PRINT ITEM THAT
                                           ' FOLLOWS DOES.
                                           form.ViewSplitButton.PerformButtonClick()
                                           form._printListAboveMenuItem.PerformClick()
                                           form._previewAboveMenuItem.PerformClick()
                                           form.ExportSplitButton.PerformButtonClick()
                                           form._printListBelowMenuItem.PerformClick()
                                           form._previewBelowMenuItem.PerformClick()
                                       End Sub)
            Assert.Equal({"Print above", "Print above", "Preview above", "Print below", "Print below", "Preview below"}, shown)
        End Using
    End Sub

End Class
