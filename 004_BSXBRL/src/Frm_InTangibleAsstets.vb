' Declares the controls and private state of a Windows Forms form that holds three ActiveX
' spreadsheet controls, combos, buttons, labels, a background worker and a timer. It also holds
' several DataSets and four RemoteServer objects. The control fields are WithEvents, so methods
' with Handles clauses bind to their events once the fields are assigned. Numeric, flag and string
' fields take their starting values from AppHelpers lookups while the form is being constructed.
' Dispose releases the component container before the base form.
Imports System.Data.OleDb
Imports RemoteClass
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A WithEvents field is Nothing until it is assigned, and while it is Nothing no Handles
    ''' method receives its events. Reassigning the field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents ExcelObj As AxOWC11.AxSpreadsheet
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Excel_AI As AxOWC11.AxSpreadsheet
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents AxSpreadsheet1 As AxOWC11.AxSpreadsheet
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents IncludeAdjustmentsCheck As System.Windows.Forms.CheckBox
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
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lbl_Acquisitions As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmb_type As WebControl.WebCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' BackgroundWorker raises DoWork on a thread-pool thread, so form controls belong in the
    ''' ProgressChanged or RunWorkerCompleted handlers rather than in DoWork.
    ''' </summary>
    Friend WithEvents bkw_FillData As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop, so a slow Tick
    ''' handler stalls the form.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These initializers run inside the constructor, in declaration order, before
    ''' InitializeComponent. Each AppHelpers lookup therefore happens once per form instance and
    ''' before any control exists.
    ''' </summary>
    Private _totalValue As Double = AppHelpers.EnumLookup.GetConstant(35244)
    Private _rowCount As Integer = AppHelpers.EnumLookup.GetInt(35252)
    Private _columnCount As Integer = AppHelpers.EnumLookup.GetInt(35256)
    Private _assetKeys As ArrayList
    Private _assetDataSet As DataSet
    Private _equipmentIndex As Integer = AppHelpers.EnumLookup.GetInt(35260)
    Private LookupData As DataSet
    Private _detailData As DataSet
    Private _assetData As DataSet
    Private _addedData As DataSet
    Private RemoteResult As DataSet
    Private _pageIndex As Integer = AppHelpers.EnumLookup.GetInt(35264)
    Private _assetDataSet2 As DataSet
    Private _command As OleDbCommand
    Private SelectedRecordId As Integer = AppHelpers.EnumLookup.GetInt(35268)
    Private _primaryEnd As Integer = AppHelpers.EnumLookup.GetInt(35272)
    Private _secondaryStart As Integer = AppHelpers.EnumLookup.GetInt(35276)
    Private _currentYearId As Integer = AppHelpers.EnumLookup.GetInt(35280)
    Private _depreciationTable As DataSet
    ''' <summary>
    ''' The looked-up integer becomes a flag: any nonzero value gives True and zero gives False.
    ''' _isDirty below follows the same rule.
    ''' </summary>
    Private _isLoaded As Boolean = AppHelpers.EnumLookup.GetInt(35284) <> 0
    Private _reportTitle As String = ""
    ''' <summary>
    ''' Each New RemoteServer() creates its own instance per form, so the four RemoteServer fields
    ''' start as four distinct objects.
    ''' </summary>
    Private _remoteServer As RemoteServer = New RemoteServer()
    ''' <summary>
    ''' Unlike the numeric fields, this starting text comes from
    ''' AppHelpers.ManifestDataHolder.GetString2, also evaluated once per instance.
    ''' </summary>
    Private _pendingFilter As String = AppHelpers.ManifestDataHolder.GetString2(23425)
    Private _dataTable As DataTable
    Private _dataServer As RemoteServer = New RemoteServer()
    Private ServerProxy As RemoteServer = New RemoteServer()
    Private _auxRemote As RemoteServer = New RemoteServer()
    Private _totalAmountOne As Double = AppHelpers.EnumLookup.GetConstant(35288)
    Private _totalAmountTwo As Double = AppHelpers.EnumLookup.GetConstant(35296)
    Private _netValue As Double = AppHelpers.EnumLookup.GetConstant(35304)
    Private _reportSet As DataSet
    Private _isDirty As Boolean = AppHelpers.EnumLookup.GetInt(35312) <> 0

    ''' <summary>
    ''' The field initializers above have already run when this line executes. The control fields
    ''' stay Nothing until InitializeComponent assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False when called from a finalizer, where other managed objects may
            ' already be finalized, so the container is released only on an explicit Dispose.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still disposes itself and its child controls even
            ' if releasing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
