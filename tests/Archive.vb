Imports System.Data.SQLite

'A TEMPORARY ARCHIVE, AND THE TABLES LIST IN THE STATE LoadEntries WOULD LEAVE IT
Friend Module Archive

    'THE TABLE CODE STARTS WITH THE PREFIX TOKEN OF InitializeView'S FIRST CASE, AS IT STANDS
    Public Const Prefix As String = "K^^`"
    Public Const First As String = Prefix & "1"
    Public Const Second As String = Prefix & "2"

    Public Sub Make(ParamArray statements As String())
        AppState._archivePath = IO.Path.GetTempFileName()
        Run(statements)
    End Sub

    Public Sub Run(ParamArray statements As String())
        Using connection As New SQLiteConnection("Data Source=" & AppState._archivePath)
            connection.Open()
            For Each statement As String In statements
                Using command As New SQLiteCommand(statement, connection)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Public Function Query(ByVal sql As String) As String
        Using connection As New SQLiteConnection("Data Source=" & AppState._archivePath)
            connection.Open()
            Using command As New SQLiteCommand(sql, connection)
                Return Convert.ToString(command.ExecuteScalar())
            End Using
        End Using
    End Function

    'THE MAIN WINDOW AS THE PROGRAM MAKES IT, IN ENGLISH WITH NO ARCHIVE OPEN
    Public Function ShowForm() As MainForm
        AppState._archivePath = ""
        AppState._language = ""
        AppState._isBusy = False
        Dim form As New MainForm()
        form.Show()
        Return form
    End Function

    'TWO TABLES, THE FIRST CHOSEN IN THE TABLES LIST
    Public Function TwoTables() As MainForm
        Dim form As MainForm = ShowForm()
        Make("CREATE TABLE [" & First & "] (id INTEGER PRIMARY KEY, name TEXT)",
             "INSERT INTO [" & First & "] VALUES (2, 'b'), (10, 'a'), (1, 'C')",
             "CREATE TABLE [" & Second & "] (id INTEGER PRIMARY KEY, title TEXT)",
             "INSERT INTO [" & Second & "] VALUES (7, 'Seven'), (8, 'eight')")
        ChooseTable(form, First)
        Return form
    End Function

    'LISTS TABLE CODE AS LoadEntries DOES AND CHOOSES IT
    Public Sub ChooseTable(ByVal form As MainForm, ByVal code As String)
        Dim item As ListViewItem = form.ResultList.Items.Add(code)
        item.SubItems.Add(code)
        item.SubItems.Add(code)
        AppState.S_GruppoListView(code, form.ResultList, item.Index)
        item.Selected = True
    End Sub

    Public Function Texts(ByVal list As ListView, ByVal column As Integer) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems(column).Text).ToArray()
    End Function

    'ANSWERS EACH MODAL DIALOG THAT OPENS WHILE ACTION RUNS; A FAILED ANSWER CLOSES THE DIALOG AND FAILS THE TEST
    Public Sub Answering(ByVal answer As Action(Of Form), ByVal action As Action)
        Dim failure As Exception = Nothing
        Using timer As New Timer()
            timer.Interval = 100
            AddHandler timer.Tick, Sub()
                                       Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(open) open.Modal)
                                       Try
                                           If dialog IsNot Nothing Then
                                               answer(dialog)
                                           End If
                                       Catch ex As Exception
                                           failure = ex
                                           dialog.Close()
                                       End Try
                                   End Sub
            timer.Start()
            action()
        End Using
        If failure IsNot Nothing Then
            Throw New InvalidOperationException("A dialog could not be answered", failure)
        End If
    End Sub

    'TYPES TEXT INTO THE DIALOG'S FIRST TEXT BOX OR COMBO BOX AND ACCEPTS IT
    Public Function Typing(ByVal text As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim box As Control = dialog.Controls.Cast(Of Control)().First(Function(control) TypeOf control Is TextBox OrElse (TypeOf control Is ComboBox AndAlso CType(control, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
                   box.Text = text
                   CType(dialog.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Public Sub Accept(ByVal dialog As Form)
        CType(dialog.AcceptButton, Button).PerformClick()
    End Sub

    Public Sub Cancel(ByVal dialog As Form)
        dialog.Close()
    End Sub

End Module
