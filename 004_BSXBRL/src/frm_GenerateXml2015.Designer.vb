<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        YearOfOperationCheckBox = Chk_YrOfOp
        SrnCheckBox = chk_srn
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents tgv_Taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents Clm_name As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_Notes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clm_CurrentYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_PrevYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clm_LabelName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_DisplayName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CurrentYearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousYearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditFootNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CurrentYearToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousYearToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFootNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToLinkedCellToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkScheduleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveScheduleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNoteNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveNoteNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeSignToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bkw_FillTree As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFootNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToParentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveTaggingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lbl_Message As System.Windows.Forms.Label
    Friend WithEvents btn_Search As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_period As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents SrnCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents txt_Srn1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_Switch As System.Windows.Forms.Button
    Friend WithEvents txt_Py As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents bkw_load As System.ComponentModel.BackgroundWorker
    Friend WithEvents lbl_Monetory As System.Windows.Forms.Label

    Private _remoteServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer()
    Public ModelDataSet As System.Data.DataSet
    Public dt_SaveData As System.Data.DataTable
    Private _detailTable As System.Data.DataTable
    Private _isExpanded As Boolean = App.ManifestKeyHolder.GetInt(583152) <> 0
    Private _savePath As String = ""
    Private _conceptIndexes As System.Collections.Hashtable
    Private _scheduleNodes As System.Collections.ArrayList = New System.Collections.ArrayList()
    Public mdl_Voucher As System.Data.DataSet
    Public mdl_year As Decimal
    Private _voucherFilter As String = ""
    Private _selectedPeriod As String = ""
    Private _itemIndexes As System.Collections.Hashtable
    Private _accessConnection As OleDbConnection
    Private _accessCommand As OleDbCommand
    Private _accessAdapter As OleDbDataAdapter
    Private _connectionString As String = ""
    Private _dataSourcePath As String = ""
    Private _rowCounter As Integer = App.ManifestKeyHolder.GetInt(583156)
    Public dt_taxonomy As System.Data.DataTable
    Private _rowCount As Integer = App.ManifestKeyHolder.GetInt(583160)
    Private _columnCount As Integer = App.ManifestKeyHolder.GetInt(583164)
    Private _roundingLevel As Integer = App.ManifestKeyHolder.GetInt(583168)
    Private _taxonomyName As String = ""
    Public LinkScheduleNode As AdvancedDataGridView.TreeGridNode = Nothing
    Public LinkScheduleNodeWith As AdvancedDataGridView.TreeGridNode = Nothing
    Public AfRw As Integer = App.ManifestKeyHolder.GetInt(583172)
    Public AfCl As Integer = App.ManifestKeyHolder.GetInt(583176)
    Public LabelCol As Integer = App.ManifestKeyHolder.GetInt(583180)
    Public LvlOfRounding As Integer = App.ManifestKeyHolder.GetInt(583184)
    Public AutoFill As Boolean = App.ManifestKeyHolder.GetInt(583188) <> 0
    Private _addedNodes As System.Collections.ArrayList
    Private _removedNodes As System.Collections.ArrayList
    Private _sheetName As String = ""
    Private _workbookPath As String = ""
    Private _entityName As String = ""
    Private _entityCode As String = ""
    Private _periodEnd As String = ""
    Private _periodStart As String = ""
    Public Save_Flag As Boolean = App.ManifestKeyHolder.GetInt(583192) <> 0
    Public SaveWidFootNote_Flag As Boolean = App.ManifestKeyHolder.GetInt(583196) <> 0
    Public CurrYrFootNote As String = ""
    Public PrvYrFootNote As String = ""
    Private ReportRows As System.Collections.ArrayList
    Private CurrentRows As System.Collections.ArrayList
    Private EntityName As String = ""
    Private PeriodName As String = ""
    Private CategoryCode As String = ""
    Private VersionCode As String = App.ManifestDataHolder.GetString2(581715)
    Public typofcashflow As String = ""
    Public NatureOfReport As String = ""
    Private ClosureLabel As String = ""
    Private DeleteFlag As String = ""
    Private DocumentCode As String = App.ManifestDataHolder.GetString2(628506)
    Private DefaultCode As String = App.ManifestDataHolder.GetString2(628866)
    Private ReportDate As Object = App.ManifestDataHolder.GetString2(629224)
    Private StartLabel As String = App.ManifestDataHolder.GetString2(629630)
    Private EndLabel As String = App.ManifestDataHolder.GetString2(630008)
    Private NameLabel As String = App.ManifestDataHolder.GetString2(630392)
    Private TypeLabel As String = App.ManifestDataHolder.GetString2(630802)
    Private TitleLabel As String = App.ManifestDataHolder.GetString2(631166)
    Private CodeLabel As String = App.ManifestDataHolder.GetString2(631568)
    Private ContextLabel As String = App.ManifestDataHolder.GetString2(631990)
    Private _reportText As String = App.ManifestDataHolder.GetString2(107292)
    Private _errorNodes As System.Collections.ArrayList
    Private _columnList As System.Collections.ArrayList
    Private _xmlBuilder As System.Text.StringBuilder
    Private _expandedNodes As System.Collections.ArrayList
    Private _isDirty As Boolean = App.ManifestKeyHolder.GetInt(583200) <> 0
    Private _activeTab As Integer = App.ManifestKeyHolder.GetInt(583204)
    Private _filePrefix As String = ""
    Private _fileSuffix As String = ""

End Class
