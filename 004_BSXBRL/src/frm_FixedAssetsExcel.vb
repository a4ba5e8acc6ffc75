' Holds the designer half of a Windows Forms form built around three OWC spreadsheet controls
' (ExcelObj, AxSpreadsheet1, Excel_AI), with buttons, labels, group boxes, a checkbox and a
' gradient panel. The form also carries its own working state: datasets, an OLE DB command, row
' and column bounds, numeric totals and three RemoteServer objects. Field initializers run before
' the constructor body, and the constructor then calls InitializeComponent to build the controls.
' Dispose releases the component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so the container is touched only
        ' then and never from a finalizer.
        If disposing Then
            ' The container stays Nothing when no component was registered with it, and this guard
            ' avoids calling Dispose on Nothing.
            If Not (Components Is Nothing) Then
                Components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is True, so the form's own handle and child
        ' controls are always released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private Components As System.ComponentModel.IContainer

    Friend WithEvents btn_save As System.Windows.Forms.Button
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this control's events, and assigning a new instance
    ''' to the field moves those handlers to it.
    ''' </summary>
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
    ''' <summary>
    ''' Excel_AI is one of three spreadsheet controls declared on the form, next to ExcelObj and
    ''' AxSpreadsheet1.
    ''' </summary>
    Friend WithEvents Excel_AI As AxOWC11.AxSpreadsheet

    ''' <summary>
    ''' These lookups run as field initializers, before the constructor body and so before
    ''' InitializeComponent, and an exception in any of them stops the form from being created.
    ''' </summary>
    Private Total As Double = AppHelpers.EnumLookup.GetConstant(292816)
    Private CurrentPage As Integer = AppHelpers.EnumLookup.GetInt(292824)
    Private PageCount As Integer = AppHelpers.EnumLookup.GetInt(292828)
    ''' <summary>
    ''' Items and the datasets below have no initializer and stay Nothing until assigned, so any
    ''' read before assignment throws.
    ''' </summary>
    Private Items As System.Collections.ArrayList
    Private ResultData As System.Data.DataSet
    Private SelectedRow As Integer = AppHelpers.EnumLookup.GetInt(292832)
    Private FixedAssetData As System.Data.DataSet
    Private ExportData As System.Data.DataSet
    Private LoadedData As System.Data.DataSet
    Private ReportData As System.Data.DataSet
    Private TemplateData As System.Data.DataSet
    Private ColumnCount As Integer = AppHelpers.EnumLookup.GetInt(292836)
    Private SummaryData As System.Data.DataSet
    ''' <summary>
    ''' Command also starts as Nothing and must be created before it is used.
    ''' </summary>
    Private Command As OleDbCommand
    Private StartRow As Integer = AppHelpers.EnumLookup.GetInt(292840)
    Private EndRow As Integer = AppHelpers.EnumLookup.GetInt(292844)
    Private StartColumn As Integer = AppHelpers.EnumLookup.GetInt(292848)
    Private EndColumn As Integer = AppHelpers.EnumLookup.GetInt(292852)
    Private FilePath As String = ""
    ''' <summary>
    ''' Every form instance creates three separate RemoteServer objects of its own, and none of them
    ''' is shared with other forms.
    ''' </summary>
    Private _remoteServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    Private BackupServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    Private ReportServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    Private Depreciation As Double = AppHelpers.EnumLookup.GetConstant(292856)
    Private Balance As Double = AppHelpers.EnumLookup.GetConstant(292864)
    Private Rate As Double = AppHelpers.EnumLookup.GetConstant(292872)

    ''' <summary>
    ''' By the time InitializeComponent runs, all the field initializers above have already been
    ''' applied.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
