' Declares the designer half of a Windows Forms form: its disposal logic, its WithEvents controls
' (split containers, a tree grid, a generic data grid, buttons, text boxes, labels and a context
' menu) and the form-level state for OLE DB access, datasets, lookup tables and tree-node
' tracking. The constructor only calls InitializeComponent, which must finish before any control
' field is used. Dispose frees the component container only when disposing is True, then hands off
' to the base form.
Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_CustomCalNew
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            If disposing Then
                ' _components stays Nothing when no designer component needed a container, so this
                ' check avoids a NullReferenceException.
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            ' Runs whether disposing is True or False.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new object to a
    ''' field moves its handlers to that object.
    ''' </summary>
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tgv_taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents clm_Nme As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_lblNme As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CalendarGrid As GenericDataGridView.GenericDataGridView
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Reset As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nme As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_Sub As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents clm_LblName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Add As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LblName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DefineCalculationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents clm_Add1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents clm_Subtract As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents clm_Nme1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_lNme As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Primary OLE DB connection, command and adapter, kept separate from the secondary trio
    ''' declared below.
    ''' </summary>
    Dim _oleDbConnection As OleDbConnection
    Dim _oleDbCommand As OleDbCommand
    Dim _oleDbAdapter As OleDbDataAdapter
    Dim _taxonomyTable As DataTable
    Dim _voucherDataSet As DataSet
    Dim _calculationTable As DataTable
    Dim _calculationRowsTable As DataTable
    Dim _voucherTable As DataTable
    Dim _parentName As String = ""
    ''' <summary>
    ''' Both Hashtables stay Nothing until some code assigns them, unlike the two ArrayLists, which
    ''' exist from construction.
    ''' </summary>
    Dim _nodeIndexByKey As Hashtable
    Dim _nodeIndexByCode As Hashtable
    Dim _expandedKeys As New ArrayList
    Dim _pendingKeys As New ArrayList
    Dim _sourceTable As DataTable
    ''' <summary>
    ''' Public, so code outside the form can assign or read them.
    ''' </summary>
    Public mdl_Voucher As DataSet
    Public mdl_year As Decimal
    Dim _selectedCode As String = ""
    Dim _selectedName As String = ""
    Dim _parentNodePaths As Hashtable
    Dim _secondaryConnection As OleDbConnection
    Dim _secondaryCommand As OleDbCommand
    Dim _secondaryAdapter As OleDbDataAdapter
    Dim _currentCode As String = ""
    Dim _currentName As String = ""
    ''' <summary>
    ''' Field initializers run before the constructor body, so EnumLookup is queried for each new
    ''' form before InitializeComponent.
    ''' </summary>
    Dim _nodeSequence As Integer = AppHelpers.EnumLookup.GetInt(440076)
    Dim _selectedNode As AdvancedDataGridView.TreeGridNode
    Dim _voucherId As String = ""
    ''' <summary>
    ''' Each form instance creates its own RemoteServer.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer
    Dim _lookupTable As DataTable
    Dim _lookupKeys As Hashtable
    Dim _lastParentKey As String = ""
    Dim _logBuffer As System.Text.StringBuilder
    Dim _pathKeys As ArrayList
    ''' <summary>
    ''' True for any nonzero value, for example 1 or -1, and False only for 0.
    ''' </summary>
    Dim _leafOnly As Boolean = AppHelpers.EnumLookup.GetInt(440080) <> 0
    Dim _currentRowIndex As Integer = AppHelpers.EnumLookup.GetInt(440084)

    ''' <summary>
    ''' InitializeComponent creates and lays out the controls, so code that touches a control field
    ''' must run after it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
