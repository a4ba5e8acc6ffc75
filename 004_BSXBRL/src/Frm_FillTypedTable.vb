' Declares the form's working state and creates and disposes the form. That state covers data sets
' and tables, OleDb commands, hashtables, HTML string builders, and flags and integers read from
' AppHelpers.EnumLookup.
Imports System.Data.OleDb
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each Boolean field set from EnumLookup.GetInt is True when the looked-up integer is nonzero
    ''' and False when it is zero.
    ''' </summary>
    Public FutureNoteFlag As Boolean = AppHelpers.EnumLookup.GetInt(114128) <> 0

    Private _columnSpan As Integer

    Dim _remoteServer As New RemoteClass.RemoteServer

    Dim _dataSet As New DataSet()

    Dim _dataTable As New DataTable()

    Dim _currentIndex As Integer

    Dim _isLoading As Boolean = AppHelpers.EnumLookup.GetInt(114132) <> 0

    Dim _directoryPath As String = ""

    Dim _columnIndex As Integer

    Dim _rowIndex As Integer

    Private _currentRecordId As Integer

    Private _insertCommand As OleDbCommand

    Private _clearCommand As OleDbCommand

    Dim _dataSet2 As DataSet

    Private _fieldValues As New Hashtable

    Dim _isDirty As Boolean = AppHelpers.EnumLookup.GetInt(114136) <> 0

    Dim _sheetName As String = ""

    Dim _fillDirectory As String = ""

    Dim _isExporting As Boolean = AppHelpers.EnumLookup.GetInt(114140) <> 0

    Dim _isAutoFilling As Boolean = AppHelpers.EnumLookup.GetInt(114144) <> 0

    ''' <summary>
    ''' The integer fields set from EnumLookup.GetInt take the looked-up value as is, with no
    ''' conversion.
    ''' </summary>
    Dim _fillStep As Integer = AppHelpers.EnumLookup.GetInt(114148)

    Dim _reportType As String = ""

    Private _refreshMode As Integer = AppHelpers.EnumLookup.GetInt(114152)

    Private _convertedYear As Integer = AppHelpers.EnumLookup.GetInt(114156)

    Private _isApplicable As Boolean = AppHelpers.EnumLookup.GetInt(114160) <> 0

    Dim _cellCache As New Hashtable

    Private _rowsHtml As New StringBuilder()

    Private _messageBuilder As New StringBuilder()

    Private _primaryDataSet As DataSet

    Private _secondaryDataSet As DataSet

    Private _pendingOption As String = ""

    Dim _monetaryTable As DataTable

    Private _helpToolTip As New ToolTip

    Private _headerHtml As New StringBuilder()

    ''' <summary>
    ''' Shared, so one value is held for every instance of this form.
    ''' </summary>
    Public Shared Value_frmCtrl As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, not when disposing is
            ' False.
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
