Imports System.Data.SQLite

Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring these menu items, separators, context menus and labels WithEvents lets handlers
    ''' bind to them with Handles clauses.
    ''' </summary>
    Friend WithEvents ExportSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RowContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ThirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TreeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SortMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExpandMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label

    'POPOLA LISTVIEW ASSOCIAZIONI DISPONIBILI
    Private Sub LoadEntries()
        ' wIndex is shared by both read loops. Rows from the second query are appended after those
        ' of the first, and Items(wIndex) is always the item added in the current iteration.
        Dim wIndex As Integer
        ' DB_ApriDB opens the database here, and the Finally block closes it even when an
        ' exception occurs.
        AppState.DB_ApriDB()
        Dim dbReader As SQLiteDataReader = Nothing
        Try
            ResultList.Items.Clear()
            ResultList.Columns.Clear()

            ' Columns 0 and 1 are created with width 0 and so stay hidden. Column 2 starts at
            ' _nameColumnWidth and may grow while rows are added.
            ResultList.Columns.Add(Localizer.Translate(StringLookup.Decode("K^]ZSSZ")), 0)
            ResultList.Columns.Add(StringLookup.Decode("|P[" & ChrW(17)), 0)
            ResultList.Columns.Add(Localizer.Translate(StringLookup.Decode("K^]ZSSZ")), AppState._nameColumnWidth)

            ' Group headers are set by index, so ResultList must already have at least three
            ' groups.
            ResultList.Groups(0).Header = Localizer.Translate(StringLookup.Decode("LK^Q[^M["))
            ResultList.Groups(1).Header = Localizer.Translate(StringLookup.Decode("LZROSV\V" & ChrW(16) & "ZSZQ\P"))
            ResultList.Groups(2).Header = Localizer.Translate(StringLookup.Decode("LOZ\VYV\WZ`[V`MZS^EVPQZ"))

            ' AppState._language appears twice in this query, and the other values come from
            ' StringLookup.
            AppState._readCommand.CommandText = StringLookup.Decode("") & AppState._language & StringLookup.Decode(ChrW(19) & ChrW(31) & "O" & ChrW(14) & "KQ^RZ" & ChrW(31) & "ympr" & ChrW(31) & "K^J`K^]SZL" & ChrW(31) & "pm{zm" & ChrW(31) & "}f" & ChrW(31) & "^") & AppState._language

            wIndex = 0
            dbReader = AppState._readCommand.ExecuteReader()
            Do While dbReader.Read() = True
                If IsDBNull(dbReader(1)) = True Then
                    ResultList.Items.Add(StringLookup.Decode(""))
                Else
                    ResultList.Items.Add(dbReader(1))
                End If
                If IsDBNull(dbReader(0)) = True Then
                    ResultList.Items(wIndex).SubItems.Add(StringLookup.Decode(""))
                Else
                    ' Column 1 holds a code made of the trimmed third column followed by the
                    ' trimmed first column. For "abcd" and " 12 " this gives "abcd12".
                    ' InitializeView later splits that into the prefix "abcd" and the table index
                    ' 12.
                    ResultList.Items(wIndex).SubItems.Add(Trim(dbReader(2)) & Trim(dbReader(0)))
                End If
                If IsDBNull(dbReader(1)) = True Then
                    ResultList.Items(wIndex).SubItems.Add(StringLookup.Decode(""))
                Else
                    ResultList.Items(wIndex).SubItems.Add(dbReader(1))
                End If
                ' The name column is widened to 6 pixels per character of the name and never
                ' shrinks during a load. A 30-character name makes it at least 180 pixels wide.
                If ResultList.Columns(2).Width < (Len(ResultList.Items(wIndex).SubItems(2).Text) * 6) Then
                    ResultList.Columns(2).Width = (Len(ResultList.Items(wIndex).SubItems(2).Text) * 6)
                End If

                'INSERISCI ASSOCIAZIONI IN LISTA
                AppState.S_GruppoListView(Trim(dbReader(2)), ResultList, wIndex)

                wIndex += 1
            Loop
            ' The first reader is closed before _readCommand is given the second query.
            dbReader.Close()

            AppState._readCommand.CommandText = StringLookup.Decode("") & AppState._language & StringLookup.Decode("") & AppState._language & StringLookup.Decode("")
            dbReader = AppState._readCommand.ExecuteReader()
            Do While dbReader.Read() = True

                ' The item is added with looked-up text, and that text is replaced once the name
                ' in subitem 2 is complete.
                ResultList.Items.Add(StringLookup.Decode(""))
                If IsDBNull(dbReader(0)) = True Then
                    ResultList.Items(wIndex).SubItems.Add(StringLookup.Decode(""))
                Else
                    ' This code uses the same literal prefix that NewTableLink looks for, followed
                    ' by the trimmed id.
                    ResultList.Items(wIndex).SubItems.Add(StringLookup.Decode("K^K`") & Trim(dbReader(0)))
                End If
                If IsDBNull(dbReader(1)) = True Then
                    ResultList.Items(wIndex).SubItems.Add(StringLookup.Decode(""))
                Else
                    ResultList.Items(wIndex).SubItems.Add(dbReader(1))
                End If
                If IsDBNull(dbReader(2)) = True Then
                    ' A separator character is always appended to the name. The third column
                    ' follows it only when that column is not null.
                    ResultList.Items(wIndex).SubItems(2).Text = ResultList.Items(wIndex).SubItems(2).Text & StringLookup.Decode(ChrW(18))
                Else
                    ResultList.Items(wIndex).SubItems(2).Text = ResultList.Items(wIndex).SubItems(2).Text & StringLookup.Decode(ChrW(18)) & dbReader(2)
                End If
                ' The visible item text is made identical to the completed name in subitem 2.
                ResultList.Items(wIndex).Text = ResultList.Items(wIndex).SubItems(2).Text
                If ResultList.Columns(2).Width < (Len(ResultList.Items(wIndex).SubItems(2).Text) * 6) Then
                    ResultList.Columns(2).Width = (Len(ResultList.Items(wIndex).SubItems(2).Text) * 6)
                End If

                'INSERISCI ASSOCIAZIONI IN LISTA
                AppState.S_GruppoListView(StringLookup.Decode("K^K`"), ResultList, wIndex)

                wIndex += 1
            Loop
            dbReader.Close()
        Finally
            ' If an exception left the reader open, it is closed here. DB_ChiudiDB runs in every
            ' case.
            If dbReader IsNot Nothing Then dbReader.Close()
            AppState.DB_ChiudiDB()
        End Try

    End Sub

    ''' <summary>
    ''' The window position and size are saved first. A negative _backupCount then closes the form
    ''' and skips the rest. Otherwise the state of the buttons and lists is derived from the
    ''' ResultList selection, and a selected row's code decides which buttons are enabled.
    ''' </summary>
    Private Sub InitializeView()
        AppState.SalvaPosizioneFinestra(Location, Size)

        If AppState._backupCount < 0 Then
            Close()
            Exit Sub
        End If

        ' TableList's sorter is reset to ascending on column 0 on every call, whether or not a row
        ' is selected.
        TableList.ListViewItemSorter = New ListViewColumnSorter(0, SortOrder.Ascending)

        If ResultList.SelectedIndices.Count > 0 Then
            ' The record and split-view buttons are disabled first. Only the Select Case below can
            ' enable them again.
            _newRecordButton.Enabled = False
            ViewSplitButton.Enabled = False
            ToolbarLabel.Image = My.Resources.frecce02bn

            ' The code must have a numeric tail after its first four characters. For "abcd12",
            ' CInt("12") gives 12, while a code of four characters or fewer cannot be converted.
            Me._currentRowIndex = 0
            Me._currentCode = Trim(ResultList.SelectedItems(0).SubItems(1).Text)
            'NUM.ASSOCIAZIONI
            Me._currentTableIndex = CInt(Microsoft.VisualBasic.Right(Me._currentCode, Len(Me._currentCode) - 4))

            S_FCtrl(True)

            S_CaricaAssegnazioni()
            ' ObjectList is emptied each time a selection is applied, and it is refilled only by
            ' the later update calls.
            ObjectList.Items.Clear()
            ObjectList.Columns.Clear()
            ' Each prefix pair enables a fixed set of buttons. The first pair enables everything,
            ' including the table-link buttons. The second allows rename and delete but not
            ' editing or links. The third allows only new records and the split view, and any
            ' other prefix disables all of them.
            Select Case Microsoft.VisualBasic.Left(Me._currentCode, 4)
                Case StringLookup.Decode("K^^`"), StringLookup.Decode("K]^`")
                    EditButton.Enabled = True
                    _renameTableButton.Enabled = True
                    _deleteTableButton.Enabled = True
                    _newTableLinkButton.Enabled = True
                    _deleteTableLinkButton.Enabled = True
                    _newRecordButton.Enabled = True
                    ViewSplitButton.Enabled = True
                    ' Only the first prefix pair shows the animated toolbar image.
                    ToolbarLabel.Image = My.Resources.frecce02ani
                Case StringLookup.Decode("K^\`"), StringLookup.Decode("K]\`")
                    EditButton.Enabled = False
                    _renameTableButton.Enabled = True
                    _deleteTableButton.Enabled = True
                    _newTableLinkButton.Enabled = False
                    _deleteTableLinkButton.Enabled = False
                    _newRecordButton.Enabled = True
                    ViewSplitButton.Enabled = True
                    ToolbarLabel.Image = My.Resources.frecce02bn
                Case StringLookup.Decode("K^K`"), StringLookup.Decode("K]K`")
                    EditButton.Enabled = False
                    _renameTableButton.Enabled = False
                    _deleteTableButton.Enabled = False
                    _newTableLinkButton.Enabled = False
                    _deleteTableLinkButton.Enabled = False
                    _newRecordButton.Enabled = True
                    ViewSplitButton.Enabled = True
                    ToolbarLabel.Image = My.Resources.frecce02bn
                Case Else
                    EditButton.Enabled = False
                    _renameTableButton.Enabled = False
                    _deleteTableButton.Enabled = False
                    _newTableLinkButton.Enabled = False
                    _deleteTableLinkButton.Enabled = False
                    _newRecordButton.Enabled = False
                    ViewSplitButton.Enabled = False
                    ToolbarLabel.Image = My.Resources.frecce02bn
            End Select
        Else
            ' With no selection, the filter text, the filter items and both dependent lists are
            ' cleared, and every action button is disabled.
            ObjectList.Items.Clear()
            ObjectList.Columns.Clear()
            FilterCombo.Text = StringLookup.Decode("")
            FilterCombo.Items.Clear()
            TableList.Items.Clear()
            TableList.Columns.Clear()

            EditButton.Enabled = False
            _renameTableButton.Enabled = False
            _deleteTableButton.Enabled = False
            _newTableLinkButton.Enabled = False
            _deleteTableLinkButton.Enabled = False
            _newRecordButton.Enabled = False
            ViewSplitButton.Enabled = False
            ToolbarLabel.Image = My.Resources.frecce02bn
        End If
    End Sub

    ''' <summary>
    ''' Two flags are computed: exactly one TableList row is selected, and the filter has a value.
    ''' The link and export buttons are enabled only at the end, when both flags hold. StatusLabel
    ''' collects the message for each missing condition and is hidden when it does not apply.
    ''' </summary>
    Private Sub UpdateSelectionState()
        Dim wInsEsclude As Boolean
        Dim wAssPresente As Boolean

        wInsEsclude = False
        wAssPresente = False

        ' The label is reset at the start of each pass, so messages never carry over from an
        ' earlier call.
        StatusLabel.Text = StringLookup.Decode("")
        StatusLabel.Visible = False
        If TableList.SelectedIndices.Count = 1 Then
            wInsEsclude = True
            _editRecordButton.Enabled = True
            _deleteRecordButton.Enabled = True

        Else
            ' Without exactly one selected record, the record, link and export buttons are
            ' disabled. A message explains why, and ObjectList is emptied.
            _editRecordButton.Enabled = False
            _deleteRecordButton.Enabled = False
            _newElementLinkButton.Enabled = False
            _newFieldAndLinkButton.Enabled = False
            ExportSplitButton.Enabled = False
            StatusLabel.Text = Localizer.Translate(StringLookup.Decode("[PR^Q[^" & ChrW(15) & ChrW(12) & ChrW(10)))
            StatusLabel.Visible = True
            ObjectList.Items.Clear()
        End If

        ' The element buttons follow their own rule: exactly one selected ObjectList row.
        If ObjectList.SelectedIndices.Count = 1 Then
            _editElementRecordButton.Enabled = True
            _deleteElementLinkButton.Enabled = True

        Else
            _editElementRecordButton.Enabled = False
            _deleteElementLinkButton.Enabled = False
        End If

        ' When the trimmed filter text equals the looked-up value, the link and export buttons are
        ' disabled and a second message is added.
        If Trim(FilterCombo.Text) = StringLookup.Decode("") Then

            _newElementLinkButton.Enabled = False
            _newFieldAndLinkButton.Enabled = False
            ExportSplitButton.Enabled = False

            ' If a message is already present, a joining word and a newline are added first, so
            ' both messages appear on separate lines.
            If StatusLabel.Text <> StringLookup.Decode("") Then
                StatusLabel.Text = StatusLabel.Text & StringLookup.Decode(ChrW(31)) & Localizer.Translate(StringLookup.Decode("Z")) & StringLookup.Decode(ChrW(31)) & Environment.NewLine
            End If

            StatusLabel.Text = StatusLabel.Text & Localizer.Translate(StringLookup.Decode("[PR^Q[^" & ChrW(15) & ChrW(13) & ChrW(11))) & StringLookup.Decode(ChrW(31) & ChrW(23)) & Localizer.Translate(StringLookup.Decode("[PR^Q[^" & ChrW(15) & ChrW(12) & ChrW(11))) & StringLookup.Decode(ChrW(22))

            StatusLabel.Visible = True
            ObjectList.Items.Clear()

        Else

            wAssPresente = True

        End If

        ' A disabled new-record button, as InitializeView leaves it for no selection or an unknown
        ' prefix, hides the label whatever messages it holds.
        If _newRecordButton.Enabled = False Then
            StatusLabel.Visible = False
        End If

        ' The empty Case keeps the label's current visibility only for the first prefix pair.
        ' Every other code hides it.
        Select Case Microsoft.VisualBasic.Left(Me._currentCode, 4)
            Case StringLookup.Decode("K^^`"), StringLookup.Decode("K]^`")
            Case Else
                StatusLabel.Visible = False
        End Select

        ' Both flags must hold. The buttons disabled earlier in this pass are turned back on only
        ' here.
        If wInsEsclude And wAssPresente Then
            _newElementLinkButton.Enabled = True
            _newFieldAndLinkButton.Enabled = True
            ExportSplitButton.Enabled = True
        End If

    End Sub

End Class
