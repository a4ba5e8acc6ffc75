' The designer-side declarations of the tagging form: its controls, its OLE DB data-access objects
' and its working state, built at construction and released on disposal. Controls are declared
' WithEvents, so Handles clauses bind to them. Most numeric and Boolean fields take their starting
' values from AppHelpers.EnumLookup.GetInt rather than literals. The constructor only runs
' InitializeComponent. Dispose releases the component container before the base form cleans up.
Imports System.Data.OleDb
Imports System.IO.Compression
Imports BrasatiaDownload.Ext
Imports unvell.ReoGrid
Imports WebControlCS
Imports WebControl
Imports RemoteClass
Imports Microsoft.VisualBasic.FileIO
Imports WebDock
Imports Ionic.Zip
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_NewTagging1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a different control to one of these fields detaches the
    ''' Handles-bound handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents cms1_OpenBal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cms4_RemoveSch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms4_AddNode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms4_RemoveNode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms4_OpenBal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms4_AddSch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' trv_Cal is a hierarchical grid whose rows are TreeGridNode objects, and Column1 through
    ''' Column5 below are its columns; Column1 is the tree column that draws the expand and collapse
    ''' glyphs.
    ''' </summary>
    Friend WithEvents trv_Cal As AdvancedDataGridView.TreeGridView
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents txt_Html As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents HtmlEditorControl1 As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl
    ''' <summary>
    ''' A BackgroundWorker runs DoWork on a thread-pool thread, so that handler must not touch
    ''' controls directly; results reach the UI through ProgressChanged or RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents bkw_FillTree As System.ComponentModel.BackgroundWorker
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Search As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_CreateFiles As System.Windows.Forms.Button
    Friend WithEvents btn_LoadData As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents Btn_Print As System.Windows.Forms.Button
    Friend WithEvents btn_Act As System.Windows.Forms.Button
    Friend WithEvents ExpandNodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertiesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Column1 As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' These ADO.NET objects start as Nothing and _connectionString starts empty, so a connection
    ''' has to be built and assigned before any query can run.
    ''' </summary>
    Private _connection As OleDbConnection
    Private _command As OleDbCommand
    Private _adapter As OleDbDataAdapter
    Private _nodeList As ArrayList = New ArrayList
    Public _dataSet As DataSet
    Private _dataTable1 As DataTable
    Private _sourceTable As DataTable
    Private _sourceCopy As DataTable
    ''' <summary>
    ''' Field initializers run before the constructor body, so every GetInt lookup here has finished
    ''' before InitializeComponent creates any control.
    ''' </summary>
    Private _errorFlag As Integer = AppHelpers.EnumLookup.GetInt(309356)
    Public AutoFillRow As Integer = AppHelpers.EnumLookup.GetInt(309360)
    Public AutoFillColumn As Integer = AppHelpers.EnumLookup.GetInt(309364)
    Public LabelCol As Integer = AppHelpers.EnumLookup.GetInt(309368)
    Private _stepCount As Integer = AppHelpers.EnumLookup.GetInt(309372)
    ''' <summary>
    ''' A Boolean here is True only when the looked-up integer is nonzero; a lookup returning 0
    ''' gives False, and 5 or -1 gives True.
    ''' </summary>
    Public AutoFill As Boolean = AppHelpers.EnumLookup.GetInt(309376) <> 0
    Private _connectionString As String = ""
    Private _fillPending As Boolean = AppHelpers.EnumLookup.GetInt(309380) <> 0
    Public DtDel As DataTable
    Public PrevDtDel As DataTable
    ''' <summary>
    ''' The Hashtable, the temporary node and the DataTables above are not created here and stay
    ''' Nothing until code assigns them.
    ''' </summary>
    Private _rowIdTable As Collections.Hashtable
    Private _tempNode As AdvancedDataGridView.TreeGridNode
    Public SchNo As String = ""
    Private _pathText As String = ""
    Private _fileNameText As String = ""
    Private _folderText As String = ""
    Private _valueText As String = ""
    Private _treeFilled As Boolean = AppHelpers.EnumLookup.GetInt(309384) <> 0
    Private _fillForm As frm_FillTouple
    ''' <summary>
    ''' These Shared strings are one value for the whole application, so every open instance of this
    ''' form reads and overwrites the same values.
    ''' </summary>
    Public Shared Value_frmCtrl As String
    Public Shared Value_frmCtrlPrv As String

    Public MoveFocusToNode As Integer = AppHelpers.EnumLookup.GetInt(309388)

    Private _selectedRowIndex As Integer = AppHelpers.EnumLookup.GetInt(309392)

    ''' <summary>
    ''' Each form instance constructs its own RemoteServer as soon as the form is created.
    ''' </summary>
    Private _remoteServer As RemoteServer = New RemoteServer
    Private _lastValue As String
    Private _mouseX As Integer = AppHelpers.EnumLookup.GetInt(309396)
    Private _mouseY As Integer = AppHelpers.EnumLookup.GetInt(309400)

    Private _reportBuilder As StringBuilder

    ''' <summary>
    ''' The designer's controls exist only after InitializeComponent returns, so any code added here
    ''' must come after that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call; on the finalizer path, managed
        ' components must not be touched.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the form's own window handle and resources are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub
End Class
