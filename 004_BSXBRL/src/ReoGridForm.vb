' Holds the shared state of a dockable form built on DockContent that works with ReoGrid worksheet
' cells, and handles its construction and disposal. Because the class is partial, the fields
' declared here act as state shared by every method in the other parts of the class. Many integer
' and Boolean starting values are not literals: they are read from AppHelpers.EnumLookup.GetInt
' when an instance is created. The constructor only builds the designer controls. Dispose releases
' the _components container before handing off to the base docking content.
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.Entity
Imports System.Net
Imports unvell.ReoGrid.DataFormat
Imports WebDock.Dock
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Formula
Imports unvell.ReoGrid.Views
Imports DevExpress.Spreadsheet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent
#Region "Global Variables "
    Dim _itemList As ArrayList
    ''' <summary>
    ''' Fields declared with New, such as _remoteServer and the ArrayList and DataSet fields, start
    ''' with a fresh object for each form instance. Fields without New, such as _itemList,
    ''' _highlightedCells or _formulaItems, start as Nothing and must be assigned before use.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer()
    Dim _reportCode As String
    Dim _parentKey As String
    Dim OperatorId As String
    Dim _filterText As String
    Dim _resultDataSet As DataSet
    Dim _currentKey As String
    Public EntityId As Integer
    Dim _currentRow As Integer
    Dim _rootElementName As String = ""
    Dim _cachedItems As New ArrayList
    Dim _collectedItems As New ArrayList
    Dim _cellList As New ArrayList
    Dim _highlightedCells As List(Of unvell.ReoGrid.Cell)
    Dim _editedCells As List(Of unvell.ReoGrid.Cell)
    Dim SelectedKeys As New ArrayList
    Dim _tempItems As New ArrayList
    Dim _horizontalCellRefs As New ArrayList
    Dim _exportPath As String = ""
    Dim _detailDataSet As New DataSet
    Dim _detailCount As Integer
    Dim _detailTable As New DataTable
    ''' <summary>
    ''' Integer starting values come from EnumLookup.GetInt at construction. To change a default,
    ''' change the lookup argument or what the lookup returns; editing the surrounding code will not
    ''' change it.
    ''' </summary>
    Dim _viewMode As Integer = AppHelpers.EnumLookup.GetInt(421864)
    Dim _elementNodes As List(Of ElementNode)
    Dim _allNodes As List(Of ElementNode)
    Dim _allNodes2 As List(Of ElementNode)
    Dim _formulaItems As ArrayList
    Dim _anchorCell As unvell.ReoGrid.Cell
    Dim _activeCell As unvell.ReoGrid.Cell
    Dim ResultTable As DataTable
    Dim _cellMap As Hashtable
    Dim _selectedRange As unvell.ReoGrid.ReferenceRange
    Dim SelectionRange As unvell.ReoGrid.ReferenceRange
    Dim ReferenceCells As List(Of unvell.ReoGrid.Cell)
    Dim CurrentRound As Integer = AppHelpers.EnumLookup.GetInt(421868)
    Dim AmountText As String = ""
    Dim CurrentRemark As String = ""
    Dim _fieldIndex As Integer = AppHelpers.EnumLookup.GetInt(421872)
    ''' <summary>
    ''' Boolean flags are derived by comparing the looked-up integer with zero. Any nonzero result
    ''' gives True and zero gives False, so a lookup that returns 1 or -1 starts _isLoaded as True.
    ''' </summary>
    Dim _isLoaded As Boolean = AppHelpers.EnumLookup.GetInt(421876) <> 0
    Dim _currentRow2 As Integer = AppHelpers.EnumLookup.GetInt(421880)
    Dim _currentColumn As Integer = AppHelpers.EnumLookup.GetInt(421884)
    Dim _isDirty As Boolean = AppHelpers.EnumLookup.GetInt(421888) <> 0
    Dim _lastCellKey As String
    Dim SourceTable As DataTable
    Dim _dataSet As New DataSet
    Dim _autoHighlight As Boolean = AppHelpers.EnumLookup.GetInt(421892) <> 0
    Dim _validationDataSet As New DataSet
    ''' <summary>
    ''' These colour fields have no initializer. Until other code assigns them, they hold the type's
    ''' default value.
    ''' </summary>
    Private _defaultTextColour As unvell.ReoGrid.Graphics.SolidColor
    Private _borderColor As unvell.ReoGrid.Graphics.SolidColor
    Private _highlightColor As unvell.ReoGrid.Graphics.SolidColor
    Private _autoColour As unvell.ReoGrid.Graphics.SolidColor
    Private _borderColor2 As unvell.ReoGrid.Graphics.SolidColor
    Private _selectionColor As unvell.ReoGrid.Graphics.SolidColor
    Private _baseColor As unvell.ReoGrid.Graphics.SolidColor
    Private _borderColour As unvell.ReoGrid.Graphics.SolidColor
    Private _highlightColor2 As unvell.ReoGrid.Graphics.SolidColor
    Dim IsAutoFill As Boolean = AppHelpers.EnumLookup.GetInt(421896) <> 0
    Dim _modeFlag As Integer = AppHelpers.EnumLookup.GetInt(421900)
    Dim _rowHeight As Integer = AppHelpers.EnumLookup.GetInt(421904)
    Dim PendingItems As ArrayList
    Dim _isBusy As Boolean = AppHelpers.EnumLookup.GetInt(421908) <> 0
    Dim HasChanges As Boolean = AppHelpers.EnumLookup.GetInt(421912) <> 0
    Dim SuppressPrompt As Boolean = AppHelpers.EnumLookup.GetInt(421916) <> 0
    Dim _loginToken As String = ""
    Dim _columnCount As Integer = AppHelpers.EnumLookup.GetInt(421920)
    Dim DisplayMode As Integer = AppHelpers.EnumLookup.GetInt(421924)
    Dim _suppressAutoFill As Boolean = AppHelpers.EnumLookup.GetInt(421928) <> 0
    Dim _monthIndex As Integer = AppHelpers.EnumLookup.GetInt(421932)
    Dim _changeStage As Integer = AppHelpers.EnumLookup.GetInt(421936)
    Dim DetailTable As DataTable
    Dim _hasData As Boolean = AppHelpers.EnumLookup.GetInt(421940) <> 0
    Dim _cookies As CookieContainer
    Dim _pendingText As String = ""
    Dim _serverPort As Integer = AppHelpers.EnumLookup.GetInt(421944)
    Dim ReferenceCode As String = ""
    Dim _decimalPlaces As Integer = AppHelpers.EnumLookup.GetInt(421948)
    Dim _roundValue As String = ""
    Dim _isDirty2 As Boolean = AppHelpers.EnumLookup.GetInt(421952) <> 0
    Dim _allowEdit As Boolean = AppHelpers.EnumLookup.GetInt(421956) <> 0
    Dim ComboValue As Integer = AppHelpers.EnumLookup.GetInt(421960)
    Dim _isLoadingCombo As Boolean = AppHelpers.EnumLookup.GetInt(421964) <> 0
    Dim _currentNodes As New List(Of ElementNode)
    Dim _anchorRow As Integer
    Dim _anchorColumn As Integer
    Dim _toolTip As New ToolTip()
    Dim _isHidden As Boolean = AppHelpers.EnumLookup.GetInt(421968) <> 0
    Dim _detailTable2 As DataTable
    Dim _dataTable As DataTable
    Dim _isFiltered As Boolean = AppHelpers.EnumLookup.GetInt(421972) <> 0
    Dim _filterItems As ArrayList
    Dim _isDesignMode As Boolean = AppHelpers.EnumLookup.GetInt(421976) <> 0
    Dim IsInitialised As Boolean = AppHelpers.EnumLookup.GetInt(421980) <> 0
    ''' <summary>
    ''' None of these Hashtable and List(Of String) fields has an initializer. Each starts as
    ''' Nothing and has to be created before anything is added to it.
    ''' </summary>
    Private CompanyColumns As Hashtable
    Private _nameList As List(Of String)
    Private SignatoryColumns As Hashtable
    Private _balanceItems As List(Of String)
    Private ValidationColumns As Hashtable
    Private _validationItems As List(Of String)
    Private _cashFlowTable As Hashtable
    Private _cashFlowItems As List(Of String)
    Private _ratioTable As Hashtable
    Private _ratioItems As List(Of String)
    Private _cellMap2 As Hashtable
    Private _detailTable3 As Hashtable
    Private _detailItems As List(Of String)
    Dim _cellData As String = ""
    Dim _cellRef As String = ""
    Dim _accountName As String = ""
    Dim _activeCell2 As unvell.ReoGrid.Cell
    Dim _htmlElements As HtmlElementCollection
    Dim _htmlElement As HtmlElement
    ''' <summary>
    ''' Value_frmReo is Shared, so a single string is common to every instance of the form. Other
    ''' code can read or set it without a form reference, and it starts as empty text.
    ''' </summary>
    Public Shared Value_frmReo As String = ""
#End Region

    ''' <summary>
    ''' The field initializers above, including every EnumLookup call, run before
    ''' InitializeComponent. They therefore cannot rely on any control that the designer creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base DockContent cleanup run even if disposing the component
        ' container throws.
        Try
            ' _components is released only on an explicit Dispose, when disposing is True. On the
            ' finalizer path only the base call runs, because other managed objects may already
            ' have been collected.
            If disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
