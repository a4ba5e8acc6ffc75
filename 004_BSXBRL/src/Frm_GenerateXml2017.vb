' Holds the form's declared controls, its tree-grid columns, its constructor and the working state
' of the form, such as save flags, year labels, footnote text, lookup tables and OLE DB objects.
' Most scalar fields get their starting values from AppHelpers lookups: integers come from
' EnumLookup.GetInt, strings from ManifestDataHolder.GetString2, and booleans from comparing a
' looked-up integer with zero. Dispose releases the component container before the base form
' disposes itself. The constructor builds the designer controls first and then adds the taxonomy
' columns.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.ControlChars
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            If disposing Then
                ' Managed components are released only on explicit disposal (disposing True) and
                ' only if the container was created, so a finalizer call skips this step.
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents btn_Switch As System.Windows.Forms.Button
    Friend WithEvents txt_Py As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents bkw_load As System.ComponentModel.BackgroundWorker
    Friend WithEvents Clm_name As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_Notes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clm_CurrentYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_PrevYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clm_LabelName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_DisplayName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_PPrvYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label16 As Label
    Friend WithEvents lbl_Monetory As Label

    ''' <summary>
    ''' A new RemoteServer is created for each form instance as a field initializer, so it exists
    ''' before the constructor body runs.
    ''' </summary>
    Dim _remoteServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    Public dt_SaveData As DataTable
    Dim SecondSaveData As DataTable
    ''' <summary>
    ''' Boolean fields set up this way are True exactly when the looked-up integer is nonzero.
    ''' AutoFill, Save_Flag, SaveWidFootNote_Flag and _isSaving follow the same pattern.
    ''' </summary>
    Dim IsLoadingTree As Boolean = AppHelpers.EnumLookup.GetInt(555716) <> 0
    Dim _currentKey As String = ""
    Dim CodeIndexPaths As Hashtable
    Dim _nodeList As ArrayList = New ArrayList
    Public mdl_Voucher As DataSet
    Public mdl_year As Decimal
    Dim _currentYearText As String = ""
    Dim _previousYearText As String = ""
    Dim NodeIndexPaths As Hashtable
    ''' <summary>
    ''' The connection, command and adapter have no initializers, so they are Nothing until
    ''' assigned.
    ''' </summary>
    Dim _oleConnection As OleDbConnection
    Dim _oleCommand As OleDbCommand
    Dim _oleAdapter As OleDbDataAdapter
    Dim _queryText As String = ""
    Dim _commandText As String = ""
    Dim _rowCounter As Integer = AppHelpers.EnumLookup.GetInt(555720)
    Public dt_taxonomy As DataTable
    Dim _lastRow As Integer = AppHelpers.EnumLookup.GetInt(555724)
    Dim _lastColumn As Integer = AppHelpers.EnumLookup.GetInt(555728)
    Dim _labelRow As Integer = AppHelpers.EnumLookup.GetInt(555732)
    Dim _sheetName As String = ""

    ''' <summary>
    ''' Both link nodes start as Nothing, so any read of them before assignment must allow for
    ''' Nothing.
    ''' </summary>
    Public LinkScheduleNode As AdvancedDataGridView.TreeGridNode = Nothing
    Public LinkScheduleNodeWith As AdvancedDataGridView.TreeGridNode = Nothing
    Public AfRw As Integer = AppHelpers.EnumLookup.GetInt(555736)
    Public AfCl As Integer = AppHelpers.EnumLookup.GetInt(555740)
    Public LabelCol As Integer = AppHelpers.EnumLookup.GetInt(555744)
    Public LvlOfRounding As Integer = AppHelpers.EnumLookup.GetInt(555748)
    Public AutoFill As Boolean = AppHelpers.EnumLookup.GetInt(555752) <> 0

    Dim _pendingNodes As ArrayList
    Dim _selectedNodes As ArrayList
    Dim _filePath As String = ""
    Dim _outputPath As String = ""
    Dim _companyName As String = ""
    Dim _reportTitle As String = ""
    Dim _currencyCode As String = ""
    Dim _periodLabel As String = ""

    Public Save_Flag As Boolean = AppHelpers.EnumLookup.GetInt(555756) <> 0
    Public SaveWidFootNote_Flag As Boolean = AppHelpers.EnumLookup.GetInt(555760) <> 0

    Public CurrYrFootNote As String = ""
    Public PrvYrFootNote As String = ""

    Dim GroupRows As ArrayList
    Dim CurrentRow As ArrayList

    Dim _entityName As String = ""
    Dim ReportName As String = ""
    Dim ReportVersion As String = ""
    Dim _xmlPath As String = AppHelpers.ManifestDataHolder.GetString2(581715)
    Public typofcashflow As String = ""
    Public NatureOfReport As String = ""

    Dim PeriodCode As String = ""
    Dim ExtraCode As String = ""
    Dim _contextId As String = AppHelpers.ManifestDataHolder.GetString2(621593)
    Dim EntityName As String = AppHelpers.ManifestDataHolder.GetString2(621971)
    ''' <summary>
    ''' ReportDate is declared As Object but is initialized from GetString2, so it holds a String
    ''' until it is reassigned.
    ''' </summary>
    Dim ReportDate As Object = AppHelpers.ManifestDataHolder.GetString2(622347)
    Dim OwnerName As String = AppHelpers.ManifestDataHolder.GetString2(622771)
    Dim TaxId As String = AppHelpers.ManifestDataHolder.GetString2(623167)
    Dim FilerNumber As String = AppHelpers.ManifestDataHolder.GetString2(623569)
    Dim PeriodLabel As String = AppHelpers.ManifestDataHolder.GetString2(623997)
    Dim SubmissionKind As String = AppHelpers.ManifestDataHolder.GetString2(624379)
    Dim ContactName As String = AppHelpers.ManifestDataHolder.GetString2(624799)
    Dim AuthorityCode As String = AppHelpers.ManifestDataHolder.GetString2(625239)
    Dim _searchText As String = AppHelpers.ManifestDataHolder.GetString2(107292)
    Dim _itemCount As Integer = AppHelpers.EnumLookup.GetInt(555764)
    ''' <summary>
    ''' Like the Hashtables and most ArrayLists here, this array starts as Nothing. Of the
    ''' collections, only _nodeList is created up front.
    ''' </summary>
    Dim _matchedRows As DataRow()
    Dim ColumnIndexList As ArrayList

    Dim OutputBuilder As Text.StringBuilder
    Dim _errorList As ArrayList
    Dim _isSaving As Boolean = AppHelpers.EnumLookup.GetInt(555768) <> 0
    Dim _progressCount As Integer = AppHelpers.EnumLookup.GetInt(555772)
    Dim LookupKey As String = ""
    Dim _selectedLabel As String = ""

    Public Sub New()
        InitializeComponent()
        ' AddTaxonomyColumns is called after InitializeComponent, so the designer-created controls
        ' already exist when it runs.
        AddTaxonomyColumns()
    End Sub

End Class
