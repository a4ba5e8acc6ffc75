' Defines the fields and lifetime code of a Windows Forms window that shows two tree grids side by
' side, one for taxonomy elements and one for tally ledgers. It also holds the buttons, combo
' boxes, context menus, background workers and timer around those grids. Form-wide state sits in
' class fields: data tables, hashtables of node paths, lists of expanded nodes, OleDb access
' objects and Boolean flags. Every method of the form shares these fields, so they outlive any
' single event. The constructor must finish before any control field is used.
Imports System.Data.OleDb

Imports Microsoft.VisualBasic

Imports WebControl.WebControl
Imports AdvancedDataGridView.TreeGridView


Imports WebControlCS.RegionControl
Imports VB = Microsoft.VisualBasic
Imports System.Diagnostics
Imports System.Data

Imports System.Threading
Imports RemoteClass
Imports unvell.ReoGrid
Imports System.Runtime.CompilerServices

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

#Region "Inits"
    ''' <summary>
    ''' Calls InitializeComponent first because every WithEvents control field is Nothing until
    ''' something assigns it. Field initializers such as the New ArrayList and New RemoteServer
    ''' fields run when the instance is built, before this body continues, so each form gets its own
    ''' instances.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub

    ''' <summary>
    ''' Container for non-visual components. It may stay Nothing, which is why Dispose checks it
    ''' before use.
    ''' </summary>
    Dim _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing = True), not during
        ' finalization, when other managed objects may already be gone.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' Runs on both the disposing and finalizing paths, after the components are released, so
        ' the base Form still frees its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' In each WithEvents field, assigning a new object detaches the Handles-clause event handlers
    ''' from the old object and attaches them to the new one. Replacing a control through any of
    ''' these fields therefore keeps its handlers wired.
    ''' </summary>
    Friend WithEvents _outerSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents _taxonomyTreeGrid As AdvancedDataGridView.TreeGridView
    Friend WithEvents _middleSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents _innerSplitContainer As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' DoWork for a BackgroundWorker runs on a thread-pool thread, so its handler must not touch
    ''' the grids or other controls directly. Results should reach the UI through ProgressChanged or
    ''' RunWorkerCompleted, which run on the UI thread.
    ''' </summary>
    Friend WithEvents _fillTreeWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _codeNameColumn As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents _tagWeightColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _contextMenuTwo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _addMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _replaceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _yearCombo As WebControl.WebCombo
    Friend WithEvents _autoTagButton As System.Windows.Forms.Button
    Friend WithEvents _secondButton As System.Windows.Forms.Button
    Friend WithEvents _refreshButton As System.Windows.Forms.Button
    Friend WithEvents _thirdButton As System.Windows.Forms.Button
    Friend WithEvents _contextMenuOne As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _firstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _syncButton As System.Windows.Forms.Button
    Friend WithEvents _defineCalculationMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _messageLabel As System.Windows.Forms.Label
    Friend WithEvents _contextMenuThree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _thirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _expandAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _viewDetailsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showUntaggedButton As System.Windows.Forms.Button
    Friend WithEvents _voucherButton As System.Windows.Forms.Button
    Friend WithEvents _gradientPanel As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents _printButton As System.Windows.Forms.Button
    Friend WithEvents _addFootNoteMenuItemOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _editFootNoteMenuItemOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _removeFootNoteMenuItemOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _addFootNoteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _editFootNoteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _removeFootNoteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _removeFootNoteMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _editFootNoteMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _addFootNoteMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _contextMenuFour As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _menuItemSix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deleteSplittedEntriesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _updateSplittedEntriesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _linkElementMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _removeLinkMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuItemEight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _secondaryCombo As WebControl.WebCombo
    Friend WithEvents _linkScheduleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _removeScheduleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _linkScheduleMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _removeScheduleMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tallyTreeGrid As AdvancedDataGridView.TreeGridView
    Friend WithEvents _closeButton As System.Windows.Forms.Button
    Friend WithEvents _roundingLevelCombo As WebControl.WebCombo
    Friend WithEvents _enterClosingStockMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _closingAmountButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may touch controls but
    ''' blocks the UI for as long as it runs.
    ''' </summary>
    Friend WithEvents _syncTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Same threading rule as the tree-filling worker: work in DoWork must stay off the controls.
    ''' </summary>
    Friend WithEvents _syncWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _refButton As System.Windows.Forms.Button
    Friend WithEvents _createGroupLedgerMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tallyNameColumn As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents _glCodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _balanceTypeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _amountColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _blOrPlColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _columnOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _columnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _columnThree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _columnFour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _addElementMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _afterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _beforeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _childMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuItemFour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuItemFive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuItemSeven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deleteElementMenuItemOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deleteElementMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _addNoteNoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _removeNoteNoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _importButton As System.Windows.Forms.Button
    Friend WithEvents _expandAllMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _searchInTaxonomyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _elementNameColumn As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents _notesColumn As DataGridViewTextBoxColumn
    Friend WithEvents _year1Column As DataGridViewTextBoxColumn
    Friend WithEvents _year2Column As DataGridViewTextBoxColumn
    Friend WithEvents _labelNameColumn As DataGridViewTextBoxColumn
    Friend WithEvents _dispNameColumn As DataGridViewTextBoxColumn
    Friend WithEvents _customButton As Button
    Friend WithEvents _menuItemNine As ToolStripMenuItem
    Friend WithEvents _menuItemTen As ToolStripMenuItem
#End Region
#Region "Properties"
    ''' <summary>
    ''' Public, so other forms can set or read it directly. It starts as Nothing until something
    ''' assigns it.
    ''' </summary>
    Public MainDataSet As DataSet
    Dim _tallyTable As DataTable
    Dim AuxTable As DataTable
    Dim _tallyTable2 As DataTable
    Dim _lastNodeCode As String = ""
    ''' <summary>
    ''' These are non-generic Hashtables, so keys and values are Object and readers must cast. Add
    ''' throws on a duplicate key, while indexer assignment overwrites. All three start as Nothing
    ''' and must be created before use.
    ''' </summary>
    Public ht_TallyNodePath As Hashtable
    Public ht_TallyNodePath_New As Hashtable
    Public ht_TaxonomyNodePath As Hashtable
    ''' <summary>
    ''' Both expansion lists are created with the form, so code can add to them without a Nothing
    ''' check.
    ''' </summary>
    Dim _expandedTaxonomyNodes As New ArrayList
    Dim _expandedTallyNodes As New ArrayList
    Dim ScheduleTable As DataTable

    ''' <summary>
    ''' Path and text fields start as an empty string rather than Nothing, so string comparisons and
    ''' concatenation work before the first assignment.
    ''' </summary>
    Dim _currentTaxonomyPath As String = ""
    Dim _currentTallyPath As String = ""
    Dim _currentCellText As String = ""
    Public mdl_Voucher As DataSet
    ''' <summary>
    ''' A Decimal field that defaults to 0 until a caller assigns it.
    ''' </summary>
    Public mdl_year As Decimal
    Dim _dataSourcePath As String = ""
    Dim _lastSearchText As String = ""
    ''' <summary>
    ''' Declared without New, so it is Nothing until assigned.
    ''' </summary>
    Dim _nodeIndexPaths As Hashtable

    ''' <summary>
    ''' The OleDb connection, command and adapter are declared but not created. Each is Nothing
    ''' until assigned, and the connection must be open before the command executes.
    ''' </summary>
    Dim _accessConnection As OleDbConnection
    Dim _accessCommand As OleDbCommand
    Dim _accessAdapter As OleDbDataAdapter
    Dim _currentNodeKey As String = ""
    Dim _lastErrorMessage As String = ""
    ''' <summary>
    ''' Starts at 0 for each new form instance.
    ''' </summary>
    Dim _nodeCounter As Integer = 0
    Public dt_taxonomy As DataTable
    ''' <summary>
    ''' Constructed as part of building the form, before the constructor body runs, so a failure in
    ''' the RemoteServer constructor stops the form from being created.
    ''' </summary>
    Dim _remoteServer As New RemoteServer()

    Dim _dataTableCache As DataTable
    ''' <summary>
    ''' The two cell styles are created up front so they can be assigned to cells without a Nothing
    ''' check. A style that several cells share is one object, so changing its properties affects
    ''' all of them.
    ''' </summary>
    Dim _normalCellStyle As New DataGridViewCellStyle
    Dim _highlightCellStyle As New DataGridViewCellStyle
    Public dt_AutTagFromBranch As DataTable


    ''' <summary>
    ''' All Boolean flags default to False, so every guarded operation starts out allowed.
    ''' </summary>
    Dim _isLoading As Boolean = False
    Dim _isLeafPending As Boolean = False
    Dim _logBuilder As System.Text.StringBuilder
    Dim _hasMismatch As Boolean = False

    ''' <summary>
    ''' The StringBuilder and the child-key list are not created here and stay Nothing until
    ''' assigned.
    ''' </summary>
    Dim _keyBuilder As System.Text.StringBuilder
    Dim _childKeys As ArrayList
    Dim _isExpanding As Boolean = False
    Dim _currentDepth As Integer = 0

    Dim _lastTaxonomyPath As String = ""
    ''' <summary>
    ''' Remains Nothing until a node is stored, so readers must check it before use.
    ''' </summary>
    Dim _lastNode As AdvancedDataGridView.TreeGridNode
    Dim IsCredit As Boolean = False
    Dim _lastMouseX As Integer = 0
    Dim _lastMouseY As Integer = 0

    Dim _isDirty As Boolean = False

    Dim _isRefreshing As Boolean = False
    ''' <summary>
    ''' Unlike the expansion lists, this list is not created here and must be created before items
    ''' are added.
    ''' </summary>
    Dim _pendingNodes As ArrayList
    Dim _isLinking As Boolean = False
    Public FootNoteRequired As Boolean = False
    Dim _isDragging As Boolean = False

    ''' <summary>
    ''' Starts at the origin (0, 0) until a mouse event records a real start point.
    ''' </summary>
    Dim _dragStartPoint As Point = New Point(0, 0)
    ''' <summary>
    ''' Both schedule-link node fields are public and start as Nothing, so code that reads them must
    ''' test for Nothing.
    ''' </summary>
    Public LinkScheduleNode As AdvancedDataGridView.TreeGridNode = Nothing
    Public LinkScheduleNodeWith As AdvancedDataGridView.TreeGridNode = Nothing
    Dim _isScheduleLinked As Boolean = False
    ''' <summary>
    ''' A ToolTip is created for each form instance when the form is built.
    ''' </summary>
    Private _helpToolTip As New ToolTip

    ''' <summary>
    ''' Also Nothing until assigned, like the first pending-node list.
    ''' </summary>
    Dim _pendingNodes2 As ArrayList


#End Region

#Region "Functions"
#End Region

#Region "Events"
#End Region
End Class
