' Declares a Windows Forms window that combines tree grids, an HTML editor, a hosted ActiveX
' framer, DevExpress spreadsheet and rich-edit controls, and a set of buttons, together with
' private state its event handlers can share. Every control is declared WithEvents, so Handles
' clauses can bind to its events. Field initializers create the two ArrayLists and the remote
' server object before the constructor runs InitializeComponent. Dispose releases the component
' container only when disposing, then always calls the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_Load As System.Windows.Forms.Button
    Friend WithEvents btn_preview As System.Windows.Forms.Button
    Friend WithEvents btn_Sync As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents tgv_Taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents tgv_Financial As AdvancedDataGridView.TreeGridView
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents clm_Name As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents HtmlEditor1 As SpiceLogic.WinHTMLEditor.HTMLEditor
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Search As System.Windows.Forms.Button
    Friend WithEvents btn_SaveData As System.Windows.Forms.Button
    Friend WithEvents TitleColumn As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents DataType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents year1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_PrvYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WordDocumentControl As AxDSOFramer.AxFramerControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents btn_FTag As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents SpreadsheetView As DevExpress.XtraSpreadsheet.SpreadsheetControl
    Friend WithEvents SpreadsheetControl1 As DevExpress.XtraSpreadsheet.SpreadsheetControl
    Friend WithEvents WordEditor As DevExpress.XtraRichEdit.RichEditControl

#Region "Declaration"
    Dim _dataSet As DataSet
    Dim _taxonomyTable As DataTable
    Dim _financialTable As DataTable
    Dim _currentTag As String = ""
    ''' <summary>
    ''' These Hashtables have no New, so each stays Nothing until assigned, and any lookup before
    ''' that throws a NullReferenceException.
    ''' </summary>
    Dim _tagMap As Hashtable
    Dim _fieldMap As Hashtable
    Dim _lookupMap As Hashtable
    ''' <summary>
    ''' These two lists are created with every form instance. _nodeList and _tagList below have no
    ''' New and stay Nothing until assigned.
    ''' </summary>
    Dim _selectedItems As New ArrayList
    Dim _pendingItems As New ArrayList
    Dim _nodeList As ArrayList
    Dim _documentId As Integer = 1
    Dim _currentPath As String = ""
    Dim _rowCounter As Integer = -1
    Dim _taggingTable As DataTable
    Dim _indexByPath As Hashtable
    ''' <summary>
    ''' A new RemoteServer is created for each form instance as a field initializer, so it already
    ''' exists when the constructor body starts.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer
    Dim _document As DevExpress.XtraRichEdit.API.Native.Document
    Dim _isDirty As Boolean = False
    Dim _hasPendingEdit As Boolean = False

    Dim _wordDocument As Word.Document
    ''' <summary>
    ''' Public and typed as Object, so outside code can read or replace it with any value and no
    ''' type check takes place.
    ''' </summary>
    Public ClpData As Object
    Dim _categoryCode As Integer = -1
    Dim _filterKey As String = ""
    Dim _searchText As String = ""
    Dim _financialPath As String = ""
    Dim _pathBuilder As System.Text.StringBuilder
    Dim _tagList As ArrayList
    Dim _isSearching As Boolean = False
    Dim _baseLevel As Integer = -1
    Dim _searchText2 As String = ""
    Dim _clickedRow As Integer = 0
    Dim _clickedColumn As Integer = 0
    ''' <summary>
    ''' Shared, so one value is held for all instances of this form rather than one per window.
    ''' </summary>
    Public Shared Value_frmCtrl As String
#End Region

    ''' <summary>
    ''' Field initializers run before this body, so InitializeComponent can already rely on the
    ''' lists and remote server above.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, managed objects are left alone and only the base cleanup below
        ' runs. The Nothing check covers a container that was never assigned.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on both paths. It releases the form's own resources and its child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
