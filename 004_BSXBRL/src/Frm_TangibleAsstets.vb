' Declares the controls of a Windows Forms form built around three Office spreadsheet controls,
' with buttons, labels, check boxes, web combo boxes, a background worker and a timer. It also
' declares the private state the form's logic works on: counters, row and column positions,
' accumulated amounts, several data sets, an OLE DB command and four remote server clients.
' Numeric and flag fields get their starting values from AppHelpers lookups during construction,
' before the constructor calls InitializeComponent. Dispose releases the component container and
' then the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive this control's events once
    ''' InitializeComponent assigns it. The same holds for every control field below, so reassigning
    ''' a field moves its handlers to the new instance.
    ''' </summary>
    Friend WithEvents ExcelObj As AxOWC11.AxSpreadsheet
    Friend WithEvents Label27 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents Label28 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Excel_AI As AxOWC11.AxSpreadsheet
    Friend WithEvents Label14 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents AxSpreadsheet1 As AxOWC11.AxSpreadsheet
    Friend WithEvents Label29 As Label
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents AiCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents AiGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents btn_HideGrp As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btn_Reset As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_Export As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_LoadData As System.Windows.Forms.Button
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents lbl_Acquisitions As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents cmb_type As WebControl.WebCombo
    Friend WithEvents Label1 As Label
    ''' <summary>
    ''' Declared WithEvents so handlers can respond to its DoWork and completion events. DoWork runs
    ''' off the UI thread, so code there must not touch controls directly.
    ''' </summary>
    Friend WithEvents bkw_FillData As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBox1 As Windows.Forms.CheckBox

    ''' <summary>
    ''' These initializers run during construction, after the base Form constructor and before the
    ''' constructor body, so each lookup call runs once per form instance.
    ''' </summary>
    Private _totalValue As Double = AppHelpers.EnumLookup.GetConstant(47192)
    Private _pageIndex As Integer = AppHelpers.EnumLookup.GetInt(47200)
    Private _resultRow As Integer = AppHelpers.EnumLookup.GetInt(47204)
    Private RowIndexes As ArrayList
    Private AssetData As DataSet
    Private _recordCount As Integer = AppHelpers.EnumLookup.GetInt(47208)
    Private _acquisitionData As DataSet
    Private _assetDataSet As DataSet
    Private _assetData As DataSet
    Private _currentData As DataSet
    Private _summaryDataSet As DataSet
    Private _currentYear As Integer = AppHelpers.EnumLookup.GetInt(47212)
    Private _assetDataSet2 As DataSet
    Private _command As OleDbCommand
    Private _codeColumn As Integer = AppHelpers.EnumLookup.GetInt(47216)
    Private _endRow As Integer = AppHelpers.EnumLookup.GetInt(47220)
    Private _altCodeColumn As Integer = AppHelpers.EnumLookup.GetInt(47224)
    Private _altValueColumn As Integer = AppHelpers.EnumLookup.GetInt(47228)
    Private LookupData As DataSet
    ''' <summary>
    ''' The lookup result becomes a flag by comparing it with zero: any nonzero value gives True,
    ''' and zero gives False. _isDirty below follows the same rule.
    ''' </summary>
    Private _isLoaded As Boolean = AppHelpers.EnumLookup.GetInt(47232) <> 0
    Private ReportName As String = ""
    ''' <summary>
    ''' Each New field creates its own RemoteServer when the form is constructed, so this one and
    ''' the three below are four separate objects.
    ''' </summary>
    Private _remoteServer As New RemoteClass.RemoteServer()
    Private _optionText As String = AppHelpers.ManifestDataHolder.GetString2(23327)
    Private _connectionString As String = ""
    Private _assetTable As DataTable
    Private _remoteServer2 As New RemoteClass.RemoteServer()
    Private _remoteServer3 As New RemoteClass.RemoteServer()
    Private _exportRemoteServer As New RemoteClass.RemoteServer()
    Private _accumulatedAmount1 As Double = AppHelpers.EnumLookup.GetConstant(47236)
    Private _accumulatedAmount2 As Double = AppHelpers.EnumLookup.GetConstant(47244)
    Private _accumulatedAmount3 As Double = AppHelpers.EnumLookup.GetConstant(47252)
    Private _exportData As DataSet
    Private _isDirty As Boolean = AppHelpers.EnumLookup.GetInt(47260) <> 0

    ''' <summary>
    ''' The field initializers have already run when InitializeComponent is called, so the
    ''' lookup-based values exist before any control is created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form cleanup runs even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call. When disposing is False,
            ' the container is left alone and only the base cleanup runs.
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
