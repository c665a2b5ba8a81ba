Imports System.Data.SQLite
Imports System.Reflection

Public Class MainWindowTests

    <Fact>
    Public Sub LanguageItemsSwitchTheCaptions()
        Using form As MainForm = Archive.ShowForm()
            ' The Spanish item rewrites the captions at once. The menu item paired with a button
            ' gets the same text as that button.
            form._spanishMenuItem.PerformClick()
            Assert.Equal({"Archivo", "Nueva tabla", "Nueva tabla", "Imprimir"}, {form._fileMenuItem.Text, form._newTableButton.Text, form.SettingsMenuItem.Text, form.ExportSplitButton.Text})
            ' The table-code prefix passes through Translate unchanged.
            Assert.Equal("K^^`", Localizer.Translate("K^^`"))
            form._italianMenuItem.PerformClick()
            Assert.Equal({"Strumenti", "Nuova tabella", "Elenco"}, {form._toolsMenuItem.Text, form._newTableButton.Text, form.FindButton.Text})
            ' Switching back to English restores the English captions.
            form._englishMenuItem.PerformClick()
            Assert.Equal({"Tools", "New table", "List"}, {form._toolsMenuItem.Text, form._newTableButton.Text, form.FindButton.Text})
        End Using
    End Sub

    <Fact>
    Public Sub ViewButtonsCheckThemselvesAloneAndSetTheView()
        Using form As MainForm = Archive.ShowForm()
            ' The arrays are read by index: button i should give views(i) and groups(i).
            Dim buttons As ToolStripButton() = {form.SaveButton, form.UndoButton, form.RedoButton, form.FindButton}
            Dim views As View() = {View.LargeIcon, View.SmallIcon, View.SmallIcon, View.List}
            Dim groups As Boolean() = {True, True, False, True}
            For index As Integer = 0 To 3
                buttons(index).PerformClick()
                Assert.Equal(views(index), form.ResultList.View)
                Assert.Equal(groups(index), form.ResultList.ShowGroups)
                ' The indexed Select overload builds the expected pattern, in which only the
                ' clicked button is checked.
                Assert.Equal(buttons.Select(Function(button, other) other = index), buttons.Select(Function(button) button.Checked))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ColumnClickSortsNumbersAsNumbersAndTextWithoutCase()
        Using form As MainForm = Archive.TwoTables()
            ' OnColumnClick is protected on ListView, so reflection is used to raise ColumnClick
            ' as a header click would, reaching MainListColumnClick.
            Dim click As MethodInfo = GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            click.Invoke(form.TableList, {New ColumnClickEventArgs(0)})
            ' A text sort would give 1, 10, 2. A numeric sort gives 1, 2, 10.
            Assert.Equal({"1", "2", "10"}, Archive.Texts(form.TableList, 0))
            ' The names a, b and C sort regardless of case.
            click.Invoke(form.TableList, {New ColumnClickEventArgs(1)})
            Assert.Equal({"a", "b", "C"}, Archive.Texts(form.TableList, 1))
            ' A record and a relation are chosen so ObjectList is filled from the second table.
            form.TableList.Items(0).Selected = True
            form.FilterCombo.SelectedIndex = 0
            click.Invoke(form.ObjectList, {New ColumnClickEventArgs(1)})
            Assert.Equal({"eight", "Seven"}, Archive.Texts(form.ObjectList, 1))
        End Using
    End Sub

    <Fact>
    Public Sub ElementLinkButtonsNeedARecordAndARelation()
        Using form As MainForm = Archive.TwoTables()
            ' Only the second table is offered, because the first is current.
            Assert.Equal({Archive.Second}, form.FilterCombo.Items.Cast(Of String)())
            ' Table-level controls are on once a table is chosen. Record-level controls wait for a
            ' selected row.
            Assert.True(form._newRecordButton.Enabled And form.EditButton.Enabled And form.FilterBox.Enabled)
            form.TableList.Items(0).Selected = True
            Assert.True(form._editRecordButton.Enabled And form._deleteRecordButton.Enabled)
            ' Link and print controls stay off until a relation is chosen.
            Assert.False(form._newElementLinkButton.Enabled Or form._newFieldAndLinkButton.Enabled Or form.ExportSplitButton.Enabled)
            form.FilterCombo.SelectedIndex = 0
            Assert.Equal(2, form.ObjectList.Items.Count)
            Assert.True(form._newElementLinkButton.Enabled And form._newFieldAndLinkButton.Enabled And form.ExportSplitButton.Enabled)
            Assert.False(form._editElementRecordButton.Enabled)
            form.ObjectList.Items(0).Selected = True
            Assert.True(form._editElementRecordButton.Enabled And form._deleteElementLinkButton.Enabled)
            ' Deselecting the record is expected to turn the link controls off again and empty the
            ' related list.
            form.TableList.Items(0).Selected = False
            Assert.False(form._newElementLinkButton.Enabled Or form._newFieldAndLinkButton.Enabled Or form.ExportSplitButton.Enabled)
            Assert.Empty(form.ObjectList.Items)
        End Using
    End Sub

    <Fact>
    Public Sub FilterButtonsKeepTheRowsHoldingTheText()
        Using form As MainForm = Archive.TwoTables()
            ' Filtering is case-insensitive, so "c" keeps only the row holding "C".
            form.FilterBox.Text = "c"
            form.OpenButton.PerformClick()
            Assert.Equal({"C"}, Archive.Texts(form.TableList, 1))
            ' An empty filter brings back all three rows.
            form.FilterBox.Text = ""
            form.OpenButton.PerformClick()
            Assert.Equal(3, form.TableList.Items.Count)
            form.TableList.Items(0).Selected = True
            form.FilterCombo.SelectedIndex = 0
            ' "EIGHT" matches "eight" in row 8 of the second table.
            form.SearchBox.Text = "EIGHT"
            form.AddButton.PerformClick()
            Assert.Equal({"8"}, Archive.Texts(form.ObjectList, 0))
        End Using
    End Sub

    <Fact>
    Public Sub NewRecordIsInsertedChosenAndEdited()
        Using form As MainForm = Archive.TwoTables()
            ' The first table has one column after id, so a single prompt appears and gets "Dora".
            ' The new id is 11, one more than the largest id, 10.
            Archive.Answering(Archive.Typing("Dora"), Sub() form._newRecordButton.PerformClick())
            Assert.Equal("Dora", Archive.Query("SELECT name FROM [" & Archive.First & "] WHERE id = 11"))
            Assert.Equal({"11", "Dora"}, {form.TableList.SelectedItems(0).Text, form.TableList.SelectedItems(0).SubItems(1).Text})
        End Using
    End Sub

    <Fact>
    Public Sub EditRecordAsksForEachFieldAndWritesTheRow()
        Using form As MainForm = Archive.TwoTables()
            ' Row 10 is found by its text, since the list order depends on sorting.
            form.TableList.Items.Cast(Of ListViewItem)().First(Function(item) item.Text = "10").Selected = True
            Archive.Answering(Archive.Typing("Anna"), Sub() form._editRecordButton.PerformClick())
            Assert.Equal("Anna", Archive.Query("SELECT name FROM [" & Archive.First & "] WHERE id = 10"))
            ' The WHERE clause limits the update to one row, so row 2 is unchanged.
            Assert.Equal("b", Archive.Query("SELECT name FROM [" & Archive.First & "] WHERE id = 2"))
            ' The refilled list has the edited row selected again, showing the new value.
            Assert.Equal("Anna", form.TableList.SelectedItems(0).SubItems(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub EditElementRecordWritesTheRelatedRow()
        Using form As MainForm = Archive.TwoTables()
            form.TableList.Items(0).Selected = True
            form.FilterCombo.SelectedIndex = 0
            form.ObjectList.Items.Cast(Of ListViewItem)().First(Function(item) item.Text = "8").Selected = True
            ' Only the title column is prompted, and row 7 keeps its value.
            Archive.Answering(Archive.Typing("Eight"), Sub() form._editElementRecordButton.PerformClick())
            Assert.Equal("Eight", Archive.Query("SELECT title FROM [" & Archive.Second & "] WHERE id = 8"))
            Assert.Equal("Seven", Archive.Query("SELECT title FROM [" & Archive.Second & "] WHERE id = 7"))
        End Using
    End Sub

    'EACH TABLE JOB CHANGES THE ARCHIVE, THEN ITS RELOAD STOPS AT LoadEntries' HIDDEN QUERY
    <Fact>
    Public Sub TableJobsChangeTheArchiveBeforeTheHiddenReload()
        Using form As MainForm = Archive.TwoTables()
            ' Cancelling the name prompt leaves an empty name, so no statement runs and nothing is
            ' thrown.
            Archive.Answering(AddressOf Archive.Cancel, Sub() form._newTableButton.PerformClick())
            ' Each job is expected to throw during the reload, and the query after it confirms the
            ' change was already written.
            Assert.Throws(Of SQLiteException)(Sub() Archive.Answering(Archive.Typing("K^^`3"), Sub() form._newTableButton.PerformClick()))
            Assert.Equal("1", Archive.Query("SELECT count(*) FROM sqlite_master WHERE name = 'K^^`3'"))
            Assert.Throws(Of SQLiteException)(Sub() Archive.Answering(Archive.Typing("born"), Sub() form.EditButton.PerformClick()))
            ' count(born) succeeds with 0, so the column exists and holds only NULLs.
            Assert.Equal("0", Archive.Query("SELECT count(born) FROM [" & Archive.First & "]"))
            Assert.Throws(Of SQLiteException)(Sub() Archive.Answering(Archive.Typing("K^^`4"), Sub() form._renameTableButton.PerformClick()))
            ' The renamed table keeps its three rows.
            Assert.Equal("3", Archive.Query("SELECT count(*) FROM [K^^`4]"))
        End Using
        ' A fresh form is needed because the first table has just been renamed.
        Using form As MainForm = Archive.TwoTables()
            ' Accepting the confirmation drops the table before the reload throws.
            Assert.Throws(Of SQLiteException)(Sub() Archive.Answering(AddressOf Archive.Accept, Sub() form._deleteTableButton.PerformClick()))
            Assert.Equal("0", Archive.Query("SELECT count(*) FROM sqlite_master WHERE name = '" & Archive.First & "'"))
        End Using
    End Sub

    'THE LINK DIALOG OFFERS THE OTHER TABLES; A CHOICE GOES ON INTO THE HIDDEN LINK QUERIES
    <Fact>
    Public Sub LinkJobsOfferTheOtherTables()
        Using form As MainForm = Archive.TwoTables()
            Dim offered As String = ""
            ' The dialog is read and then closed without a choice, and the busy flag must end up
            ' False.
            Archive.Answering(Sub(dialog)
                                  offered = dialog.Text & ": " & String.Join(",", dialog.Controls.OfType(Of ListBox)().First().Items.Cast(Of String)())
                                  dialog.Close()
                              End Sub, Sub() form._newTableLinkButton.PerformClick())
            Assert.Equal("Link table: " & Archive.Second, offered)
            Assert.False(AppState._isBusy)
            ' Choosing the first offered table and accepting is expected to end in a
            ' SQLiteException.
            Assert.Throws(Of SQLiteException)(Sub() Archive.Answering(Sub(dialog)
                                                                          dialog.Controls.OfType(Of ListBox)().First().SelectedIndex = 0
                                                                          Archive.Accept(dialog)
                                                                      End Sub, Sub() form._deleteTableLinkButton.PerformClick()))
        End Using
    End Sub

    'DELETE RECORD, NEW AND DELETE ELEMENT LINK AND NEW FIELD AND LINK STOP INSIDE SQLITE AT THEIR HIDDEN QUERIES
    <Fact>
    Public Sub RecordLinkJobsStopAtTheirHiddenQueries()
        Using form As MainForm = Archive.TwoTables()
            ' A record, a relation and a related row are all selected, so all four buttons are
            ' enabled.
            form.TableList.Items(0).Selected = True
            form.FilterCombo.SelectedIndex = 0
            form.ObjectList.Items(0).Selected = True
            For Each button As ToolStripButton In {form._deleteRecordButton, form._newElementLinkButton, form._deleteElementLinkButton, form._newFieldAndLinkButton}
                Dim refusal As Exception = Record.Exception(Sub() Archive.Answering(AddressOf Archive.Accept, Sub() button.PerformClick()))
                ' The exception must be thrown from code in the SQLite library's assembly, not
                ' from the form.
                Assert.Same(GetType(SQLiteConnection).Assembly, refusal.TargetSite.DeclaringType.Assembly)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub OpenAsksForTheArchiveAndGoesOnIntoLoadEntries()
        Using form As MainForm = Archive.ShowForm()
            ' Cancelling the open dialog leaves no archive path set.
            Archive.Answering(AddressOf Archive.Cancel, Sub() form._openMenuItem.PerformClick())
            Assert.Equal("", AppState._archivePath)
            Dim path As String = IO.Path.GetTempFileName()
            ' The typed path is stored in _archivePath before loading the empty temporary file
            ' throws.
            Assert.Throws(Of SQLiteException)(Sub() Archive.Answering(Archive.Typing(path), Sub() form._openMenuItem.PerformClick()))
            Assert.Equal(path, AppState._archivePath)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheAboutBoxAndExitCloses()
        Using form As MainForm = Archive.ShowForm()
            Dim shown As String = ""
            ' The name of the dialog's type is recorded and the dialog closed. Exit must then
            ' dispose the form.
            Archive.Answering(Sub(dialog)
                                  shown = dialog.GetType().Name
                                  Archive.Cancel(dialog)
                              End Sub, Sub() form._aboutMenuItem.PerformClick())
            Assert.Equal("AboutForm2", shown)
            form._exitMenuItem.PerformClick()
            Assert.True(form.IsDisposed)
        End Using
    End Sub

End Class
