' Declares the state of the main window class: menu items, background workers, timers, grid
' columns, bar buttons, a picture box, a panel and a label, plus private fields for datasets, web
' download streams, hashtables, lists and a docking panel. Every control field is declared
' WithEvents, so any method of the class can subscribe to that control's events with a Handles
' clause, and that subscription follows the field whenever it is reassigned. No field is created
' here: reference fields start as Nothing and the Integer starts at zero until other code of the
' class assigns them.
Imports System.Data.OleDb
Imports RemoteClass
Imports BrasatiaDownload.Core.Extensions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Main
  Inherits System.Windows.Forms.Form

  'Required by the Windows Form Designer
  Private _components As System.ComponentModel.IContainer

  ''' <summary>
  ''' The menu strip uses a custom type rather than the standard MenuStrip. The menu item fields
  ''' below nest under the strip or each other only when they are added to an Items or DropDownItems
  ''' collection, not because of their order here.
  ''' </summary>
  Friend WithEvents CustomMenuUtilities As System.Windows.Forms.MenuStripCustom
  Friend WithEvents MasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents CompanyMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DirectorMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  ''' <summary>
  ''' A BackgroundWorker raises DoWork on a thread-pool thread, and ProgressChanged and
  ''' RunWorkerCompleted on the UI thread when it was started from there. DoWork handlers must
  ''' therefore not touch these controls directly, and calling RunWorkerAsync while IsBusy is True
  ''' throws InvalidOperationException.
  ''' </summary>
  Friend WithEvents bkw_main As System.ComponentModel.BackgroundWorker
  ''' <summary>
  ''' Windows Forms timers raise Tick on the UI thread through the message loop. A Tick handler may
  ''' update controls, but the window cannot respond while the handler runs.
  ''' </summary>
  Friend WithEvents tmr_main As System.Windows.Forms.Timer
  Friend WithEvents TagNotesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents FixedAssetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents GenerateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents Tuples As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tmr_update As System.Windows.Forms.Timer
  Friend WithEvents bkw_update As System.ComponentModel.BackgroundWorker
  Friend WithEvents LogOffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents AddCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ModifyCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents FileValidationUtilityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItemUtilities As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents BackupAndRestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ImportNewExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DeleteRestoreCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents OtherMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DetailsOfEveryClassOfShareCapitalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DetailsOfEveryClassOfDebentureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DetailsOfDirectorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DetailsRegardingAuditorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DetailsPrincipalProductsAndServicesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents AboutUsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItemHelp As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuVideo As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents LiveUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ViewerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents bkw_RunUpdate As System.ComponentModel.BackgroundWorker
  Friend WithEvents bkw_FillTree As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' These are plain text columns for a DataGridView. Display order comes from the order in which
    ''' columns are added to a grid, not from the numbers in their names.
    ''' </summary>
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DesignationMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ProxySettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents MembershipNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents OtherSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents RepairDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents UnitMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents UnitSelectorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotesTaggingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DocumentMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TableMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesignReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bkw_SelectYear As System.ComponentModel.BackgroundWorker
    Friend WithEvents ChangeYearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TangibleAssetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents IntangibleAssetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents LoadTaxonomyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DetailsOfShareCapitalToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DocumentMasterToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ImportDirectorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ReconcilationToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ShareHolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplicationMoneyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsOfShareCapitalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TANEWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents IntangibleAssetsExtendedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tmr_Registration As System.Windows.Forms.Timer
  Friend WithEvents bkw_Registration As System.ComponentModel.BackgroundWorker
  Friend WithEvents tmr_Exit As System.Windows.Forms.Timer
  Friend WithEvents tmr_Refresh As System.Windows.Forms.Timer
  Friend WithEvents bkw_Refresh As System.ComponentModel.BackgroundWorker
  Friend WithEvents OpenTicketToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TicketStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  ''' <summary>
  ''' Like the menu items, these bar and button fields have no behaviour until a handler subscribes
  ''' to their events.
  ''' </summary>
  Friend WithEvents VBubbleBar1 As FormContCS.vBubbleBar
  Friend WithEvents btn_Viewer As FormContCS.vButton
  Friend WithEvents btn_TicketStatus As FormContCS.vButton
  Friend WithEvents btn_Excel As FormContCS.vButton
  Friend WithEvents btn_Word As FormContCS.vButton
  Friend WithEvents btn_Calc As FormContCS.vButton
  Friend WithEvents btn_OpnTkt As FormContCS.vButton
  Friend WithEvents Column1 As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents ICSIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JAVAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_WhatsNew As FormContCS.vButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImportDataFromPreviousYearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PyTimer As System.Windows.Forms.Timer
    Friend WithEvents AllYearsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrevoiusYearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LastUsedCompany As System.Windows.Forms.ToolStripMenuItem

#Region "Variable Defintion"

    ''' <summary>
    ''' A DataSet holds its tables in memory with no live connection. Edits made to it reach a data
    ''' store only through an adapter's Update call.
    ''' </summary>
    Private ReportDataSet As DataSet
    Private _dataSetSecondary As DataSet

    ''' <summary>
    ''' A WebClient allows only one pending operation at a time. Starting a second transfer while
    ''' one is still running throws NotSupportedException.
    ''' </summary>
    Private _webClient As System.Net.WebClient

    ''' <summary>
    ''' A stream field keeps its resource open until Close or Dispose is called on it. A field left
    ''' assigned afterwards still points to the closed stream, and Read or Write on it then throws
    ''' ObjectDisposedException.
    ''' </summary>
    Private _downloadStream As System.IO.Stream

    Private _fileStream As System.IO.FileStream

    Private _downloadProgress As Integer

    ''' <summary>
    ''' This field is Public, so code outside the class can read or replace the list. ArrayList
    ''' stores items as Object, so values read back need a cast such as CStr or DirectCast, and a
    ''' wrong cast fails at run time rather than at compile time.
    ''' </summary>
    Public ar_Cd As ArrayList

    ''' <summary>
    ''' The list stays Nothing until it is created. Calling Add, or looping over it with For Each,
    ''' before that throws NullReferenceException.
    ''' </summary>
    Private Extensions As List(Of IExtension)

    ''' <summary>
    ''' Hashtable keys must be unique and not Nothing. Add with an existing key throws
    ''' ArgumentException, while table(key) = value replaces the old value, and reading a missing
    ''' key returns Nothing instead of throwing.
    ''' </summary>
    Private _seenKeys As Hashtable
    Private _fieldIndexes As ArrayList

    ''' <summary>
    ''' Nullable(Of Date) separates "no activity recorded yet" from any real date. HasValue is False
    ''' until a date is assigned, and reading Value before then throws InvalidOperationException.
    ''' </summary>
    Private _lastActivity As Nullable(Of Date)

    ''' <summary>
    ''' This field is Public, so other classes can reach the docking panel through a reference to
    ''' this form.
    ''' </summary>
    Public DockManager As WeifenLuo.WinFormsUI.Docking.DockPanel

    Private _dataSet As DataSet

    ''' <summary>
    ''' The test-instance object stays Nothing until it is created, so any use of it has to come
    ''' after that assignment or check for Nothing first.
    ''' </summary>
    Private _validationRun As Aucent.MAX.AXE.XBRLParser.TestInstance.TestInstance

    ''' <summary>
    ''' These three tables follow the same key rules as _seenKeys: duplicate keys fail with Add but
    ''' are overwritten through the indexer, and a missing key reads as Nothing.
    ''' </summary>
    Private _settingsTable As Hashtable
    Private _lookupTable As Hashtable
    Private _auditTable As Hashtable
#End Region

End Class
