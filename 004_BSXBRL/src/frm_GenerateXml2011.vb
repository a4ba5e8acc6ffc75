' Declares a Windows Forms form's designer-side members: layout containers, a tree grid with its
' columns, a background worker, date pickers and text inputs, plus the data-access objects and
' public fields that carry company and report details. Several initial values come from
' App.ManifestKeyHolder and App.ManifestDataHolder when the form is built. The constructor only
' calls InitializeComponent, which runs after every field initializer.
Imports RemoteClass
Imports BSXBRL.Data_Access_Layer.XBRL_Upload.SQL
Imports Brasatia.CGST.DALC

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_GenerateXml2011
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, not finalization, so the owned
        ' components are released only in that case; the Nothing check covers a form that never
        ' created a container.
        If disposing Then
            If (Not _components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is True, so the form's own window and child
        ' controls are released either way.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach through Handles clauses, and assigning a new instance to one
    ''' of these fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CalendarTree As AdvancedDataGridView.TreeGridView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' DoWork handlers of a BackgroundWorker run off the UI thread, so they must not touch the grid
    ''' or other controls directly.
    ''' </summary>
    Friend WithEvents bgw_FillTree As System.ComponentModel.BackgroundWorker
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_Search As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents txt_Srn1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Column1 As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txt_period As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' These controls are Public rather than Friend, so code outside the assembly can read the
    ''' chosen dates and values.
    ''' </summary>
    Public WithEvents WebCombo1 As WebControl.WebCombo
    Public WithEvents WebTextBox1 As Microsoft.Web.WebUtil.WebTextBox
    Public WithEvents dte_CStart As DateTimePicker
    Public WithEvents dte_CMeetng As DateTimePicker
    Public WithEvents dte_CEnd As DateTimePicker
    Public WithEvents dte_OEnd As DateTimePicker
    Public WithEvents dte_OStart As DateTimePicker
    Public WithEvents dte_PEnd As DateTimePicker
    Public WithEvents dte_PStart As DateTimePicker
    Public WithEvents dte_CClosureEnd As DateTimePicker
    Public WithEvents dte_CClosureStart As DateTimePicker
    Public WithEvents dte_PMeetng As DateTimePicker
    Public WithEvents YearOfOperationCheck As CheckBox

    ''' <summary>
    ''' Each form instance gets its own RemoteServer, created before InitializeComponent runs
    ''' because field initializers come first.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer()
    Dim _oleDbConnection As OleDbConnection
    Dim _oleDbCommand As OleDbCommand
    Dim _oleDbDataAdapter As OleDbDataAdapter
    Dim _dataSet As DataSet
    ''' <summary>
    ''' The three tables stay Nothing until assigned, so code must check them before use.
    ''' </summary>
    Dim _masterTable, _contextTable, _contextTableSnapshot As DataTable
    Dim _selectedLevel As Integer = App.ManifestKeyHolder.GetInt(599228)
    Dim _currentPath As String = ""
    ''' <summary>
    ''' Set to True whenever the stored integer is nonzero, e.g. 0 gives False while 1 or -1 gives
    ''' True.
    ''' </summary>
    Dim _isFilling As Boolean = App.ManifestKeyHolder.GetInt(599232) <> 0
    Public DtDel As DataTable
    Public PrevDtDel As DataTable
    Public NameOfCompany As String = ""
    Public CorporateIdentityNumber As String = ""
    Public PermanentAccountNumberOfEntity As String = ""
    Public AddressOfRegisteredOfficeOfCompany As String = ""
    Public NatureOfReportStandaloneConsolidated As String = ""
    Public ContentOfReport As String = ""
    Public DescriptionOfPresentationCurrency As String = ""
    ''' <summary>
    ''' Read from the holder once per instance; later changes there do not reach a form that already
    ''' exists.
    ''' </summary>
    Public LevelOfRoundingUsedInFinancialStatements As Integer = App.ManifestKeyHolder.GetInt(599236)
    Public TypeOfIndustry As String = App.ManifestDataHolder.GetString2(581715)
    Public TypeOfBalanceSheet As String = App.ManifestDataHolder.GetString2(106317)
    Public TypeOfCashFlowStatement As String = App.ManifestDataHolder.GetString2(111703)
    Public TypeOfIncomeStatement As String = App.ManifestDataHolder.GetString2(76340)
    Public CheckDt As Hashtable
    ''' <summary>
    ''' Hashtable keys and values are untyped Objects, so lookups need a cast to the node or row
    ''' type.
    ''' </summary>
    Private _rowNodeTable As Hashtable
    Private _rootNode As AdvancedDataGridView.TreeGridNode
    Public dtRec As DataTable
    Private _columnIndexes As ArrayList

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
