Partial NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Connection As System.Data.SQLite.SQLiteConnection
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripHost As System.Windows.Forms.ToolStripContainer
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents DetailSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents TableList As System.Windows.Forms.ListView
    Friend WithEvents MainToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents FilterCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ObjectList As System.Windows.Forms.ListView
    Friend WithEvents ToolbarLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents ContextToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents ResultList As System.Windows.Forms.ListView
    Friend WithEvents OpenButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SmallIconList As System.Windows.Forms.ImageList
    Friend WithEvents FilterBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolbarSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SearchBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents EditButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolbarSeparatorThree As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusMessageLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents StatusToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents SaveButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UndoButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RedoButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FindButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents ToolbarSeparatorFour As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolbarSeparatorFive As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolbarSeparatorSix As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents PageSetup As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrinterDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ReportDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents SummaryDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolbarSeparatorSeven As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuSeparatorThree As System.Windows.Forms.ToolStripSeparator

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me._fileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._openMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me._exitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._toolsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._optionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._englishMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._spanishMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._italianMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._helpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._aboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripHost = New System.Windows.Forms.ToolStripContainer()
        Me.ContextToolbar = New System.Windows.Forms.ToolStrip()
        Me._newTableButton = New System.Windows.Forms.ToolStripButton()
        Me.EditButton = New System.Windows.Forms.ToolStripButton()
        Me._renameTableButton = New System.Windows.Forms.ToolStripButton()
        Me._deleteTableButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me._newTableLinkButton = New System.Windows.Forms.ToolStripButton()
        Me._deleteTableLinkButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorFive = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me._printListAboveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me._previewAboveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparatorThree = New System.Windows.Forms.ToolStripSeparator()
        Me._pageSetupAboveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusToolbar = New System.Windows.Forms.ToolStrip()
        Me.StatusMessageLabel = New System.Windows.Forms.ToolStripLabel()
        Me.SaveButton = New System.Windows.Forms.ToolStripButton()
        Me.UndoButton = New System.Windows.Forms.ToolStripButton()
        Me.RedoButton = New System.Windows.Forms.ToolStripButton()
        Me.FindButton = New System.Windows.Forms.ToolStripButton()
        Me.MainSplitter = New System.Windows.Forms.SplitContainer()
        Me.ResultList = New System.Windows.Forms.ListView()
        Me.DetailSplitter = New System.Windows.Forms.SplitContainer()
        Me.SecondaryToolbar = New System.Windows.Forms.ToolStrip()
        Me.FilterBox = New System.Windows.Forms.ToolStripTextBox()
        Me.OpenButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me._newRecordButton = New System.Windows.Forms.ToolStripButton()
        Me._editRecordButton = New System.Windows.Forms.ToolStripButton()
        Me._deleteRecordButton = New System.Windows.Forms.ToolStripButton()
        Me.TableList = New System.Windows.Forms.ListView()
        Me.MainToolbar = New System.Windows.Forms.ToolStrip()
        Me.ToolbarLabel = New System.Windows.Forms.ToolStripLabel()
        Me.FilterCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.SearchBox = New System.Windows.Forms.ToolStripTextBox()
        Me.AddButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorThree = New System.Windows.Forms.ToolStripSeparator()
        Me._newElementLinkButton = New System.Windows.Forms.ToolStripButton()
        Me._deleteElementLinkButton = New System.Windows.Forms.ToolStripButton()
        Me._editElementRecordButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorFour = New System.Windows.Forms.ToolStripSeparator()
        Me._newFieldAndLinkButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorSix = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me._printListBelowMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarSeparatorSeven = New System.Windows.Forms.ToolStripSeparator()
        Me._previewBelowMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me._pageSetupBelowMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObjectList = New System.Windows.Forms.ListView()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.RowContextMenu = New System.Windows.Forms.ContextMenuStrip()
        Me.SettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me._renameTableMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListContextMenu = New System.Windows.Forms.ContextMenuStrip()
        Me.SortMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeContextMenu = New System.Windows.Forms.ContextMenuStrip()
        Me.FilterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExpandMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageSetup = New System.Windows.Forms.PageSetupDialog()
        Me.PrinterDialog = New System.Windows.Forms.PrintDialog()
        Me.PreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
        Me.ReportDocument = New System.Drawing.Printing.PrintDocument()
        Me.SummaryDocument = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'MainMenu: File, Tools > Options > languages, Help
        '
        Me._fileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._openMenuItem, Me.ExportSeparator, Me._exitMenuItem})
        Me._optionsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._englishMenuItem, Me._spanishMenuItem, Me._italianMenuItem})
        Me._toolsMenuItem.DropDownItems.Add(Me._optionsMenuItem)
        Me._helpMenuItem.DropDownItems.Add(Me._aboutMenuItem)
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._fileMenuItem, Me._toolsMenuItem, Me._helpMenuItem})
        '
        'ContextToolbar: the tables toolstrip
        '
        Me.ViewSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._printListAboveMenuItem, Me.MenuSeparatorTwo, Me._previewAboveMenuItem, Me.MenuSeparatorThree, Me._pageSetupAboveMenuItem})
        Me.ContextToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._newTableButton, Me.EditButton, Me._renameTableButton, Me._deleteTableButton, Me.ToolbarSeparatorTwo, Me._newTableLinkButton, Me._deleteTableLinkButton, Me.ToolbarSeparatorFive, Me.ViewSplitButton})
        '
        'StatusToolbar: the view toolstrip
        '
        Me.StatusToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusMessageLabel, Me.SaveButton, Me.UndoButton, Me.RedoButton, Me.FindButton})
        Me.StatusToolbar.Location = New System.Drawing.Point(760, 0)
        Me.ToolStripHost.TopToolStripPanel.Controls.Add(Me.StatusToolbar)
        Me.ContextToolbar.Location = New System.Drawing.Point(3, 0)
        Me.ToolStripHost.TopToolStripPanel.Controls.Add(Me.ContextToolbar)
        Me.ToolStripHost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripHost.Size = New System.Drawing.Size(1200, 676)
        '
        'ResultList: the tables list in three groups
        '
        Me.ResultList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultList.View = System.Windows.Forms.View.Details
        Me.ResultList.FullRowSelect = True
        Me.ResultList.MultiSelect = False
        Me.ResultList.HideSelection = False
        Me.ResultList.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {New System.Windows.Forms.ListViewGroup(), New System.Windows.Forms.ListViewGroup(), New System.Windows.Forms.ListViewGroup()})
        Me.MainSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitter.Size = New System.Drawing.Size(1200, 625)
        Me.MainSplitter.SplitterDistance = 250
        Me.MainSplitter.Panel1.Controls.Add(Me.ResultList)
        Me.MainSplitter.Panel2.Controls.Add(Me.DetailSplitter)
        Me.ToolStripHost.ContentPanel.Controls.Add(Me.MainSplitter)
        '
        'SecondaryToolbar and TableList: the records of the chosen table
        '
        Me.SecondaryToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterBox, Me.OpenButton, Me.ToolbarSeparatorOne, Me._newRecordButton, Me._editRecordButton, Me._deleteRecordButton})
        Me.TableList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableList.View = System.Windows.Forms.View.Details
        Me.TableList.FullRowSelect = True
        Me.TableList.MultiSelect = False
        Me.TableList.HideSelection = False
        Me.DetailSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailSplitter.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.DetailSplitter.Size = New System.Drawing.Size(946, 625)
        Me.DetailSplitter.SplitterDistance = 300
        Me.DetailSplitter.Panel1.Controls.Add(Me.TableList)
        Me.DetailSplitter.Panel1.Controls.Add(Me.SecondaryToolbar)
        '
        'MainToolbar, ObjectList and StatusLabel: the records of the related table
        '
        Me.FilterCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExportSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._printListBelowMenuItem, Me.ToolbarSeparatorSeven, Me._previewBelowMenuItem, Me.MenuSeparatorOne, Me._pageSetupBelowMenuItem})
        Me.MainToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarLabel, Me.FilterCombo, Me.SearchBox, Me.AddButton, Me.ToolbarSeparatorThree, Me._newElementLinkButton, Me._deleteElementLinkButton, Me._editElementRecordButton, Me.ToolbarSeparatorFour, Me._newFieldAndLinkButton, Me.ToolbarSeparatorSix, Me.ExportSplitButton})
        Me.ObjectList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjectList.View = System.Windows.Forms.View.Details
        Me.ObjectList.FullRowSelect = True
        Me.ObjectList.MultiSelect = False
        Me.ObjectList.HideSelection = False
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(20, 60)
        Me.StatusLabel.Visible = False
        Me.DetailSplitter.Panel2.Controls.Add(Me.StatusLabel)
        Me.DetailSplitter.Panel2.Controls.Add(Me.ObjectList)
        Me.DetailSplitter.Panel2.Controls.Add(Me.MainToolbar)
        '
        'Nothing is chosen yet
        '
        For Each item As System.Windows.Forms.ToolStripItem In New System.Windows.Forms.ToolStripItem() {Me.EditButton, Me._renameTableButton, Me._deleteTableButton, Me._newTableLinkButton, Me._deleteTableLinkButton, Me.ViewSplitButton, Me.FilterBox, Me.OpenButton, Me._newRecordButton, Me._editRecordButton, Me._deleteRecordButton, Me.SearchBox, Me.AddButton, Me._newElementLinkButton, Me._deleteElementLinkButton, Me._editElementRecordButton, Me._newFieldAndLinkButton, Me.ExportSplitButton}
            item.Enabled = False
        Next
        '
        'The three context menus
        '
        Me.RowContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsMenuItem, Me.ImportMenuItem, Me.SecondSeparator, Me._renameTableMenuItem, Me.UndoMenuItem, Me.ThirdSeparator, Me.ViewMenuItem, Me.ZoomMenuItem})
        Me.ListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SortMenuItem, Me.ColumnMenuItem, Me.GroupMenuItem})
        Me.TreeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterMenuItem, Me.ShowMenuItem, Me.HideMenuItem, Me.ViewSeparator, Me.ExpandMenuItem})
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(1200, 700)
        Me.Controls.Add(Me.ToolStripHost)
        Me.Controls.Add(Me.MainMenu)
        Me.MainMenuStrip = Me.MainMenu
        Me.Text = "zalroto"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
