' A Windows Forms form class that declares the form's controls and working state and releases
' designer-created components when it is disposed. All field initializers below run when an
' instance is constructed, before the constructor body calls InitializeComponent. Several flags
' and column settings are read through GetValueOf_Constant at that moment, so they stay fixed for
' the life of the instance.
Imports System.ComponentModel
Imports Microsoft.Office
Imports System.Math
Imports System.Threading
Imports System.Security
Imports System.Text
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so the component container is
        ' released only then and not during finalization.
        If disposing Then
            ' The container may never have been created, so it is checked for Nothing before it is
            ' disposed.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base form is always disposed, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents chk_AutoTag As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_NTag As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Spreadsheet As DevExpress.XtraSpreadsheet.SpreadsheetControl

    Dim _remoteServer As New RemoteClass.RemoteServer
    Public ModelDataSet As DataSet
    Public dt_SaveData As DataTable
    Dim _workTable As DataTable
    ''' <summary>
    ''' Val turns the value into a Double, and its conversion to Boolean is True for any nonzero
    ''' result, so "1" gives True while "0" or non-numeric text gives False.
    ''' </summary>
    Dim _isFillingTree As Boolean = Val(gb_tag_usingLabel)
    Dim _currentFilter As String = ""
    Dim CodePathIndex As Hashtable
    Dim _nodeList As ArrayList = New ArrayList()
    Public mdl_Voucher As DataSet
    Public mdl_year As Decimal
    Dim _currentYearLabel As String = ""
    Dim _previousYearLabel As String = ""
    Dim LabelPathIndex As Hashtable
    Dim _oleDbConnection As OleDbConnection
    Dim _oleDbCommand As OleDbCommand
    Dim _oleDbAdapter As OleDbDataAdapter
    Dim _sqlText As String = ""
    Dim _connectionText As String = ""
    ''' <summary>
    ''' These integer settings are looked up once, when the instance is built.
    ''' </summary>
    Dim RowSequence As Integer = GetValueOf_Constant("BsCustmTag_AutoGen_SrNoColumn")
    Public dt_taxonomy As DataTable
    Dim _columnIndex As Integer = GetValueOf_Constant("BsCustmTag_Exl_RelationColumn")
    Dim _levelCount As Integer = GetValueOf_Constant("BsCustmTag_Exl_LevelColumn")
    Dim _cellRefSeed As Integer = GetValueOf_Constant("BsCustmTag_Exl_ExcludeColumn")
    Dim _sheetName As String = ""
    Public LinkScheduleNode As AdvancedDataGridView.TreeGridNode = Nothing
    Public LinkScheduleNodeWith As AdvancedDataGridView.TreeGridNode = Nothing
    Public AfRw As Integer = GetValueOf_Constant("BsCustmTag_OneColForLabelValue")
    Public ColumnOffset As Integer = GetValueOf_Constant("BsCustmTag_OneRwForLabelValue")
    Public LabelCol As Integer = GetValueOf_Constant("BsCustmTag_LabelColumn")
    Public LvlOfRounding As Integer = GetValueOf_Constant("BsCustmTag_RoundOff")
    ''' <summary>
    ''' Uses the same Val rule, so a value of "1" turns auto-fill on and "0" or text with no leading
    ''' number leaves it off.
    ''' </summary>
    Public AutoFill As Boolean = Val(GetValueOf_Constant("BsCustmTag_AutoFillOrNot"))

    Dim WithEvents ExcelApp As Microsoft.Office.Interop.Excel.Application

    Dim _pendingItems As ArrayList = New ArrayList
    Dim _sheetList As ArrayList = New ArrayList
    Dim _filePath As String = ""
    Dim _fileName As String = ""
    Dim _cellAddress As String = ""
    Dim SelectedNodeKey As String = ""
    Dim SelectedNodeName As String = ""
    Dim SelectedNodeValue As String = ""

    ''' <summary>
    ''' The save flags follow the same nonzero-means-True rule as AutoFill.
    ''' </summary>
    Public Save_Flag As Boolean = Val(GetValueOf_Constant("BsCustmTag_SaveOrNotconstant"))
    Public SaveWidFootNote_Flag As Boolean = Val(GetValueOf_Constant("BsCustmTag_SaveWidFootNoteFlg_NotRequired"))
    Public CurrYrFootNote As String = ""
    Public PrvYrFootNote As String = ""

    Dim _workerThread As Threading.Thread
    Dim _pendingOption As String = GetValueOf_Constant("BsCustmTag_BSPL_ExcelBookSheetName")
    Private _toolTip As New ToolTip
    Dim _currentNodeName As String = ""

    Dim _messageBuilder As StringBuilder
    Dim _changeList As ArrayList = New ArrayList()
    Dim _isSaving As Boolean
    Dim _rootIndex As Integer = 0
    Dim _footNoteText As String = ""

    ''' <summary>
    ''' The same nonzero-means-True rule applies here.
    ''' </summary>
    Public FutNteFlg As Boolean = Val(GetValueOf_Constant("bscstmflg_notallow_resetcellvalue"))
    Dim _footNoteList As ArrayList
    Dim _isFootNoteChecked As Boolean

    ''' <summary>
    ''' Field initializers have already run before this body, so none of them can rely on controls
    ''' that InitializeComponent sets up.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
