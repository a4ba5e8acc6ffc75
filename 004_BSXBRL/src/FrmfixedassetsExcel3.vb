' Declares the designer-managed half of a Windows Forms window for fixed-asset data, built around
' three spreadsheet controls alongside combo boxes, check box, buttons, labels and group boxes.
' Each control is held in a WithEvents field, so handlers written with Handles clauses attach
' whenever a control is assigned to its field. Next to the controls sit working fields: several
' DataSets, an ArrayList, a database command, counters, totals and three remote server objects.
' The lookup-based initial values are set as each form instance is created. The constructor only
' runs InitializeComponent, and Dispose releases the component container before base cleanup.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields start as Nothing, so no control is usable and no event handler is attached
    ''' until a value is assigned to the field.
    ''' </summary>
    Friend WithEvents ExcelObj As AxOWC11.AxSpreadsheet
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmb_type As WebControl.WebCombo
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' A second spreadsheet control of the same type as ExcelObj; each AxSpreadsheet field is a
    ''' separate control instance with its own events.
    ''' </summary>
    Friend WithEvents Excel_AI As AxOWC11.AxSpreadsheet
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents AxSpreadsheet1 As AxOWC11.AxSpreadsheet
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents AdditionsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents AutoIncludeGroupBox As System.Windows.Forms.GroupBox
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

    ''' <summary>
    ''' Instance field initializers like this run when the form is constructed, before the body of
    ''' New and so before InitializeComponent, so these values are already set when controls are
    ''' created.
    ''' </summary>
    Dim _scaleFactor As Double = AppHelpers.EnumLookup.GetConstant(71784)
    Dim _rowCount As Integer = AppHelpers.EnumLookup.GetInt(71792)
    Dim _currentRow As Integer = AppHelpers.EnumLookup.GetInt(71796)
    ''' <summary>
    ''' Collection and DataSet fields have no initializer and stay Nothing until assigned, so code
    ''' reading them must run after they are filled.
    ''' </summary>
    Dim _assetList As ArrayList
    Dim _reportData As DataSet
    Dim _pageIndex As Integer = AppHelpers.EnumLookup.GetInt(71800)
    Dim _assetDataSet As DataSet
    Dim _columnMappings As DataSet
    Dim _assetData As DataSet
    Dim _categoryData As DataSet
    Dim _additionDataSet As DataSet
    Dim _assetMode As Integer = AppHelpers.EnumLookup.GetInt(71804)
    Dim _exportData As DataSet
    Dim _dbCommand As OleDbCommand
    Dim _firstPeriod As Integer = AppHelpers.EnumLookup.GetInt(71808)
    Dim _lastPeriod As Integer = AppHelpers.EnumLookup.GetInt(71812)
    Dim _firstPeriodValue As Integer = AppHelpers.EnumLookup.GetInt(71816)
    Dim _assetIndex As Integer = AppHelpers.EnumLookup.GetInt(71820)
    Dim _activeDataSet As DataSet
    ''' <summary>
    ''' Comparing the looked-up integer with zero turns it into a Boolean: any nonzero result gives
    ''' True, and only zero gives False.
    ''' </summary>
    Dim _isLoaded As Boolean = AppHelpers.EnumLookup.GetInt(71824) <> 0
    Dim _assetKey As String = ""
    Dim _pendingOption As String = AppHelpers.ManifestDataHolder.GetString2(23327)
    ''' <summary>
    ''' Each of these three fields creates its own RemoteServer object whenever a form instance is
    ''' constructed, even if it is never used later.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer
    Dim _backupServer As New RemoteClass.RemoteServer
    Dim _auditServer As New RemoteClass.RemoteServer
    Dim _leftMargin As Double = AppHelpers.EnumLookup.GetConstant(71828)
    Dim _depreciationTotal As Double = AppHelpers.EnumLookup.GetConstant(71836)
    Dim _netTotal As Double = AppHelpers.EnumLookup.GetConstant(71844)
    Dim _sourceDataSet As DataSet

    ''' <summary>
    ''' InitializeComponent must run first in the constructor, because it creates the controls that
    ''' the WithEvents fields refer to.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if releasing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone and only base cleanup runs.
            If disposing Then
                ' The container can be Nothing if no designer components were ever added, so it is
                ' checked before Dispose is called.
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
