' Holds the Windows Forms designer half of the form: a constructor that runs InitializeComponent,
' a Dispose override, the control declarations and a large set of form-level fields. Every field
' initializer runs when the form is constructed, before the constructor body, so all flags,
' counters and tag strings already hold their lookup-derived values when InitializeComponent is
' called. Tables, hashtables, lists and OleDb objects without New stay Nothing until assigned, and
' only _remoteServer and _rowList are created here.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports AxMicrosoft.Office.Interop.OWC11
Imports WebControl
Imports System.Text
Imports OleDbConnection
Imports System.Runtime.InteropServices.Marshal

Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.Threading
Imports System.Xml.XPath
Imports System.Xml.Schema

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_GenerateXmlNewCi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers, including the creation of _remoteServer, have already run by the time
    ''' InitializeComponent is called here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit Dispose call, where disposing is
            ' True, and never on a finalizer pass.
            If disposing Then
                ' The container may be Nothing if it was never assigned, so it is checked before
                ' being disposed.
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

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls' events. Reassigning a
    ''' field moves those bindings to the new instance.
    ''' </summary>
    Friend WithEvents btn_Switch As System.Windows.Forms.Button
    Friend WithEvents txt_Py As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' A BackgroundWorker runs its DoWork handler on a pool thread, so grid or label updates belong
    ''' in the ProgressChanged or RunWorkerCompleted handlers.
    ''' </summary>
    Friend WithEvents bkw_load As System.ComponentModel.BackgroundWorker
    Friend WithEvents Clm_name As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_Notes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clm_CurrentYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_PrevYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clm_LabelName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_DisplayName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_PPrvYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lbl_Monetory As System.Windows.Forms.Label

    ''' <summary>
    ''' The remote server object is created once per form instance, when the field initializers run.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer

    Public dt_SaveData As System.Data.DataTable 'Table for Maintaining data
    Dim _cachedTable As System.Data.DataTable
    ''' <summary>
    ''' The lookup returns an Integer that is turned into a Boolean by comparing it with zero, so
    ''' any nonzero value gives True. The other flags below follow the same rule.
    ''' </summary>
    Dim _isBuilding As Boolean = AppHelpers.EnumLookup.GetInt(569960) <> 0
    Dim _sourcePath As String = ""
    ''' <summary>
    ''' No instance is created here, so indexing this table or PathByParentKey before assignment
    ''' throws a NullReferenceException.
    ''' </summary>
    Dim PathByCode As Hashtable
    Dim _rowList As New ArrayList

    Public mdl_Voucher As DataSet
    Public mdl_year As Decimal

    Dim _workText As String = ""
    Dim _fileName As String = ""

    Private PathByParentKey As Hashtable
    ''' <summary>
    ''' The connection, command and adapter start as Nothing and are separate from _connectionText
    ''' and _selectQuery, which hold only their text.
    ''' </summary>
    Dim _oleConnection As OleDbConnection
    Dim _oleCommand As OleDbCommand
    Dim _oleAdapter As OleDbDataAdapter
    Dim _connectionText As String = ""
    Dim _selectQuery As String = ""
    Dim _rowSequence As Integer = AppHelpers.EnumLookup.GetInt(569964)
    Public dt_taxonomy As System.Data.DataTable     '' for filling the Taxonomy DataTable

    ''' <summary>
    ''' The row bounds, level count and row sequence start from integer lookups rather than
    ''' literals.
    ''' </summary>
    Dim _fromRow As Integer = AppHelpers.EnumLookup.GetInt(569968)
    Dim _toRow As Integer = AppHelpers.EnumLookup.GetInt(569972)
    Dim _levelCount As Integer = AppHelpers.EnumLookup.GetInt(569976)
    Dim _reportTitle As String = ""

    Public LinkScheduleNode As AdvancedDataGridView.TreeGridNode = Nothing     'Declaration for treenode for Linking schedule
    Public LinkScheduleNodeWith As AdvancedDataGridView.TreeGridNode = Nothing     'Declaration for treenode for Linking schedule
    Public RowCount As Integer = AppHelpers.EnumLookup.GetInt(569980)
    Public ColumnCount As Integer = AppHelpers.EnumLookup.GetInt(569984)
    Public LabelCol As Integer = AppHelpers.EnumLookup.GetInt(569988)
    Public LvlOfRounding As Integer = AppHelpers.EnumLookup.GetInt(569992)
    Public AutoFill As Boolean = AppHelpers.EnumLookup.GetInt(569996) <> 0


    Dim _scheduleList As ArrayList
    Dim _noteList As ArrayList

    Dim _companyName As String = ""
    Dim _periodEndText As String = ""
    Dim _periodStartText As String = ""
    Dim _closureText As String = ""
    Dim _meetingText As String = ""
    Dim _taxonomyText As String = ""

    Public Save_Flag As Boolean = AppHelpers.EnumLookup.GetInt(570000) <> 0
    Public SaveWidFootNote_Flag As Boolean = AppHelpers.EnumLookup.GetInt(570004) <> 0
    Dim SectionList As ArrayList
    Dim CurrentSection As ArrayList
    Public CurrYrFootNote As String = ""
    Public PrvYrFootNote As String = ""
    Dim EntityName As String = ""
    Dim EntityScheme As String = ""
    Dim ReportDateTag As String = ""

    ''' <summary>
    ''' The string fields from here to _sortText are fetched by numeric key when the form is
    ''' constructed.
    ''' </summary>
    Dim _linkedCellText As String = AppHelpers.ManifestDataHolder.GetString2(581715)

    Public typofcashflow As String = ""
    Public NatureOfReport As String = ""
    Dim PeriodValue As String = ""
    Dim MeetingDateValue As String = ""
    Dim _tagText As String = AppHelpers.ManifestDataHolder.GetString2(628506)
    Dim EntityNameTag As String = AppHelpers.ManifestDataHolder.GetString2(628866)
    ''' <summary>
    ''' The value is declared As Object even though its initializer is a String.
    ''' </summary>
    Dim ReportDateValue As Object = AppHelpers.ManifestDataHolder.GetString2(629224)
    Dim EntitySchemeTag As String = AppHelpers.ManifestDataHolder.GetString2(629630)
    Dim TypeTag As String = AppHelpers.ManifestDataHolder.GetString2(630008)
    Dim NatureTag As String = AppHelpers.ManifestDataHolder.GetString2(630392)
    Dim PeriodTag As String = AppHelpers.ManifestDataHolder.GetString2(630802)
    Dim CashFlowTypeTag As String = AppHelpers.ManifestDataHolder.GetString2(631166)
    Dim RecordIdTag As String = AppHelpers.ManifestDataHolder.GetString2(631568)
    Dim MeetingDateTag As String = AppHelpers.ManifestDataHolder.GetString2(631990)
    Dim _sortText As String = AppHelpers.ManifestDataHolder.GetString2(107292)

    Dim _columnIndex As Integer = AppHelpers.EnumLookup.GetInt(570008)
    ''' <summary>
    ''' The array stays Nothing until a row selection assigns it, so code should check it before
    ''' reading Length.
    ''' </summary>
    Dim _selectedRows As DataRow()
    Dim _columnList As ArrayList
    Dim PathBuilder As StringBuilder
    Dim _changedList As ArrayList
    Dim _isDirty As Boolean = AppHelpers.EnumLookup.GetInt(570012) <> 0
    Dim _depthCount As Integer = AppHelpers.EnumLookup.GetInt(570016)
    Dim _keyPrefix As String = ""
    Dim _errorText As String = ""

End Class
