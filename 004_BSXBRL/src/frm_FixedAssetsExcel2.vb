' Declares the controls and per-instance state of a Windows Forms window built around three OWC
' spreadsheet controls, with buttons, labels, group boxes and web combo boxes around them. Field
' initializers take their starting counts, indexes, margins and a file name from the AppHelpers
' lookup helpers by numeric key. They run when an instance is created, before the constructor
' body. The constructor then calls InitializeComponent, and Dispose releases the component
' container before handing off to the base form.
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets handler methods attach through Handles clauses, and
    ''' assigning a different control to one of these fields moves those handlers to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents ExcelObj As AxOWC11.AxSpreadsheet
    Friend WithEvents btn_LoadData As System.Windows.Forms.Button
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_Export As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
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
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents AxSpreadsheet1 As AxOWC11.AxSpreadsheet
    Friend WithEvents btn_Reset As System.Windows.Forms.Button
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents AiCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AiGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents btn_HideGrp As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents Excel_AI As AxOWC11.AxSpreadsheet
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_type As WebControl.WebCombo
    Friend WithEvents lbl_Info As System.Windows.Forms.Label

    ''' <summary>
    ''' Each of these initial values is read from the lookup once, when the form object is
    ''' constructed, so a later change in the lookup does not reach a form that already exists.
    ''' </summary>
    Dim ScaleFactor As Double = AppHelpers.EnumLookup.GetConstant(304096)
    Dim _rowCount As Integer = AppHelpers.EnumLookup.GetInt(304104)
    Dim LastRow As Integer = AppHelpers.EnumLookup.GetInt(304108)
    Dim ResultList As ArrayList
    Dim ImportData As DataSet
    Dim StartRow As Integer = AppHelpers.EnumLookup.GetInt(304112)
    Dim _assetDataSet As DataSet
    Dim DetailData As DataSet
    Dim SecondaryData As DataSet
    Dim LookupData As DataSet
    Dim ExtraData As DataSet
    Dim ExportMode As Integer = AppHelpers.EnumLookup.GetInt(304116)
    Dim _cacheDataSet As DataSet
    Dim Command As OleDbCommand
    Dim CodeColumn As Integer = AppHelpers.EnumLookup.GetInt(304120)
    Dim NameColumn As Integer = AppHelpers.EnumLookup.GetInt(304124)
    Dim CodeIndex As Integer = AppHelpers.EnumLookup.GetInt(304128)
    Dim NameIndex As Integer = AppHelpers.EnumLookup.GetInt(304132)
    Dim _activeDataSet As DataSet
    ''' <summary>
    ''' The lookup returns an integer, so any nonzero value starts the form with this flag set and
    ''' zero starts it cleared.
    ''' </summary>
    Dim _isLoaded As Boolean = AppHelpers.EnumLookup.GetInt(304136) <> 0
    Dim ReportType As String = ""
    Dim _fileName As String = AppHelpers.ManifestDataHolder.GetString2(23327)
    ''' <summary>
    ''' Every form instance creates its own three RemoteServer objects here at construction time,
    ''' whether or not later code uses them.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer
    Dim _remoteServer2 As New RemoteClass.RemoteServer
    Dim _remoteReportServer As New RemoteClass.RemoteServer
    Dim LeftMargin As Double = AppHelpers.EnumLookup.GetConstant(304140)
    Dim TopMargin As Double = AppHelpers.EnumLookup.GetConstant(304148)
    Dim BottomMargin As Double = AppHelpers.EnumLookup.GetConstant(304156)
    Dim _sourceDataSet As DataSet

    ''' <summary>
    ''' By the time InitializeComponent runs, the field initializers above have already executed, so
    ''' the controls it builds can use those values; code that touches the controls must come after
    ''' this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The flag is true for an explicit Dispose call. On the finalizer path the container is
        ' skipped, because the managed objects it holds may already have been finalized.
        If disposing Then
            ' The null check covers a form whose container was never created.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the base form still releases its window handle and
        ' child controls.
        MyBase.Dispose(disposing)
    End Sub
End Class
