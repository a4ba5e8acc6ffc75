' A Windows Forms form is declared here as a designer partial class, holding many WithEvents
' control references plus data and state fields for the rest of the form. Construction runs
' InitializeComponent. Disposal releases the component container before handing off to the base
' Form. The fields are shared state that any other part of this partial class can read or change.
Imports System.Data.OleDb
Imports System.Threading
Imports BrasatiaDownload.Ext
Imports System.ComponentModel

Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports AxOWC11
Imports System.Data.SqlClient

Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet.Customization
Imports DevExpress.XtraSpreadsheet


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGeneratedAttribute()>
Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ExcelObj, Excel_AI and AxSpreadsheet1 are ActiveX spreadsheet hosts. Because they are
    ''' declared WithEvents, Handles clauses elsewhere in the class can attach to their events.
    ''' Being Friend, any code in the same assembly can reach them.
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
    Friend WithEvents AdjustmentCheckBox As CheckBox
    Friend WithEvents Label131 As Label
    Friend WithEvents AiGroupBox As GroupBox
    Friend WithEvents btn_HideGrp As Button
    Friend WithEvents btn_OK As Button
    Friend WithEvents btn_Print As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents btn_Reset As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents btn_Export As Button
    Friend WithEvents btn_Close As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btn_LoadData As Button
    Friend WithEvents btn_save As Button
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
    ''' A BackgroundWorker raises DoWork on a thread-pool thread. When started from the UI thread,
    ''' it raises ProgressChanged and RunWorkerCompleted back on that UI thread, so control updates
    ''' belong in those handlers rather than in DoWork.
    ''' </summary>
    Friend WithEvents bkw_FillData As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop, so its handler
    ''' can touch controls directly but blocks the form while it runs.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    ''' <summary>
    ''' These numeric fields start with fixed preset values instead of zero, so any code that reads
    ''' them before assigning them sees these numbers.
    ''' </summary>
    Dim _depreciationTotal As Double = 611308.23
    Dim _currentRow As Integer = 19720
    Dim _matchedIndex As Integer = 485
    ''' <summary>
    ''' The ArrayList, DataSet, DataTable and OleDbCommand fields start as Nothing and stay that way
    ''' until some code assigns them, so readers must check for Nothing first.
    ''' </summary>
    Private RowList As ArrayList
    Private AssetDataSet As DataSet
    Dim PageIndex As Integer = 1306
    Private _assetData As DataSet
    Private DetailDataSet As DataSet
    Private HierarchySet As DataSet
    Private PostingSet As DataSet
    Private ClassDataSet As DataSet
    Dim EditMode As Integer = 157
    Private _assetDataSet As DataSet
    Private Command As OleDbCommand
    Dim AssetId As Integer = 11099
    Dim LastPeriod As Integer = 11845
    Dim FirstAlternatePeriod As Integer = 30945
    Dim LastAlternatePeriod As Integer = 30945
    Private CategoryDataSet As DataSet
    ''' <summary>
    ''' _isLoading starts False, and FieldLabel starts as an empty string.
    ''' </summary>
    Dim _isLoading As Boolean = False
    Dim FieldLabel As [String] = ""
    ''' <summary>
    ''' Each of the four RemoteServer fields gets its own instance when the form object is
    ''' constructed, before the constructor body runs.
    ''' </summary>
    Dim _assetServer As New RemoteClass.RemoteServer
    Dim _resultTable As DataTable
    Dim DataServer As New RemoteClass.RemoteServer, WriteServer As New RemoteClass.RemoteServer, _summaryServer As New RemoteClass.RemoteServer
    Dim ToleranceLow As Double = 2000091.69
    Dim ToleranceMid As Double = 24000091.69
    Dim ToleranceHigh As Double = 37000091.69
    Private _chartData As DataSet

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, since those fields are
    ''' Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form disposal still runs even if disposing the
        ' container throws.
        Try
            ' disposing is True only on an explicit Dispose call, so managed components are
            ' released only then and are never touched during finalization.
            If disposing Then
                ' The check skips disposal when no container was ever created.
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
