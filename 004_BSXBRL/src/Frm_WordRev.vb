' Declares the designer half of a Windows Forms form: the child controls it hosts (split
' containers, two tree grids, HTML and Word editing controls, a spreadsheet control, buttons and a
' timer) and the private state fields the rest of the class works on. The constructor only calls
' InitializeComponent. Dispose shuts down the embedded Word control before releasing the component
' container and then the base form.
Imports System.Text
Imports System.Drawing.Printing
Imports BrasatiaDownload
Imports Newtonsoft.Json
Imports WebControl
Imports CefSharp
Imports WinHTMLEditorControl
Imports System.Runtime.InteropServices
Imports DevExpress.XtraSpreadsheet
Imports Ionic.Zip
Imports System.Threading
Imports DevExpress.Utils.Drawing
Imports SgmlReaderDll
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class attach to these controls through Handles
    ''' clauses; each field is Nothing until something assigns it.
    ''' </summary>
    Friend WithEvents SplitContainer1 As SplitContainer
    ''' <summary>
    ''' Public, unlike the other control fields, so code outside this assembly can reach this text
    ''' box directly.
    ''' </summary>
    Public WithEvents WebTextBox1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents btn_Load As Button
    Friend WithEvents btn_preview As Button
    Friend WithEvents btn_Sync As Button
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents tgv_Taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents SplitContainer4 As SplitContainer
    Friend WithEvents tgv_Financial As AdvancedDataGridView.TreeGridView
    Friend WithEvents htm_View As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl
    Friend WithEvents SplitContainer5 As SplitContainer
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents btn_close As Button
    Friend WithEvents btn_Save As Button
    Friend WithEvents WordControl As WebControlCS.WordControl.WinWordControlDesign
    Friend WithEvents clm_Name As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents HtmlEditor1 As SpiceLogic.WinHTMLEditor.HTMLEditor
    Friend WithEvents Button1 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btn_Search As Button
    Friend WithEvents btn_SaveData As Button
    Friend WithEvents exl As AxOWC11.AxSpreadsheet
    Friend WithEvents Label1 As Label
    Friend WithEvents Nme As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents DataType As DataGridViewTextBoxColumn
    Friend WithEvents year1 As DataGridViewTextBoxColumn
    Friend WithEvents clm_PrvYear As DataGridViewTextBoxColumn
    Friend WithEvents LabelName As DataGridViewTextBoxColumn
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SplitContainer2 As SplitContainer

    ''' <summary>
    ''' Working data for the form, held per instance and shared by whichever methods read or replace
    ''' it.
    ''' </summary>
    Private _dataSet As DataSet
    Private _mainTable As DataTable
    Private _secondaryTable As DataTable
    Private _isGroupType As Boolean
    Private _lastCellValue As String = ""
    ''' <summary>
    ''' Non-generic Hashtable: keys and values are Object, so callers must cast what they read back.
    ''' </summary>
    Private _valueCache As Hashtable
    Private _nodePaths As Hashtable
    Private _lookupTable As Hashtable
    Private _itemList As ArrayList = New ArrayList
    Private HP_Ind1 As ArrayList = New ArrayList
    Private PendingNodes As ArrayList
    ''' <summary>
    ''' The start value comes from a lookup call at run time rather than a literal, evaluated when
    ''' each instance is created, before the constructor body runs.
    ''' </summary>
    Private _selectedIndex As Integer = AppHelpers.EnumLookup.GetInt(475624)
    Private _currentKey As String = ""
    Private RowCounter As Integer = AppHelpers.EnumLookup.GetInt(475628)
    Private _resultTable As DataTable
    Private NodeIndex As Hashtable
    Private _remoteServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    ''' <summary>
    ''' The flag is True only when the looked-up integer is non-zero, so a zero result leaves it
    ''' False.
    ''' </summary>
    Private _isLoaded As Boolean = AppHelpers.EnumLookup.GetInt(475632) <> 0
    Private _autoExpand As Boolean = AppHelpers.EnumLookup.GetInt(475636) <> 0
    Private _isBusy As Boolean = AppHelpers.EnumLookup.GetInt(475640) <> 0
    Private _logBuilder As StringBuilder
    Private _historyList As ArrayList
    Private _isExporting As Boolean = AppHelpers.EnumLookup.GetInt(475644) <> 0
    Private ParentIndex As Integer = AppHelpers.EnumLookup.GetInt(475648)
    Private _currentTitle As String = ""
    Private _mouseX As Integer = AppHelpers.EnumLookup.GetInt(475652)
    Private _columnCount As Integer = AppHelpers.EnumLookup.GetInt(475656)
    ''' <summary>
    ''' Shared, so one value is seen by every instance of this form, not one per window.
    ''' </summary>
    Public Shared Value_frmCtrl As String

    ''' <summary>
    ''' Builds the child controls; nothing else runs at construction beyond the field initializers.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Only on an explicit Dispose, never from the finalizer thread, and before MyBase.Dispose
        ' tears down the child controls.
        If disposing Then WordControl.ControlClose()
        ' The container can be Nothing when no components were registered, so it is checked before
        ' disposing.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' Runs on both the explicit and the finalizer path, so the base form always gets to
        ' release its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
