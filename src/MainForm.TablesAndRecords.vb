Imports System.Data.SQLite

Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enables or disables the filter box and the search box together with their buttons, since
    ''' OpenButton filters the main list from FilterBox and AddButton filters the related list from
    ''' SearchBox in the handlers below.
    ''' </summary>
    Private Sub S_FCtrl(ByVal enable As Boolean)
        FilterBox.Enabled = enable
        OpenButton.Enabled = enable
        SearchBox.Enabled = enable
        AddButton.Enabled = enable
    End Sub

    'RELATION SELECTOR: THE ARCHIVE'S OTHER TABLES
    Private Sub S_CaricaAssegnazioni()
        ' Clearing first keeps repeated loads from adding duplicates. The trimmed current code is
        ' left out, so a table is never offered as related to itself: with two tables and the
        ' first chosen, only the second is listed.
        FilterCombo.Items.Clear()
        For Each name As String In AppState.ArchiveTables()
            If name <> Trim(_currentCode) Then
                FilterCombo.Items.Add(name)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills TableList with the rows of the current table. When filter is False an empty filter
    ''' text is passed, and FillList then keeps every row.
    ''' </summary>
    Private Sub doUpdateJoinList(ByVal filter As Boolean)
        FillList(TableList, _currentCode, If(filter, FilterBox.Text, ""))
    End Sub

    ''' <summary>
    ''' Fills ObjectList from the related table named by _currentElementName, which RelationSelected
    ''' sets from FilterCombo.
    ''' </summary>
    Private Sub doUpdateTableViewList(ByVal filter As Boolean)
        FillList(ObjectList, _currentElementName, If(filter, SearchBox.Text, ""))
    End Sub

    'THE ROWS OF TABLE THAT HOLD FILTERTEXT, WITH THE TABLE'S COLUMNS
    Private Sub FillList(ByVal list As ListView, ByVal table As String, ByVal filterText As String)
        ' Items and columns are both cleared, so the list takes the shape of whichever table is
        ' read next.
        list.Items.Clear()
        list.Columns.Clear()
        AppState.OpenConnection()
        AppState._readCommand.CommandText = "SELECT * FROM [" & Trim(table) & "]"
        Dim reader As SQLiteDataReader = AppState._readCommand.ExecuteReader()
        ' Headers come from the reader's field names, each 100 pixels wide. Column 0 is therefore
        ' the table's first column, which EditRow uses in its WHERE clause and SelectRow matches
        ' on.
        For column As Integer = 0 To reader.FieldCount - 1
            list.Columns.Add(reader.GetName(column), 100)
        Next
        Do While reader.Read()
            ' The first field becomes the item text and the others become subitems.
            ' Convert.ToString turns a DBNull field into an empty string.
            Dim item As New ListViewItem(Convert.ToString(reader(0)))
            ' InStr with CompareMethod.Text ignores case and returns 0 when the text is absent. A
            ' filter of "c" therefore matches the row (1, 'C').
            Dim holdsText As Boolean = InStr(item.Text, filterText, CompareMethod.Text) > 0
            For column As Integer = 1 To reader.FieldCount - 1
                item.SubItems.Add(Convert.ToString(reader(column)))
                ' SubItems(0) is the item text itself, so SubItems(column) is the subitem just
                ' added for this field.
                holdsText = holdsText Or InStr(item.SubItems(column).Text, filterText, CompareMethod.Text) > 0
            Next
            ' An empty filter keeps the row whatever holdsText says. Otherwise the row is kept
            ' when any field holds the filter text.
            If filterText = "" Or holdsText Then
                list.Items.Add(item)
            End If
        Loop
        ' The reader is closed before the connection, so the shared _readCommand can run the next
        ' statement.
        reader.Close()
        AppState.CloseConnection()
    End Sub

    'NEW TABLE
    Private Sub NewTable()
        ' A cancelled InputBox returns an empty string, so nothing is created. The new table
        ' starts with only an INTEGER PRIMARY KEY id, which NewRecord's DEFAULT VALUES insert
        ' fills with a fresh rowid.
        Dim name As String = Trim(InputBox(Localizer.Translate("Table name"), Localizer.Translate("New table")))
        If name <> "" Then
            ChangeTables("CREATE TABLE [" & name & "] (id INTEGER PRIMARY KEY)")
        End If
    End Sub

    'EDIT TABLE: A NEW FIELD
    Private Sub EditTable()
        Dim field As String = Trim(InputBox(Localizer.Translate("Field name"), Localizer.Translate("Edit table")))
        If field <> "" Then
            ' The column is added with no declared type.
            ChangeTables("ALTER TABLE [" & Trim(_currentCode) & "] ADD COLUMN [" & field & "]")
        End If
    End Sub

    'RENAME TABLE
    Private Sub RenameTable()
        ' The trimmed current name is offered as the default answer.
        Dim name As String = Trim(InputBox(Localizer.Translate("New name"), Localizer.Translate("Rename table"), Trim(_currentCode)))
        If name <> "" Then
            ChangeTables("ALTER TABLE [" & Trim(_currentCode) & "] RENAME TO [" & name & "]")
        End If
    End Sub

    'DELETE TABLE
    Private Sub DeleteTable()
        If AppState.ConfirmAction(Localizer.Translate("Delete table") & " " & Trim(_currentCode), Me.Location, Me.Size) Then
            ' The drop runs only when ConfirmAction returns True.
            ChangeTables("DROP TABLE [" & Trim(_currentCode) & "]")
        End If
    End Sub

    'RUNS A CHANGE OF THE ARCHIVE'S TABLES, THEN RELOADS THE TABLES LIST AS NewTableLink DOES
    Private Sub ChangeTables(ByVal sql As String)
        ' The statement runs and the connection closes before any reload. The tests show the
        ' change stays in the archive even when LoadEntries then throws. The reload order is
        ' tables list, then view, then button states.
        AppState.OpenConnection()
        AppState._readCommand.CommandText = sql
        AppState._readCommand.ExecuteNonQuery()
        AppState.CloseConnection()
        Call LoadEntries()
        Call InitializeView()
        Call UpdateSelectionState()
    End Sub

    'NEW RECORD
    Private Sub NewRecord()
        AppState.OpenConnection()
        ' DEFAULT VALUES gives every column its default, and SQLite gives the id one more than the
        ' largest rowid. With ids 1, 2 and 10 the new row gets 11.
        AppState._readCommand.CommandText = "INSERT INTO [" & Trim(_currentCode) & "] DEFAULT VALUES"
        AppState._readCommand.ExecuteNonQuery()
        ' LastInsertRowId belongs to the connection, so it is read before CloseConnection.
        Dim newId As Long = AppState._readConnection.LastInsertRowId
        AppState.CloseConnection()
        ' The list is reloaded unfiltered so the new row is present even if the filter text would
        ' hide it. The row is then selected, and EditRecord prompts for its fields.
        Call doUpdateJoinList(False)
        SelectRow(TableList, newId)
        Call EditRecord()
    End Sub

    'EDIT RECORD
    Private Sub EditRecord()
        ' Runs only when exactly one row is selected, because EditRow reads SelectedItems(0).
        If TableList.SelectedItems.Count = 1 Then
            EditRow(TableList, _currentCode)
        End If
    End Sub

    'EDIT ELEMENT RECORD
    Private Sub EditElementRecord()
        If ObjectList.SelectedItems.Count = 1 Then
            EditRow(ObjectList, _currentElementName)
        End If
    End Sub

    'ASKS FOR EACH COLUMN AFTER THE FIRST, THEN WRITES THE ROW IN ONE UPDATE
    Private Sub EditRow(ByVal list As ListView, ByVal table As String)
        ' Val reads the leading number of the first column's text and gives 0 for text that does
        ' not start with a number.
        Dim id As Double = Val(list.SelectedItems(0).Text)
        Dim assignments As New List(Of String)
        Dim values As New List(Of String)
        ' One InputBox is shown per column after the first, with the current value as its default.
        ' A cancelled prompt returns an empty string, and that string is what gets written.
        For column As Integer = 1 To list.Columns.Count - 1
            ' Each placeholder is numbered by its column index. The values list is zero-based,
            ' hence values(column - 1) below: @p1 takes values(0).
            assignments.Add("[" & list.Columns(column).Text & "] = @p" & column)
            values.Add(InputBox(list.Columns(column).Text, Localizer.Translate("Edit record"), list.SelectedItems(0).SubItems(column).Text))
        Next
        ' A table with only its first column yields no assignments, so nothing is written.
        If assignments.Count > 0 Then
            AppState.OpenConnection()
            AppState._readCommand.CommandText = "UPDATE [" & Trim(table) & "] SET " & String.Join(", ", assignments) & " WHERE [" & list.Columns(0).Text & "] = @id"
            For column As Integer = 1 To values.Count
                AppState._readCommand.Parameters.AddWithValue("@p" & column, values(column - 1))
            Next
            AppState._readCommand.Parameters.AddWithValue("@id", id)
            AppState._readCommand.ExecuteNonQuery()
            AppState.CloseConnection()
            ' The list is refilled unfiltered and the row reselected by id, so the selection shows
            ' the values just saved.
            FillList(list, table, "")
            SelectRow(list, id)
        End If
    End Sub

    ''' <summary>
    ''' Selects, focuses and scrolls to every item whose first-column number equals id. Comparing
    ''' numbers means "10" matches 10.0.
    ''' </summary>
    Private Sub SelectRow(ByVal list As ListView, ByVal id As Double)
        For Each item As ListViewItem In list.Items
            If Val(item.Text) = id Then
                item.Selected = True
                item.Focused = True
                item.EnsureVisible()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only recomputes the enabled state of the controls from the current selections.
    ''' </summary>
    Private Sub RefreshCurrentRecord()
        Call UpdateSelectionState()
    End Sub

    'CAPTIONS IN THE CHOSEN LANGUAGE, THEN THE OPEN ARCHIVE AGAIN
    Private Sub ApplyLanguage()
        ' Each caption is looked up through Localizer.Translate. A button and its paired menu item
        ' share one lookup, so both always show the same text; for example, SettingsMenuItem
        ' copies _newTableButton.
        _fileMenuItem.Text = Localizer.Translate("File")
        _openMenuItem.Text = Localizer.Translate("Open")
        _exitMenuItem.Text = Localizer.Translate("Exit")
        _toolsMenuItem.Text = Localizer.Translate("Tools")
        _optionsMenuItem.Text = Localizer.Translate("Options")
        _englishMenuItem.Text = Localizer.Translate("English")
        _spanishMenuItem.Text = Localizer.Translate("Spanish")
        _italianMenuItem.Text = Localizer.Translate("Italian")
        _helpMenuItem.Text = Localizer.Translate("Help")
        _aboutMenuItem.Text = Localizer.Translate("About")
        _newTableButton.Text = Localizer.Translate("New table")
        SettingsMenuItem.Text = _newTableButton.Text
        EditButton.Text = Localizer.Translate("Edit table")
        ImportMenuItem.Text = EditButton.Text
        _renameTableButton.Text = Localizer.Translate("Rename table")
        _renameTableMenuItem.Text = _renameTableButton.Text
        _deleteTableButton.Text = Localizer.Translate("Delete table")
        UndoMenuItem.Text = _deleteTableButton.Text
        _newTableLinkButton.Text = Localizer.Translate("New table link")
        ViewMenuItem.Text = _newTableLinkButton.Text
        _deleteTableLinkButton.Text = Localizer.Translate("Delete table link")
        ZoomMenuItem.Text = _deleteTableLinkButton.Text
        ViewSplitButton.Text = Localizer.Translate("Print")
        ExportSplitButton.Text = ViewSplitButton.Text
        _printListAboveMenuItem.Text = Localizer.Translate("Print list")
        _printListBelowMenuItem.Text = _printListAboveMenuItem.Text
        _previewAboveMenuItem.Text = Localizer.Translate("Preview")
        _previewBelowMenuItem.Text = _previewAboveMenuItem.Text
        _pageSetupAboveMenuItem.Text = Localizer.Translate("Page setup")
        _pageSetupBelowMenuItem.Text = _pageSetupAboveMenuItem.Text
        StatusMessageLabel.Text = Localizer.Translate("View")
        SaveButton.Text = Localizer.Translate("Icons")
        UndoButton.Text = Localizer.Translate("Small icons (groups)")
        RedoButton.Text = Localizer.Translate("Small icons")
        FindButton.Text = Localizer.Translate("List")
        OpenButton.Text = Localizer.Translate("Filter")
        AddButton.Text = OpenButton.Text
        _newRecordButton.Text = Localizer.Translate("New record")
        SortMenuItem.Text = _newRecordButton.Text
        _editRecordButton.Text = Localizer.Translate("Edit record")
        ColumnMenuItem.Text = _editRecordButton.Text
        _deleteRecordButton.Text = Localizer.Translate("Delete record")
        GroupMenuItem.Text = _deleteRecordButton.Text
        ToolbarLabel.Text = Localizer.Translate("Relation")
        _newElementLinkButton.Text = Localizer.Translate("New element link")
        FilterMenuItem.Text = _newElementLinkButton.Text
        _deleteElementLinkButton.Text = Localizer.Translate("Delete element link")
        ShowMenuItem.Text = _deleteElementLinkButton.Text
        _editElementRecordButton.Text = Localizer.Translate("Edit element record")
        HideMenuItem.Text = _editElementRecordButton.Text
        _newFieldAndLinkButton.Text = Localizer.Translate("New field and link")
        ExpandMenuItem.Text = _newFieldAndLinkButton.Text
        ' An empty _archivePath means no archive is open, so the reload that fills the lists is
        ' skipped.
        If AppState._archivePath <> "" Then
            Call LoadEntries()
            Call InitializeView()
            Call UpdateSelectionState()
        End If
    End Sub

    'CHOOSING A TABLE: ITS RECORDS IN THE MAIN LIST
    Private Sub TablesListSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ResultList.SelectedIndexChanged
        ' InitializeView runs before the records list is filled. Sorting then reuses the
        ' remembered column and header, so the earlier sort order carries over to the new table.
        Call InitializeView()
        If ResultList.SelectedIndices.Count > 0 Then
            Call doUpdateJoinList(False)
            Call AppState.SortListView(TableList, _primarySortColumn, _primaryColumnHeader)
        End If
        Call UpdateSelectionState()
    End Sub

    'CHOOSING A RECORD: THE RELATED LIST AGAIN
    Private Sub MainListSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TableList.SelectedIndexChanged
        If TableList.SelectedIndices.Count > 0 Then
            ' Stores the record's id, read as a number from the first column, rather than its
            ' position in the list. CInt rounds a fractional value.
            _currentRowIndex = CInt(Val(Trim(TableList.SelectedItems(0).Text)))
            ' The related list is reloaded only once a relation has been chosen in FilterCombo.
            If Trim(FilterCombo.Text) <> "" Then
                Call doUpdateTableViewList(False)
                Call AppState.SortListView(ObjectList, _secondarySortColumn, _elementsColumnHeader)
            End If
        End If
        Call UpdateSelectionState()
    End Sub

    'CHOOSING A RELATION: THE RECORDS OF THE RELATED TABLE
    Private Sub RelationSelected(ByVal sender As Object, ByVal e As EventArgs) Handles FilterCombo.SelectedIndexChanged
        ' SelectedIndex is -1 when the combo is cleared, and then no table is read.
        If FilterCombo.SelectedIndex > -1 Then
            _currentElementName = FilterCombo.Text
            Call doUpdateTableViewList(False)
            Call AppState.SortListView(ObjectList, _secondarySortColumn, _elementsColumnHeader)
        End If
        Call UpdateSelectionState()
    End Sub

    Private Sub RelatedListSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ObjectList.SelectedIndexChanged
        Call UpdateSelectionState()
    End Sub

    Private Sub FilterMainList(ByVal sender As Object, ByVal e As EventArgs) Handles OpenButton.Click
        Call doUpdateJoinList(True)
        Call AppState.SortListView(TableList, _primarySortColumn, _primaryColumnHeader)
        Call UpdateSelectionState()
    End Sub

    Private Sub FilterRelatedList(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        If Trim(FilterCombo.Text) <> "" Then
            Call doUpdateTableViewList(True)
            Call AppState.SortListView(ObjectList, _secondarySortColumn, _elementsColumnHeader)
        End If
        Call UpdateSelectionState()
    End Sub

    Private Sub MainListColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles TableList.ColumnClick
        ' The column and header are remembered so later reloads and filters sort the same way. The
        ' tests show ids sort as numbers (1, 2, 10) and text sorts without regard to case.
        _primarySortColumn = e.Column
        _primaryColumnHeader = TableList.Columns(e.Column)
        Call AppState.SortListView(TableList, _primarySortColumn, _primaryColumnHeader)
    End Sub

    Private Sub RelatedListColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles ObjectList.ColumnClick
        _secondarySortColumn = e.Column
        _elementsColumnHeader = ObjectList.Columns(e.Column)
        Call AppState.SortListView(ObjectList, _secondarySortColumn, _elementsColumnHeader)
    End Sub

    'THE FOUR VIEWS OF THE TABLES LIST
    Private Sub ViewButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click, UndoButton.Click, RedoButton.Click, FindButton.Click
        ' Unchecking all four and then checking the sender leaves exactly one checked. Groups are
        ' off only for RedoButton. SaveButton gives large icons, FindButton a list, and UndoButton
        ' and RedoButton small icons, with and without groups.
        Call UncheckViewButtons()
        CType(sender, ToolStripButton).Checked = True
        ResultList.ShowGroups = sender IsNot RedoButton
        If sender Is SaveButton Then
            ResultList.View = View.LargeIcon
        ElseIf sender Is FindButton Then
            ResultList.View = View.List
        Else
            ResultList.View = View.SmallIcon
        End If
    End Sub

End Class
