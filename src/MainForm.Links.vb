Imports System.Data.SQLite

Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when TableList has a selection, and reads the record id from the first selected
    ''' item's text. Val keeps only the leading number, so "  42 " gives 42 and non-numeric text
    ''' gives 0, which the next check rejects. After the user confirms, every database step runs on
    ''' one opened connection. The connection is closed before TableList, ObjectList and the button
    ''' states are rebuilt.
    ''' </summary>
    Public Sub DeleteRecord()

        If TableList.SelectedIndices.Count > 0 Then
            Dim entryId As Integer = CInt(Val(Trim(TableList.SelectedItems(0).Text)))
            If entryId > 0 Then
                ' ConfirmAction receives the form's location and size, and only a True result lets
                ' the deletion go on.
                Dim confirmed As Boolean = AppState.ConfirmAction(Localizer.Translate(StringLookup.GetText("")), Me.Location, Me.Size)
                If confirmed Then
                    ' The field itself is trimmed, so later readers of _currentCode in this pass
                    ' and in other methods see the trimmed value.
                    _currentCode = Trim(_currentCode)
                    AppState.OpenConnection()
                    ' _readCommand stays bound to the outer reader until that reader is closed.
                    ' Nested queries and writes therefore use these two separate command objects
                    ' on the same connection.
                    Dim lookupCommand As SQLiteCommand = AppState._readConnection.CreateCommand()
                    Dim lookupReader As SQLiteDataReader
                    Dim insertCommand As SQLiteCommand = AppState._readConnection.CreateCommand()
                    AppState._readCommand.CommandText = StringLookup.GetText("")
                    ' Each outer row supplies two column values that are joined into part of the
                    ' text of the inner query.
                    Dim sqlite_datareader As SQLiteDataReader = AppState._readCommand.ExecuteReader()
                    Do While sqlite_datareader.Read()
                        ' Rows where either column is null fall into the empty Then branch and are
                        ' skipped.
                        If IsDBNull(sqlite_datareader(0)) Or IsDBNull(sqlite_datareader(1)) Then
                        Else
                            ' The two trimmed values are concatenated with no separator, so "ab"
                            ' and "12" become "ab12" inside the command text.
                            lookupCommand.CommandText = StringLookup.GetText("om~xr~" & Chr(31) & "K^]SZ`VQYP" & Chr(23)) & Trim(CType(sqlite_datareader(0), String)) & Trim(CType(sqlite_datareader(1), String)) & StringLookup.GetText(Chr(22) & Chr(4))
                            lookupReader = lookupCommand.ExecuteReader()
                            Do While lookupReader.Read()
                                ' Column 1 of each inner row is trimmed and compared with a
                                ' looked-up prefix followed by _currentCode. A match issues a
                                ' write that carries both values from the outer row, the code and
                                ' entryId.
                                If Trim(CType(lookupReader(1), String)) = StringLookup.GetText("") & _currentCode Then
                                    ' insertCommand is reused for every write, and only its
                                    ' CommandText is replaced before each ExecuteNonQuery.
                                    insertCommand.CommandText = StringLookup.GetText("jo{~kz" & Chr(31)) & Trim(CType(sqlite_datareader(0), String)) & Trim(CType(sqlite_datareader(1), String)) & StringLookup.GetText("") & _currentCode & StringLookup.GetText("") & Trim(_currentCode) & StringLookup.GetText("") & entryId & StringLookup.GetText(Chr(31) & Chr(4))
                                    insertCommand.ExecuteNonQuery()
                                Else
                                    If Trim(CType(lookupReader(1), String)) = StringLookup.GetText("") & _currentCode Then
                                        insertCommand.CommandText = StringLookup.GetText("jo{~kz" & Chr(31)) & Trim(CType(sqlite_datareader(0), String)) & Trim(CType(sqlite_datareader(1), String)) & StringLookup.GetText("") & _currentCode & StringLookup.GetText("") & _currentCode & StringLookup.GetText("") & entryId & StringLookup.GetText(Chr(31) & Chr(4))
                                        insertCommand.ExecuteNonQuery()
                                    End If
                                End If
                            Loop
                            ' The inner reader must be closed before the next outer row, because
                            ' lookupCommand runs ExecuteReader again for that row.
                            lookupReader.Close()
                        End If
                    Loop
                    ' The outer reader is closed before _readCommand is given new text in either
                    ' branch below.
                    sqlite_datareader.Close()

                    ' The branch depends on the first four characters of _currentCode. The query
                    ' uses everything after those four characters. For a six-character code such
                    ' as "abcd12", Strings.Right(_currentCode, 6 - 4) yields "12".
                    If Strings.Left(_currentCode, 4) = StringLookup.GetText("K^^`") Or Strings.Left(_currentCode, 4) = StringLookup.GetText("K^]`") Then
                        AppState._readCommand.CommandText = StringLookup.GetText("lzsz|k" & Chr(31) & "V[" & Chr(31) & "ympr" & Chr(31) & "K^J`K^]MZS" & Chr(31) & "hwzmz" & Chr(31) & "K" & Chr(14) & "V[" & Chr(31) & Chr(2) & Chr(31)) & Strings.Right(_currentCode, Len(_currentCode) - 4) & StringLookup.GetText("") & Strings.Right(_currentCode, Len(_currentCode) - 4) & StringLookup.GetText("")
                        ' The same reader variable is reused for the second scan on _readCommand.
                        sqlite_datareader = AppState._readCommand.ExecuteReader()
                        Do While sqlite_datareader.Read()
                            If IsDBNull(sqlite_datareader(0)) Then
                            Else
                                ' Here lookupCommand is reused for a write rather than a query. It
                                ' runs once per non-null first-column value, and each write
                                ' combines that value with _currentCode and entryId.
                                lookupCommand.CommandText = StringLookup.GetText("") & Trim(CType(sqlite_datareader(0), String)) & StringLookup.GetText("") & _currentCode & StringLookup.GetText("") & entryId & StringLookup.GetText(Chr(4))
                                lookupCommand.ExecuteNonQuery()
                            End If
                        Loop
                        ' This reader is closed before _readCommand is reused at the final
                        ' command.
                        sqlite_datareader.Close()

                    Else
                        ' A third prefix skips the scan and runs one command built from the code's
                        ' tail three times and from entryId.
                        If Strings.Left(_currentCode, 4) = StringLookup.GetText("K^K`") Then
                            AppState._readCommand.CommandText = StringLookup.GetText("") & Strings.Right(_currentCode, Len(_currentCode) - 4) & StringLookup.GetText("") & Strings.Right(_currentCode, Len(_currentCode) - 4) & StringLookup.GetText("") & Strings.Right(_currentCode, Len(_currentCode) - 4) & StringLookup.GetText(Chr(2)) & entryId & StringLookup.GetText(Chr(4))
                            AppState._readCommand.ExecuteNonQuery()
                        End If
                    End If
                    ' This command runs after whichever branch was taken, for every prefix, using
                    ' _currentCode and entryId.
                    AppState._readCommand.CommandText = StringLookup.GetText("") & _currentCode & StringLookup.GetText("") & entryId & StringLookup.GetText(Chr(4))
                    AppState._readCommand.ExecuteNonQuery()
                    ' Both helper commands are disposed only after their last use, and the
                    ' connection is closed afterwards.
                    lookupCommand.Dispose()
                    insertCommand.Dispose()

                    AppState.CloseConnection()

                    ' The sorter is reset to ascending on column 0 before the list is rebuilt. The
                    ' saved primary column and header are then reapplied through SortListView.
                    TableList.ListViewItemSorter = New ListViewColumnSorter(0, SortOrder.Ascending)

                    Call doUpdateJoinList(False)

                    Call AppState.SortListView(TableList, _primarySortColumn, _primaryColumnHeader)

                    ' ObjectList is rebuilt only when the trimmed FilterCombo text differs from
                    ' the looked-up value. Its sorter is first set to no order, so items keep
                    ' their load order.
                    If Trim(FilterCombo.Text) <> StringLookup.GetText("") Then
                        ObjectList.ListViewItemSorter = New ListViewColumnSorter(0, SortOrder.None)
                        Call doUpdateTableViewList(True)
                    End If

                    ' Button enabling is recomputed from the selections as they stand after the
                    ' reload.
                    Call Me.UpdateSelectionState()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only while its button is enabled, so calls from other routes are ignored when it is
    ''' disabled. The three current fields are trimmed in place first. ShowRecordDialog returns the
    ''' id of a created record, and a positive id is then linked by one write stamped with the
    ''' current date. ObjectList is then reloaded, re-sorted and scrolled to the new row.
    ''' </summary>
    Private Sub NewElementLink()

        If _newElementLinkButton.Enabled Then

            _currentRelationName = Trim(_currentRelationName)
            _currentCode = Trim(_currentCode)
            _currentElementName = Trim(_currentElementName)

            ' The connection is open only while the condition string is built, and it is closed
            ' before ShowRecordDialog runs.
            AppState.OpenConnection()

            Dim newId As Integer
            Dim condition As String
            Dim foundIndex As Integer
            Dim index As Integer

            ' The element name and code are passed through QuoteValue, while _currentRowIndex is
            ' appended as a plain number.
            condition = AppState.QuoteValue(_currentElementName) & StringLookup.GetText("") & AppState.QuoteValue(_currentCode) & StringLookup.GetText("") & _currentRowIndex

            AppState.CloseConnection()

            newId = AppState.ShowRecordDialog(_currentElementName, _currentRelationName, _currentCode, _currentRowIndex, condition)

            ' A result of zero or below means no record was created, so nothing is written or
            ' refreshed.
            If newId > 0 Then
                AppState.OpenConnection()
                ' The relation name appears twice in this write. The date is taken by converting
                ' Now to a string and passing that string to ToDateNumber.
                AppState._readCommand.CommandText = StringLookup.GetText("") & _currentRelationName & StringLookup.GetText("") & _currentCode & StringLookup.GetText("") & _currentElementName & StringLookup.GetText("") & _currentRelationName & StringLookup.GetText("") & _currentRowIndex & StringLookup.GetText(Chr(19) & Chr(31)) & newId & StringLookup.GetText(Chr(19) & Chr(31)) & AppState.ToDateNumber(CType(Now, String)) & StringLookup.GetText(Chr(22) & Chr(4))
                AppState._readCommand.ExecuteNonQuery()

                AppState.CloseConnection()

                Call doUpdateTableViewList(False)

                Call AppState.SortListView(ObjectList, _secondarySortColumn, _elementsColumnHeader)

                ' foundIndex stays -1 when no row matches, for example when the new row is not
                ' shown after the reload.
                foundIndex = -1

                ' The scan compares Val of each row's first subitem with newId and does not stop
                ' early. If several rows match, the last one is selected.
                For index = 0 To ObjectList.Items.Count - 1
                    If Val(ObjectList.Items(index).SubItems(0).Text) = newId Then
                        foundIndex = index
                    End If
                Next

                If foundIndex > -1 Then
                    ' Selecting, focusing and scrolling the row makes it the active item for the
                    ' UpdateSelectionState checks that follow elsewhere.
                    ObjectList.Items(foundIndex).Selected = True
                    ObjectList.Items(foundIndex).Focused = True
                    ObjectList.Items(foundIndex).EnsureVisible()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires both the button to be enabled and exactly one ObjectList row to be selected. The
    ''' selected row's first subitem, read with Val, identifies the link to delete, together with
    ''' the current relation, code, row index and element name.
    ''' </summary>
    Private Sub DeleteElementLink()
        If _deleteElementLinkButton.Enabled And ObjectList.SelectedIndices.Count = 1 Then
            Dim confirmed As Boolean = AppState.ConfirmAction(Localizer.Translate(StringLookup.GetText("[PR^Q[^" & Chr(15) & Chr(15) & Chr(13))), Me.Location, Me.Size)
            If confirmed Then
                _currentRelationName = Trim(_currentRelationName)
                _currentCode = Trim(_currentCode)
                _currentElementName = Trim(_currentElementName)

                AppState.OpenConnection()
                ' The relation, code and element name are trimmed just before this command is
                ' built. The row index and the selected id are appended as plain numbers.
                AppState._readCommand.CommandText = StringLookup.GetText("") & _currentRelationName & StringLookup.GetText("") & _currentCode & StringLookup.GetText("") & _currentRowIndex & StringLookup.GetText("") & _currentElementName & StringLookup.GetText("") & Val(ObjectList.SelectedItems(0).SubItems(0).Text) & StringLookup.GetText(Chr(4))
                AppState._readCommand.ExecuteNonQuery()
                AppState.CloseConnection()

                ' Clearing the sort order before the reload lets SortListView then apply the saved
                ' secondary column.
                ObjectList.ListViewItemSorter = New ListViewColumnSorter(0, SortOrder.None)
                Call doUpdateTableViewList(False)

                Call AppState.SortListView(ObjectList, _secondarySortColumn, _elementsColumnHeader)

                Call Me.UpdateSelectionState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a record and links it without any dialog. A dated write comes first, then a query
    ''' supplies the id to link, and a positive id leads to the link write. ObjectList is then
    ''' reloaded with the new row selected, and the current record is refreshed.
    ''' </summary>
    Private Sub NewFieldAndLink()

        If _newFieldAndLinkButton.Enabled Then

            Dim newId As Integer
            ' lastId starts at 0, so a query that returns no rows leaves nothing to link.
            Dim lastId As Integer = 0

            _currentRelationName = Trim(_currentRelationName)
            _currentCode = Trim(_currentCode)
            _currentElementName = Trim(_currentElementName)

            AppState.OpenConnection()

            Dim reader As SQLiteDataReader
            Dim foundIndex As Integer
            Dim index As Integer

            AppState._readCommand.CommandText = StringLookup.GetText("") & _currentElementName & StringLookup.GetText("") & _currentElementName & StringLookup.GetText("") & AppState.ToDateNumber(CType(Now, String)) & StringLookup.GetText(Chr(22) & Chr(4))
            AppState._readCommand.ExecuteNonQuery()

            AppState._readCommand.CommandText = StringLookup.GetText("") & _currentElementName & StringLookup.GetText("") & _currentElementName & StringLookup.GetText(Chr(22) & Chr(4))
            reader = AppState._readCommand.ExecuteReader()
            Do While reader.Read()
                ' Each row overwrites lastId, so the value from the final row returned is the one
                ' used.
                lastId = CInt(Trim(CType(reader(0), String)))
            Loop
            reader.Close()

            AppState.CloseConnection()

            newId = lastId

            If newId > 0 Then
                AppState.OpenConnection()
                ' The link write has the same shape as the one in NewElementLink, with the id
                ' taken from the query instead of from a dialog.
                AppState._readCommand.CommandText = StringLookup.GetText("") & _currentRelationName & StringLookup.GetText("") & _currentCode & StringLookup.GetText("") & _currentElementName & StringLookup.GetText("") & _currentRelationName & StringLookup.GetText("") & _currentRowIndex & StringLookup.GetText(Chr(19) & Chr(31)) & newId & StringLookup.GetText(Chr(19) & Chr(31)) & AppState.ToDateNumber(CType(Now, String)) & StringLookup.GetText(Chr(22) & Chr(4))
                AppState._readCommand.ExecuteNonQuery()

                AppState.CloseConnection()

                Call doUpdateTableViewList(False)
                Call AppState.SortListView(ObjectList, _secondarySortColumn, _elementsColumnHeader)

                foundIndex = -1

                For index = 0 To ObjectList.Items.Count - 1
                    If Val(ObjectList.Items(index).SubItems(0).Text) = newId Then
                        foundIndex = index
                    End If
                Next

                If foundIndex > -1 Then
                    ObjectList.Items(foundIndex).Selected = True
                    ObjectList.Items(foundIndex).Focused = True
                    ObjectList.Items(foundIndex).EnsureVisible()
                End If

                ' Only this creation path calls RefreshCurrentRecord after the new row is
                ' selected.
                Call RefreshCurrentRecord()
            End If

        End If
    End Sub

    ''' <summary>
    ''' AppState._isBusy keeps a second call from running while one is in progress; that call only
    ''' shows a message. The flag is set before the button check and cleared after the work. A
    ''' positive id from SelectTarget, called with mode 1, leads to a dated write, a lookup of the
    ''' new id and two more commands keyed on that id. The lists are then reloaded and the new entry
    ''' is selected.
    ''' </summary>
    Private Sub NewTableLink()

        If Not AppState._isBusy Then
            AppState._isBusy = True
            If _newTableLinkButton.Enabled Then
                Dim targetId, tableIndex As Integer
                ' The code is trimmed into a local variable, so _currentCode is left unchanged
                ' here.
                Dim code As String = Trim(_currentCode)
                tableIndex = _currentTableIndex
                targetId = AppState.SelectTarget(code, 1, Me.Location, Me.Size)
                If targetId > 0 Then
                    AppState.OpenConnection()

                    Dim foundIndex As Integer
                    ' The table name is read after the connection is opened and is later embedded
                    ' in a command text.
                    Dim tableName As String = Trim(AppState.GetTableName(targetId))
                    Dim newTableId As Integer
                    Dim reader As SQLiteDataReader
                    Dim index As Integer

                    AppState._readCommand.CommandText = StringLookup.GetText("") & tableIndex & StringLookup.GetText(Chr(19) & Chr(31)) & targetId & StringLookup.GetText("") & AppState.ToDateNumber(CType(Now, String)) & StringLookup.GetText(Chr(22) & Chr(4))
                    AppState._readCommand.ExecuteNonQuery()

                    ' newTableId stays 0 if the query returns no rows. Otherwise the last row's
                    ' value wins.
                    newTableId = 0
                    AppState._readCommand.CommandText = StringLookup.GetText("lzsz|k" & Chr(31) & "V[" & Chr(31) & "ympr" & Chr(31) & "K^J`K^]MZS" & Chr(31) & "hwzmz" & Chr(31) & "V[" & Chr(31) & Chr(2) & Chr(31) & Chr(23) & "lzsz|k" & Chr(31) & "R^G" & Chr(23) & "V[" & Chr(22) & Chr(31) & "ympr" & Chr(31) & "K^J`K^]MZS" & Chr(22) & Chr(4))
                    reader = AppState._readCommand.ExecuteReader()
                    Do While reader.Read()
                        newTableId = CInt(Trim(CType(reader(0), String)))
                    Loop
                    reader.Close()

                    ' The new id appears twice in this command, alongside the code and the table
                    ' name.
                    AppState._readCommand.CommandText = StringLookup.GetText("") & newTableId & StringLookup.GetText("") & code & StringLookup.GetText("") & tableName & StringLookup.GetText("") & newTableId & StringLookup.GetText("")
                    AppState._readCommand.ExecuteNonQuery()

                    AppState._readCommand.CommandText = StringLookup.GetText("") & newTableId & StringLookup.GetText("")
                    AppState._readCommand.ExecuteNonQuery()

                    AppState.CloseConnection()

                    ' LoadEntries clears ResultList, so InitializeView then finds no selection. It
                    ' takes its no-selection path, which clears the other lists and disables the
                    ' buttons. The new entry is selected only afterwards.
                    Call LoadEntries()
                    Call InitializeView()

                    foundIndex = -1

                    For index = 0 To ResultList.Items.Count - 1
                        ' LoadEntries builds column 1 of its second set of rows the same way, from
                        ' this literal prefix followed by the id. That shared format is what lets
                        ' this match succeed.
                        If Trim(ResultList.Items(index).SubItems(1).Text) = StringLookup.GetText("K^K`") & newTableId Then
                            foundIndex = index
                        End If
                    Next

                    If foundIndex > -1 Then
                        ' The row is selected and scrolled into view, but unlike the ObjectList
                        ' cases it is not given focus.
                        ResultList.Items(foundIndex).Selected = True
                        ResultList.Items(foundIndex).EnsureVisible()
                    End If

                    Call UpdateSelectionState()
                End If
            End If
            AppState._isBusy = False
        Else
            MsgBox(Localizer.Translate(StringLookup.GetText("[PR^Q[^" & Chr(15) & Chr(15) & Chr(12))), MsgBoxStyle.OkOnly, StringLookup.GetText(""))
        End If
    End Sub

    ''' <summary>
    ''' Uses the same busy guard as NewTableLink, but passes mode 2 to SelectTarget. The matching
    ''' relation id is looked up, and three commands keyed on it are run. The lists are reloaded
    ''' only when a relation was found; otherwise a message is shown.
    ''' </summary>
    Private Sub DeleteTableLink()

        If Not AppState._isBusy Then
            AppState._isBusy = True
            If _deleteTableLinkButton.Enabled Then
                Dim targetId, tableIndex As Integer
                Dim code As String = Trim(_currentCode)
                tableIndex = _currentTableIndex
                targetId = AppState.SelectTarget(code, 2, Me.Location, Me.Size)
                If targetId > 0 Then
                    AppState.OpenConnection()

                    Dim tableName As String = Trim(AppState.GetTableName(targetId))
                    Dim relationId As Integer = -1
                    Dim reader As SQLiteDataReader

                    ' tableIndex and targetId each appear twice in the lookup, so one query can
                    ' match a relation stored in either direction.
                    AppState._readCommand.CommandText = StringLookup.GetText("lzsz|k" & Chr(31) & "V[" & Chr(31) & "ympr" & Chr(31) & "K^J`K^]MZS" & Chr(31) & "hwzmz" & Chr(31) & "K" & Chr(14) & "V[" & Chr(31) & Chr(2) & Chr(31)) & tableIndex & StringLookup.GetText("") & targetId & StringLookup.GetText("") & tableIndex & StringLookup.GetText("") & targetId & StringLookup.GetText(Chr(4))
                    reader = AppState._readCommand.ExecuteReader()
                    Do While reader.Read()
                        ' relationId is overwritten on every row, so the last row's value is kept.
                        ' It stays -1 when no row is returned.
                        relationId = -1
                        relationId = CInt(Trim(CType(reader(0), String)))
                    Loop
                    reader.Close()

                    If relationId > -1 Then
                        AppState._readCommand.CommandText = StringLookup.GetText("") & relationId & StringLookup.GetText(Chr(4))
                        AppState._readCommand.ExecuteNonQuery()
                        AppState._readCommand.CommandText = StringLookup.GetText("") & relationId & StringLookup.GetText(Chr(4))
                        AppState._readCommand.ExecuteNonQuery()
                        AppState._readCommand.CommandText = StringLookup.GetText("") & relationId & StringLookup.GetText(Chr(4))
                        AppState._readCommand.ExecuteNonQuery()
                    Else
                        MsgBox(Localizer.Translate(StringLookup.GetText("[PR^Q[^" & Chr(15) & Chr(15) & Chr(11))), MsgBoxStyle.OkOnly, StringLookup.GetText(""))
                    End If

                    AppState.CloseConnection()

                    ' When no relation was found, the lists and the selection are left as they
                    ' were.
                    If relationId > -1 Then
                        Call LoadEntries()
                        Call InitializeView()
                        Call UpdateSelectionState()
                    End If
                End If
            End If
            AppState._isBusy = False
        Else
            MsgBox(Localizer.Translate(StringLookup.GetText("[PR^Q[^" & Chr(15) & Chr(15) & Chr(12))), MsgBoxStyle.OkOnly, StringLookup.GetText(""))
        End If
    End Sub

    ''' <summary>
    ''' Clears the Checked state of the four toolbar buttons together.
    ''' </summary>
    Private Sub UncheckViewButtons()

        SaveButton.Checked = False
        UndoButton.Checked = False
        RedoButton.Checked = False
        FindButton.Checked = False

    End Sub

End Class
