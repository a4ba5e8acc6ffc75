' Declares the controls and working state of a Windows Forms window that pairs a tree grid with a
' spreadsheet control, along with its construction and disposal. Field initializers run before the
' constructor body, so every field below already has its starting value when the designer's
' InitializeComponent builds the controls. Many starting values come from AppHelpers lookups
' rather than literals. Dispose frees the component container before handing off to the base form.
Imports System.Data.OleDb
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach to these controls' events, and
    ''' reassigning a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Button1 As Button
    Friend WithEvents SecondaryTree As AdvancedDataGridView.TreeGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txt_MemberSearch As TextBox
    Friend WithEvents lbl_LineItm As Label
    Friend WithEvents Clm_name As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_Notes As DataGridViewTextBoxColumn
    Friend WithEvents Clm_CurrentYear As DataGridViewTextBoxColumn
    Friend WithEvents clm_PrevYear As DataGridViewTextBoxColumn
    Friend WithEvents Clm_LabelName As DataGridViewTextBoxColumn
    Friend WithEvents clm_DisplayName As DataGridViewTextBoxColumn
    Friend WithEvents clm_PPrvYear As DataGridViewTextBoxColumn
    Friend WithEvents clm_eName As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_CY As DataGridViewTextBoxColumn
    Friend WithEvents clm_PY As DataGridViewTextBoxColumn
    Friend WithEvents clm_pprvYear1 As DataGridViewTextBoxColumn
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents GoToTableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GoToNotesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PriorPreviousYearToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Spreadsheet As DevExpress.XtraSpreadsheet.SpreadsheetControl
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents RefreshTimer As Timer
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents Label6 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label5 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Btn_listsofdoc As Button
    Friend WithEvents Btn_LoadprevData As Button
    Friend WithEvents lbl_Monetory As Label

#Region "Variable Creation"
    ''' <summary>
    ''' A new RemoteServer is created for every form instance as part of field initialization.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer
    Public dt_SaveData As DataTable
    Dim _sourceTable As DataTable
    ''' <summary>
    ''' Boolean fields like this one compare a looked-up integer with zero, so any nonzero value
    ''' yields True.
    ''' </summary>
    Dim _isInitialized As Boolean = AppHelpers.EnumLookup.GetInt(232720) <> 0
    Dim _selectedPath As String = ""
    ''' <summary>
    ''' Only _pendingNodes, _indexList2, _sessionDataSet, _hintToolTip and _remoteServer are created
    ''' here; collections like this Hashtable stay Nothing until code assigns them, so they must be
    ''' assigned before use.
    ''' </summary>
    Dim _expandedNodes As Hashtable
    Dim _pendingNodes As New ArrayList
    Public mdl_Voucher As DataSet
    ''' <summary>
    ''' Decimal rather than Integer, so any code that compares or formats it must handle a Decimal
    ''' value.
    ''' </summary>
    Public mdl_year As Decimal 'Used to store the year which is reuired to generate the Formset
    Dim _currentYearText As String = ""
    Dim _previousYearText As String = ""
    Dim _fullPathTable As Hashtable
    ''' <summary>
    ''' The OleDb connection, command and adapter start as Nothing; the connection string and
    ''' command text start empty.
    ''' </summary>
    Dim _databaseConnection As OleDbConnection
    Dim _databaseCommand As OleDbCommand
    Dim _databaseAdapter As OleDbDataAdapter
    Dim _connectionString As String = ""
    Dim _commandText As String = ""
    Dim _rowCounter As Integer = AppHelpers.EnumLookup.GetInt(232724)
    Public dt_taxonomy As DataTable 'It stores the information about Elements
    Dim _contextMenuX As Integer = AppHelpers.EnumLookup.GetInt(232728)
    Dim _columnIndex As Integer = AppHelpers.EnumLookup.GetInt(232732)
    Dim _docId As Integer = AppHelpers.EnumLookup.GetInt(232736)
    Dim _roundingText As String = ""
    ''' <summary>
    ''' Both link-schedule node references start as Nothing and are public, so other code can set
    ''' them before a cell is linked.
    ''' </summary>
    Public LinkScheduleNode As AdvancedDataGridView.TreeGridNode = Nothing 'is declared when we choose link schedule and is used while linking the cell
    Public LinkScheduleNodeWith As AdvancedDataGridView.TreeGridNode = Nothing 'is declared when we choose link schedule and used while linking the cell
    Public AfterRowIndex As Integer = AppHelpers.EnumLookup.GetInt(232740)
    Public ColumnOffset1 As Integer = AppHelpers.EnumLookup.GetInt(232744)
    Public ColumnOffset2 As Integer = AppHelpers.EnumLookup.GetInt(232748)
    Public LabelCol As Integer = AppHelpers.EnumLookup.GetInt(232752)
    Public LvlOfRounding As Integer = AppHelpers.EnumLookup.GetInt(232756)
    Public AutoFill As Boolean = AppHelpers.EnumLookup.GetInt(232760) <> 0
    Dim _pendingItems As ArrayList
    Dim _selectedNodes As ArrayList
    Dim _selectedCode As String = ""
    Dim _linkedCellReference As String = ""
    Dim _pendingDescription As String = ""
    Dim _currentNodeName As String = ""
    Dim _currentNodeCode As String = ""
    Dim _cellAddress As String = ""
    Dim _currentNodeKey As String = ""
    Public Save_Flag As Boolean = AppHelpers.EnumLookup.GetInt(232764) <> 0
    Public SaveWidFootNote_Flag As Boolean = AppHelpers.EnumLookup.GetInt(232768) <> 0
    Public CurrYrFootNote As String = "" 'Declare Foot Note Variable
    Public PrvYrFootNote As String = "" 'Declare Foot Note Variable
    Public PriorPrvYrFootNote As String = "" 'Declare Prior Previous Foot Note Variable
    Dim _loadThread As System.Threading.Thread
    ''' <summary>
    ''' Unlike the integer lookups, this default text comes from ManifestDataHolder.GetString2.
    ''' </summary>
    Dim _selectedOption As String = AppHelpers.ManifestDataHolder.GetString2(8202)
    Dim _elementNodes As System.Collections.Generic.List(Of ElementNode)
    Dim _indexList As ArrayList
    Dim _lastSearchText As String
    Dim _activeSheetName As String
    Dim _periodCode As String
    Dim _tagText As String = ""
    Dim _retryCount As Integer = AppHelpers.EnumLookup.GetInt(232772)
    Dim _hasChanges As Boolean = AppHelpers.EnumLookup.GetInt(232776) <> 0
    Dim _indexList2 As New ArrayList
    Dim _isSaving As Boolean = AppHelpers.EnumLookup.GetInt(232780) <> 0
    Dim _sessionDataSet As New DataSet
    Dim _isTagged As Boolean = AppHelpers.EnumLookup.GetInt(232784) <> 0
    Dim _isFilling As Boolean = AppHelpers.EnumLookup.GetInt(232788) <> 0
    ''' <summary>
    ''' A separate ToolTip is created for each form instance, not shared between forms.
    ''' </summary>
    Dim _hintToolTip As New ToolTip
    Dim _currentSheetLabel As String = ""
    Dim _reportTitle As String = ""
    Dim _logBuilder As StringBuilder
    Dim _changeHistory As ArrayList
    Dim _isDirty As Boolean = AppHelpers.EnumLookup.GetInt(232792) <> 0
    Dim _sheetIndex As Integer = AppHelpers.EnumLookup.GetInt(232796)
    Dim _keyPrefix As String = ""
    Dim _columnHeaders As ArrayList
    Public FootNoteChanged As Boolean = AppHelpers.EnumLookup.GetInt(232800) <> 0
    Dim _linkedItems As ArrayList
    Dim _isExpanding As Boolean = AppHelpers.EnumLookup.GetInt(232804) <> 0
    Dim _lastMouseLocation As Point
    Dim _maxLevel As Integer = AppHelpers.EnumLookup.GetInt(232808)
#End Region

    Public Sub New()
        Try
            InitializeComponent()
        Catch ex As Exception
            ' CType turns the looked-up integer into a MsgBoxStyle. After the message the
            ' constructor returns normally, so the form may exist with only some of its controls
            ' built.
            MsgBox(ex.Message, CType(AppHelpers.EnumLookup.GetInt(232812), MsgBoxStyle))
        End Try
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not from the finalizer, so managed
        ' components are released only then.
        If disposing Then
            ' The designer leaves _components as Nothing when no component needed a container, so
            ' this check avoids a null reference.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub
End Class
