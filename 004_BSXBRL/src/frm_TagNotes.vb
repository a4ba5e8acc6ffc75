' Defines the fields of a Windows form that shows tag and note data: event-bound menu items and
' buttons, OLE DB connection objects, data tables and plain state fields. Many integer and Boolean
' fields take their starting values from AppHelpers.EnumLookup.GetInt with fixed keys. Each new
' instance runs those initializers first, then the constructor calls InitializeComponent. Dispose
' releases the component container only on an explicit dispose, then always hands off to the base
' form.
Imports System.Data.OleDb
Imports AdvancedDataGridView

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets Handles clauses on methods attach to the controls' events
    ''' whenever a control is assigned to the field.
    ''' </summary>
    Friend WithEvents CurrentYearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousYearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Export As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents btn_help As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Message As System.Windows.Forms.Label
    Friend WithEvents RemoveFootNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_Reconcile As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The connection, command and adapter are only declared here, so each stays Nothing until code
    ''' assigns it.
    ''' </summary>
    Dim Connection As OleDbConnection
    Dim _command As OleDbCommand
    Dim _dataAdapter As OleDbDataAdapter
    Dim _itemList As ArrayList = New ArrayList
    Public TagData As DataSet

    Dim TagTable2 As DataTable
    Dim NoteTable As DataTable
    Public TagTable As DataTable
    Public Prevdt As DataTable
    Public PrevDataTable As DataTable
    Public CurDataTable As DataTable
    ''' <summary>
    ''' Each integer state field is filled once per instance by looking up its own fixed key, so
    ''' changing a key changes the starting value.
    ''' </summary>
    Dim _errorState As Integer = AppHelpers.EnumLookup.GetInt(342320)
    Public AfterRow As Integer = AppHelpers.EnumLookup.GetInt(342324)
    Public AfterColumn As Integer = AppHelpers.EnumLookup.GetInt(342328)
    Public LabelCol As Integer = AppHelpers.EnumLookup.GetInt(342332)
    Dim _lastColumnIndex As Integer = AppHelpers.EnumLookup.GetInt(342336)
    ''' <summary>
    ''' The looked-up integer becomes a Boolean by comparing it with zero: a result of 0 gives
    ''' False, and any other value, such as 1 or -1, gives True.
    ''' </summary>
    Public AutoFill As Boolean = AppHelpers.EnumLookup.GetInt(342340) <> 0
    Dim _connectionString As String = ""
    Dim _isLoaded As Boolean = AppHelpers.EnumLookup.GetInt(342344) <> 0
    Public DtDel As DataTable
    Public PrevDtDel As DataTable
    Dim _nodeTable As Hashtable
    Dim _previousNode As TreeGridNode
    Public SchNo As String = ""
    Dim _firstCellText As String = ""
    Dim _secondCellText As String = ""
    Dim _labelText As String = ""
    Dim _footNoteText As String = ""
    Public ChkFlag As Boolean = AppHelpers.EnumLookup.GetInt(342348) <> 0
    Dim _fileSelected As Boolean = AppHelpers.EnumLookup.GetInt(342352) <> 0
    Public LvlOfRounding As Integer = AppHelpers.EnumLookup.GetInt(342356)
    Public MoveFocusToNode As Integer = AppHelpers.EnumLookup.GetInt(342360)
    Public DefaultSheet As String = ""
    ''' <summary>
    ''' The tooltip and the remote server object are created for each form instance as its fields
    ''' initialize.
    ''' </summary>
    Dim _toolTip As New ToolTip()
    Public footnte As String = ""
    Dim _remoteServer As New RemoteClass.RemoteServer
    Dim _roundingDigits As Integer = AppHelpers.EnumLookup.GetInt(342364)
    Dim _startRow As Integer = AppHelpers.EnumLookup.GetInt(342368)
    Dim MouseX As Integer = AppHelpers.EnumLookup.GetInt(342372)
    Dim MouseY As Integer = AppHelpers.EnumLookup.GetInt(342376)
    Public NeedsUpdate As Boolean = AppHelpers.EnumLookup.GetInt(342380) <> 0

    ''' <summary>
    ''' Field initializers run before this body, so every lookup and New above has already happened
    ''' when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so the managed container is
        ' left alone and only the base cleanup runs.
        If disposing Then
            ' The container may never have been assigned; this check stops a null reference in
            ' that case.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
