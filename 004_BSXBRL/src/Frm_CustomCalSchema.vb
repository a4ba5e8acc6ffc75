' Declares the controls and data-access state of a Windows form that shows a tree grid of taxonomy
' entries next to a calculation grid with two check-box columns per row, plus Save, Reset and a
' context menu item. The constructor only builds the controls. Connections, adapters, tables and
' hashtables start as Nothing and must be created before use. Two settings from the application
' configuration are read as each form instance is created.
Imports System.Data.OleDb
Imports WebControlCS
Imports System.Text
Imports AdvancedDataGridView
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_CustomCalSchema
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents so that methods with Handles clauses can bind to
    ''' them; they are assigned when the constructor runs InitializeComponent.
    ''' </summary>
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents tgv_taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents NameTreeColumn As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_type As DataGridViewTextBoxColumn
    Friend WithEvents LabelNameColumn As DataGridViewTextBoxColumn
    Friend WithEvents CalculationGrid As GenericDataGridView.GenericDataGridView
    Friend WithEvents clm_Add1 As DataGridViewCheckBoxColumn
    Friend WithEvents clm_Subtract As DataGridViewCheckBoxColumn
    Friend WithEvents NameColumn As DataGridViewTextBoxColumn
    Friend WithEvents LowerNameColumn As DataGridViewTextBoxColumn
    Friend WithEvents btn_Save As Button
    Friend WithEvents btn_Reset As Button
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents DataType As DataGridViewTextBoxColumn
    Friend WithEvents clm_Name As DataGridViewTextBoxColumn
    Friend WithEvents TreeNameColumn As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_Sub As DataGridViewCheckBoxColumn
    Friend WithEvents clm_LblName As DataGridViewTextBoxColumn
    Friend WithEvents clm_Add As DataGridViewCheckBoxColumn
    Friend WithEvents LblName As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents DefineCalculationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label

    ''' <summary>
    ''' These OleDb objects start as Nothing, and nothing shown here opens them, so any code that
    ''' uses them must create them first.
    ''' </summary>
    Dim _connection As OleDbConnection
    Dim _command As OleDbCommand
    Dim _dataAdapter As OleDbDataAdapter
    Dim _schemaTable As DataTable
    Dim _dataSet As DataSet
    Dim _dataTable2 As DataTable
    Dim _dataTable3 As DataTable
    Dim _dataTable4 As DataTable
    Dim _currentParentCode As String = ""
    Private _hashtable1 As Hashtable
    Private _expandedNodes As Hashtable
    ''' <summary>
    ''' These two lists exist from construction, unlike the other collections here, which stay
    ''' Nothing until they are assigned.
    ''' </summary>
    Dim _arrayList1 As ArrayList = New ArrayList
    Dim _arrayList2 As ArrayList = New ArrayList
    Dim _dataTable5 As DataTable
    Public mdl_Voucher As DataSet
    Public mdl_year As Decimal
    Dim _calendarName As String = ""
    Dim _calendarCode As String = ""
    Dim _hashtable3 As Hashtable
    Private _connection2 As OleDbConnection
    Dim _command2 As OleDbCommand
    Dim _dataAdapter2 As OleDbDataAdapter
    Dim _sqlText As String = ""
    Dim _tableName As String = ""
    Dim _rowCounter As Integer = 0
    Dim _parentNode As TreeGridNode
    Dim _calendarId As String = ""
    ''' <summary>
    ''' A RemoteServer instance is created for each form while its fields are initialized, before
    ''' the constructor body runs.
    ''' </summary>
    Dim _remoteServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    Dim _dataTable6 As DataTable
    Dim _hashtable4 As Hashtable
    Dim _currentNodeName As String = ""
    Dim _duplicateBuilder As StringBuilder
    Dim _arrayList3 As ArrayList
    ''' <summary>
    ''' True only when the setting reads exactly "1". A missing setting compares as an empty string,
    ''' so it gives False.
    ''' </summary>
    Dim _hideInactive As Boolean = Configuration.ConfigurationSettings.AppSettings("mblnvalidateFmlAllownegtive") = "1"
    ''' <summary>
    ''' The setting string is converted to Integer implicitly. A missing setting becomes 0, and
    ''' non-numeric text throws while the form is being constructed.
    ''' </summary>
    Dim _rootLevel As Integer = Configuration.ConfigurationSettings.AppSettings("int_Fd")

    ''' <summary>
    ''' The field initializers above run first, then InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Form disposal still runs if disposing the component
        ' container throws.
        Try
            ' Only an explicit Dispose call releases the container. The finalizer path passes
            ' False and leaves managed objects alone.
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
