Imports System.Data.SQLite

Friend Module AppState

    ''' <summary>
    ''' Replaced by each OpenConnection call; CloseConnection closes the connection but leaves both
    ''' fields set.
    ''' </summary>
    Public _readConnection As SQLiteConnection
    Public _readCommand As SQLiteCommand

    'ARCHIVE PATH, EMPTY UNTIL ONE IS OPENED
    Public _archivePath As String = ""
    'LANGUAGE TOKEN, EMPTY = ENGLISH
    Public _language As String = ""
    'VERSION SHOWN IN THE ABOUT BOX
    Public _version As String = "1.0"
    'WIDTH OF THE TABLES LIST'S NAME COLUMN
    Public _nameColumnWidth As Integer = 150
    Public _isBusy As Boolean
    ''' <summary>
    ''' While above zero, the Open menu handler refuses to open another archive and shows a message
    ''' instead.
    ''' </summary>
    Public _selectedIndex As Integer
    Public _backupCount As Integer

    ''' <summary>
    ''' Stored by SalvaPosizioneFinestra and read by ShowRecordDialog to center its list; both are
    ''' zero until that call.
    ''' </summary>
    Private _windowLocation As Point
    Private _windowSize As Size

    ''' <summary>
    ''' Each call makes a new connection without closing the one before, so it pairs with
    ''' CloseConnection, which closes only the latest.
    ''' </summary>
    Public Sub OpenConnection()
        _readConnection = New SQLiteConnection("Data Source=" & _archivePath)
        _readConnection.Open()
        _readCommand = _readConnection.CreateCommand()
    End Sub

    Public Sub DB_ApriDB()
        OpenConnection()
    End Sub

    ''' <summary>
    ''' Throws NullReferenceException if OpenConnection has never run, since the field starts as
    ''' Nothing.
    ''' </summary>
    Public Sub CloseConnection()
        _readConnection.Close()
    End Sub

    Public Sub DB_ChiudiDB()
        CloseConnection()
    End Sub

    'ASKS FOR THE ARCHIVE; A NEW NAME IS ALLOWED, SQLITE MAKES THE FILE
    Public Function ChooseArchive(ByVal location As Point, ByVal size As Point) As Boolean
        ' CheckFileExists = False allows a name that does not exist yet; on cancel _archivePath
        ' keeps its value.
        Using dialog As New OpenFileDialog
            dialog.CheckFileExists = False
            If dialog.ShowDialog() = DialogResult.OK Then
                _archivePath = dialog.FileName
                Return True
            End If
        End Using
        Return False
    End Function

    Public Function ConfirmAction(ByVal message As String, ByVal location As Point, ByVal size As Size) As Boolean
        Return MsgBox(message, MsgBoxStyle.YesNo) = MsgBoxResult.Yes
    End Function

    'THE NUMBER OF THE CHOSEN TABLE OTHER THAN CODE, 0 ON CANCEL; MODE 1 = LINK, 2 = UNLINK
    Public Function SelectTarget(ByVal code As String, ByVal mode As Integer, ByVal location As Point, ByVal size As Size) As Integer
        ' Removing code (its first exact match) keeps the current table out of the choices, and
        ' the list stays in ArchiveTables' name order, so chosen indexes it directly.
        Dim tables As List(Of String) = ArchiveTables()
        tables.Remove(code)
        Dim chosen As Integer = ChooseFromList(Localizer.Translate(If(mode = 1, "Link table", "Unlink table")), tables, location, size)
        If chosen < 0 Then
            Return 0
        End If
        ' The number is the name read from its fifth character on: tbl_37 gives 37. A suffix with
        ' no leading digits gives 0, the same as a cancel.
        Return CInt(Val(Mid(tables(chosen), 5)))
    End Function

    'THE ID OF THE CHOSEN RECORD OF TABLE THAT MEETS CONDITION, 0 ON CANCEL
    Public Function ShowRecordDialog(ByVal table As String, ByVal relation As String, ByVal code As String, ByVal row As Integer, ByVal condition As String) As Integer
        Dim ids As New List(Of Integer)
        Dim records As New List(Of String)
        OpenConnection()
        ' Condition is appended as raw SQL, so callers must pass a whole WHERE expression.
        _readCommand.CommandText = "SELECT * FROM [" & table & "] WHERE " & condition
        Dim reader As SQLiteDataReader = _readCommand.ExecuteReader()
        Do While reader.Read()
            Dim values(reader.FieldCount - 1) As Object
            reader.GetValues(values)
            ' Column 0 is taken as the id; Val reads its leading digits, so text or an empty value
            ' gives 0, the cancel result.
            ids.Add(CInt(Val(Convert.ToString(values(0)))))
            records.Add(String.Join(" | ", values))
        Loop
        reader.Close()
        CloseConnection()
        Dim chosen As Integer = ChooseFromList(Localizer.Translate("Choose a record"), records, _windowLocation, _windowSize)
        If chosen < 0 Then
            Return 0
        End If
        Return ids(chosen)
    End Function

    Public Function GetTableName(ByVal number As Integer) As String
        For Each name As String In ArchiveTables()
            ' Same fifth-character rule as SelectTarget; the first match in name order wins, and
            ' no match returns an empty string.
            If Val(Mid(name, 5)) = number Then
                Return name
            End If
        Next
        Return ""
    End Function

    Public Sub SalvaPosizioneFinestra(ByVal location As Point, ByVal size As Size)
        _windowLocation = location
        _windowSize = size
    End Sub

    Public Function QuoteValue(ByVal text As String) As String
        ' Doubles each single quote and wraps the text in quotes for an SQL literal: it's becomes
        ' 'it''s'.
        Return "'" & Replace(text, "'", "''") & "'"
    End Function

    Public Function ToDateNumber(ByVal text As String) As String
        ' CDate parses with the current culture and throws on unreadable text; yyyyMMdd gives
        ' eight zero-padded digits that sort in date order.
        Return Format(CDate(text), "yyyyMMdd")
    End Function

    Public Sub SortListView(ByVal list As ListView, ByVal column As Integer, ByVal header As ColumnHeader)
        ' A new ascending sorter on every call, so sorting one column twice keeps the same order.
        list.ListViewItemSorter = New ListViewColumnSorter(column, SortOrder.Ascending)
        list.Sort()
    End Sub

    'PUTS ITEM INDEX INTO THE GROUP OF ITS CODE'S PREFIX
    Public Sub S_GruppoListView(ByVal code As String, ByVal list As ListView, ByVal index As Integer)
        ' Only the first four characters matter, two prefixes per group; a code matching none
        ' leaves the item's group unchanged.
        Select Case Microsoft.VisualBasic.Left(code, 4)
            Case StringLookup.Decode("K^^`"), StringLookup.Decode("K]^`")
                list.Items(index).Group = list.Groups(0)
            Case StringLookup.Decode("K^\`"), StringLookup.Decode("K]\`")
                list.Items(index).Group = list.Groups(1)
            Case StringLookup.Decode("K^K`"), StringLookup.Decode("K]K`")
                list.Items(index).Group = list.Groups(2)
        End Select
    End Sub

    'THE ARCHIVE'S TABLES, FROM SQLITE'S OWN CATALOG
    Friend Function ArchiveTables() As List(Of String)
        Dim names As New List(Of String)
        ' A separate connection, so this works whether or not the shared one is open.
        Using connection As New SQLiteConnection("Data Source=" & _archivePath)
            connection.Open()
            Dim command As SQLiteCommand = connection.CreateCommand()
            command.CommandText = "SELECT name FROM sqlite_master WHERE type = @type ORDER BY name"
            command.Parameters.AddWithValue("@type", "table")
            Dim reader As SQLiteDataReader = command.ExecuteReader()
            Do While reader.Read()
                names.Add(reader.GetString(0))
            Loop
            reader.Close()
        End Using
        Return names
    End Function

    'A SMALL LIST DIALOG OVER THE MAIN WINDOW; THE CHOSEN INDEX, -1 ON CANCEL
    Private Function ChooseFromList(ByVal title As String, ByVal items As List(Of String), ByVal location As Point, ByVal size As Size) As Integer
        Using dialog As New Form, list As New ListBox, okButton As New Button, cancelButton As New Button
            dialog.Text = title
            dialog.StartPosition = FormStartPosition.Manual
            dialog.Size = New Size(320, 360)
            ' Centers the 320 by 360 dialog on the given bounds: location (100, 50) and size 800
            ' by 600 put it at (340, 170).
            dialog.Location = New Point(location.X + (size.Width - dialog.Width) \ 2, location.Y + (size.Height - dialog.Height) \ 2)
            list.Dock = DockStyle.Fill
            list.Items.AddRange(items.ToArray())
            okButton.Text = Localizer.Translate("OK")
            okButton.Dock = DockStyle.Bottom
            okButton.DialogResult = DialogResult.OK
            cancelButton.Text = Localizer.Translate("Cancel")
            cancelButton.Dock = DockStyle.Bottom
            cancelButton.DialogResult = DialogResult.Cancel
            dialog.Controls.AddRange(New Control() {list, okButton, cancelButton})
            dialog.AcceptButton = okButton
            dialog.CancelButton = cancelButton
            If dialog.ShowDialog() = DialogResult.OK Then
                ' SelectedIndex is -1 if OK is pressed with nothing selected, which callers treat
                ' as a cancel.
                Return list.SelectedIndex
            End If
        End Using
        Return -1
    End Function

End Module
