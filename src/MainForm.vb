' Holds the designer-managed part of the main window: a form with a SQLite connection, nested
' split containers, three list views, tool strips, menus, context menus, and print, preview and
' page-setup components, each kept in a WithEvents field. Next to the controls it keeps the user's
' current position in plain fields: the selected table, row, element and relation, the sort
' columns and the filter text. A separate group of Single and Integer fields has names that point
' to print layout. Construction creates the controls before it applies the language, and disposal
' releases the designer's component container before the base form cleans up.
Imports System.Data.SQLite
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the connection WithEvents lets methods subscribe to its events through Handles
    ''' clauses, and if the field is assigned a new object, those handlers move to the new instance.
    ''' </summary>
    Friend WithEvents _sqliteConnection As SQLiteConnection
    Friend WithEvents _statusStrip As StatusStrip
    Friend WithEvents _menuStrip As MenuStrip
    Friend WithEvents _toolStripContainer As ToolStripContainer
    Friend WithEvents _outerSplitContainer As SplitContainer
    Friend WithEvents _innerSplitContainer As SplitContainer
    ''' <summary>
    ''' The main elements list, the related elements list and the tables list are three separate
    ''' ListView fields, so each one can have its own handlers, view mode and contents.
    ''' </summary>
    Friend WithEvents _mainElementsView As ListView
    Friend WithEvents _tableToolStrip As ToolStrip
    ''' <summary>
    ''' This combo box sits on the table tool strip next to the related elements list and holds the
    ''' relation choices.
    ''' </summary>
    Friend WithEvents _relationSelector As ToolStripComboBox
    Friend WithEvents _relatedElementsView As ListView
    Friend WithEvents _tableToolStripLabel As ToolStripLabel
    Friend WithEvents _eventLabel As Label
    Friend WithEvents _recordToolStrip As ToolStrip
    Friend WithEvents _mainToolStrip As ToolStrip
    Friend WithEvents _tablesListView As ListView
    Friend WithEvents _filterMainButton As ToolStripButton
    Friend WithEvents _imageList As ImageList
    Friend WithEvents _filterMainTextBox As ToolStripTextBox
    Friend WithEvents _tableSeparator As ToolStripSeparator
    Friend WithEvents _filterRelatedButton As ToolStripButton
    Friend WithEvents _filterRelatedTextBox As ToolStripTextBox
    Friend WithEvents _newTableButton As ToolStripButton
    Friend WithEvents _editTableButton As ToolStripButton
    Friend WithEvents _deleteTableButton As ToolStripButton
    Friend WithEvents _linkSeparator As ToolStripSeparator
    Friend WithEvents _newTableLinkButton As ToolStripButton
    Friend WithEvents _deleteTableLinkButton As ToolStripButton
    Friend WithEvents _newRecordButton As ToolStripButton
    Friend WithEvents _deleteRecordButton As ToolStripButton
    Friend WithEvents _recordSeparator As ToolStripSeparator
    Friend WithEvents _newElementLinkButton As ToolStripButton
    Friend WithEvents _deleteElementLinkButton As ToolStripButton
    Friend WithEvents _editRecordButton As ToolStripButton
    Friend WithEvents _editElementRecordButton As ToolStripButton
    Friend WithEvents _renameTableButton As ToolStripButton
    Friend WithEvents _viewLabel As ToolStripLabel
    Friend WithEvents _viewToolStrip As ToolStrip
    Friend WithEvents _viewIconsButton As ToolStripButton
    Friend WithEvents _viewSmallIconsGButton As ToolStripButton
    Friend WithEvents _viewSmallIconsUButton As ToolStripButton
    Friend WithEvents _viewListButton As ToolStripButton
    Friend WithEvents _imageList32 As ImageList
    Friend WithEvents _newFieldAndLinkButton As ToolStripButton
    Friend WithEvents _printSeparator As ToolStripSeparator
    ''' <summary>
    ''' Split buttons fire a default click and also open a drop-down, which here holds the print,
    ''' preview and page-setup items that come after.
    ''' </summary>
    Friend WithEvents _printAboveButton As ToolStripSplitButton
    Friend WithEvents _printSeparatorBelow As ToolStripSeparator
    Friend WithEvents _printBelowButton As ToolStripSplitButton
    Friend WithEvents _pageSetupDialog As PageSetupDialog
    Friend WithEvents _printDialog As PrintDialog
    Friend WithEvents _printPreviewDialog As PrintPreviewDialog
    ''' <summary>
    ''' These are two separate PrintDocument instances, so each one has its own DefaultPageSettings
    ''' and its own PrintPage handlers.
    ''' </summary>
    Friend WithEvents _printDocumentAbove As PrintDocument
    Friend WithEvents _printDocumentBelow As PrintDocument
    Friend WithEvents _printListBelowMenuItem As ToolStripMenuItem
    Friend WithEvents _printMenuSeparator As ToolStripSeparator
    Friend WithEvents _previewBelowMenuItem As ToolStripMenuItem
    Friend WithEvents _previewMenuSeparator As ToolStripSeparator
    Friend WithEvents _pageSetupBelowMenuItem As ToolStripMenuItem
    Friend WithEvents _printListAboveMenuItem As ToolStripMenuItem
    Friend WithEvents _printAboveMenuSeparator As ToolStripSeparator
    Friend WithEvents _previewAboveMenuItem As ToolStripMenuItem
    Friend WithEvents _previewAboveSeparator As ToolStripSeparator
    Friend WithEvents _pageSetupAboveMenuItem As ToolStripMenuItem
    Friend WithEvents _fileMenuItem As ToolStripMenuItem
    Friend WithEvents _fileSeparator As ToolStripSeparator
    Friend WithEvents _exitMenuItem As ToolStripMenuItem
    Friend WithEvents _toolsMenuItem As ToolStripMenuItem
    Friend WithEvents _customizeMenuItem As ToolStripMenuItem
    Friend WithEvents _optionsMenuItem As ToolStripMenuItem
    Friend WithEvents _generalMenuItem As ToolStripMenuItem
    Friend WithEvents _contentsMenuItem As ToolStripMenuItem
    Friend WithEvents _indexMenuItem As ToolStripMenuItem
    Friend WithEvents _helpSeparator As ToolStripSeparator
    Friend WithEvents _aboutMenuItem As ToolStripMenuItem
    Friend WithEvents _helpMenuItem As ToolStripMenuItem
    Friend WithEvents _tableContextMenu As ContextMenuStrip
    Friend WithEvents _newTableMenuItem As ToolStripMenuItem
    Friend WithEvents _editTableMenuItem As ToolStripMenuItem
    Friend WithEvents _renameTableMenuItem As ToolStripMenuItem
    Friend WithEvents _deleteTableMenuItem As ToolStripMenuItem
    Friend WithEvents _tableMenuSeparatorA As ToolStripSeparator
    Friend WithEvents _tableMenuSeparatorB As ToolStripSeparator
    Friend WithEvents _newTableLinkMenuItem As ToolStripMenuItem
    Friend WithEvents _deleteTableLinkMenuItem As ToolStripMenuItem
    Friend WithEvents _elementContextMenu As ContextMenuStrip
    Friend WithEvents _relatedContextMenu As ContextMenuStrip
    Friend WithEvents _newRecordMenuItem As ToolStripMenuItem
    Friend WithEvents _newElementLinkMenuItem As ToolStripMenuItem
    Friend WithEvents _deleteRecordMenuItem As ToolStripMenuItem
    Friend WithEvents _editRecordMenuItem As ToolStripMenuItem
    Friend WithEvents _deleteElementLinkMenuItem As ToolStripMenuItem
    Friend WithEvents _editElementRecordMenuItem As ToolStripMenuItem
    Friend WithEvents _elementMenuSeparator As ToolStripSeparator
    Friend WithEvents _newFieldAndLinkMenuItem As ToolStripMenuItem
    Friend WithEvents _openMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' There are three language menu items, declared WithEvents so that click handlers can bind to
    ''' each one.
    ''' </summary>
    Friend WithEvents _englishMenuItem As ToolStripMenuItem
    Friend WithEvents _spanishMenuItem As ToolStripMenuItem
    Friend WithEvents _italianMenuItem As ToolStripMenuItem
    Friend WithEvents _relatedSelectLabel As Label
    Friend WithEvents _mainSelectLabel As Label

    ''' <summary>
    ''' Every index field for table, row, element and relation starts at 0 before the user makes any
    ''' selection.
    ''' </summary>
    Private _currentTableIndex As Integer = 0
    ''' <summary>
    ''' The string state fields are set through the same StringLookup.aat call rather than a
    ''' literal, and _currentElementName, _currentRelationName and _filterText use it as well.
    ''' </summary>
    Private _currentCode As String = StringLookup.aat("")
    Private _currentRowIndex As Integer = 0
    Private _currentElementIndex As Integer = 0
    Private _currentElementName As String = StringLookup.aat("")
    Private _currentRelationName As String = StringLookup.aat("")
    Private _currentRelationIndex As Integer = 0
    ''' <summary>
    ''' These column headers are plain Private fields without WithEvents, so no Handles clause can
    ''' bind to their events.
    ''' </summary>
    Private _primaryColumnHeader As ColumnHeader
    Private _elementsColumnHeader As ColumnHeader
    ''' <summary>
    ''' The primary and secondary sort column indexes both start at column 0.
    ''' </summary>
    Private _primarySortColumn As Integer = 0
    Private _secondarySortColumn As Integer = 0
    Private _filterText As String = StringLookup.aat("")

    ''' <summary>
    ''' These layout fields are instance fields, not locals, so their values stay on the form
    ''' between separate method calls until something resets them.
    ''' </summary>
    Private _firstPageY As Single
    Private _scaleFactorY As Single
    Private _firstRowIndex As Integer
    Private _layoutTop As Integer
    Private _firstPageNumber As Integer
    Private _layoutHeight As Integer
    Private _firstPageCount As Integer
    Private _layoutBottom As Integer
    Private _firstContinuedCount As Integer
    Private _layoutSpacingB As Integer
    Private _firstLastRow As Integer
    Private _layoutSpacingD As Integer
    Private _firstSubItemStart As Integer
    Private _layoutSpacingF As Integer
    Private _firstOverflowCount As Integer
    Private _layoutSpacingH As Integer

    ''' <summary>
    ''' The designer code must build the controls before the language is applied, so that
    ''' ApplyLanguage works on objects that already exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ApplyLanguage()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from finalization, so managed components are
            ' left alone. _components stays Nothing when the designer registered no components.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The base class call releases the form's window handle and its child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
