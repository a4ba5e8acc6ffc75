Partial Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_TagTrial))
        Dim WebBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebBalloonToolTip3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebBalloonToolTip4 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bkw_FillTree = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFootNoteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFootNoteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFootNoteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefineCalculationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFootNoteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFootNoteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFootNoteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeforeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteElementToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNoteNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveNoteNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkScheduleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveSchduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSplittedEntriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateSplittedEntriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnterClosingStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateGroupLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandAllToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchInTaxonomyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmr_Sync = New System.Windows.Forms.Timer(Me._components)
        Me.bkw_Sync = New System.ComponentModel.BackgroundWorker()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.btn_Import = New System.Windows.Forms.Button()
        Me.btn_ClosinAmount = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_LvlOfRounding = New WebControl.WebCombo()
        Me.btn_ShowUntagged = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btn_Refresh = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PeriodCombo = New WebControl.WebCombo()
        Me.cmb_Year = New WebControl.WebCombo()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tgv_Tally = New AdvancedDataGridView.TreeGridView()
        Me.TName = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Glcode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TBalanceType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TBlOrPl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.ElementName = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Notes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Year1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Year2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DispName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_Cstm = New System.Windows.Forms.Button()
        Me.btn_ref = New System.Windows.Forms.Button()
        Me.btn_Voucher = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.lbl_Message = New System.Windows.Forms.Label()
        Me.btn_sync = New System.Windows.Forms.Button()
        Me.btn_AutoTag = New System.Windows.Forms.Button()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.CName = New AdvancedDataGridView.TreeGridColumn()
        Me.TagWeight = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.GradientPanel1.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.tgv_Tally, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bkw_FillTree
        '
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ReplaceToolStripMenuItem, Me.AddFootNoteToolStripMenuItem2, Me.EditFootNoteToolStripMenuItem2, Me.RemoveFootNoteToolStripMenuItem2})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(156, 114)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AddToolStripMenuItem.Text = "Map"
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace Element"
        '
        'AddFootNoteToolStripMenuItem2
        '
        Me.AddFootNoteToolStripMenuItem2.Name = "AddFootNoteToolStripMenuItem2"
        Me.AddFootNoteToolStripMenuItem2.Size = New System.Drawing.Size(155, 22)
        Me.AddFootNoteToolStripMenuItem2.Text = "Add FootNote"
        '
        'EditFootNoteToolStripMenuItem2
        '
        Me.EditFootNoteToolStripMenuItem2.Name = "EditFootNoteToolStripMenuItem2"
        Me.EditFootNoteToolStripMenuItem2.Size = New System.Drawing.Size(155, 22)
        Me.EditFootNoteToolStripMenuItem2.Text = "Edit FootNote"
        '
        'RemoveFootNoteToolStripMenuItem2
        '
        Me.RemoveFootNoteToolStripMenuItem2.Name = "RemoveFootNoteToolStripMenuItem2"
        Me.RemoveFootNoteToolStripMenuItem2.Size = New System.Drawing.Size(155, 22)
        Me.RemoveFootNoteToolStripMenuItem2.Text = "Remove FootNote"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.DefineCalculationToolStripMenuItem, Me.ViewDetailsToolStripMenuItem, Me.AddFootNoteToolStripMenuItem1, Me.EditFootNoteToolStripMenuItem1, Me.RemoveFootNoteToolStripMenuItem1, Me.ExportToolStripMenuItem, Me.LinkElementToolStripMenuItem, Me.RemoveLinkToolStripMenuItem, Me.LinkScheduleToolStripMenuItem, Me.RemoveScheduleToolStripMenuItem, Me.AddElementToolStripMenuItem, Me.DeleteElementToolStripMenuItem1, Me.AddNoteNoToolStripMenuItem, Me.RemoveNoteNoToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(261, 330)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(260, 22)
        Me.ToolStripMenuItem1.Text = "Change"
        '
        'DefineCalculationToolStripMenuItem
        '
        Me.DefineCalculationToolStripMenuItem.Name = "DefineCalculationToolStripMenuItem"
        Me.DefineCalculationToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.DefineCalculationToolStripMenuItem.Text = "Define Calculation"
        Me.DefineCalculationToolStripMenuItem.Visible = False
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "View Details"
        '
        'AddFootNoteToolStripMenuItem1
        '
        Me.AddFootNoteToolStripMenuItem1.Name = "AddFootNoteToolStripMenuItem1"
        Me.AddFootNoteToolStripMenuItem1.Size = New System.Drawing.Size(260, 22)
        Me.AddFootNoteToolStripMenuItem1.Text = "Add FootNote"
        '
        'EditFootNoteToolStripMenuItem1
        '
        Me.EditFootNoteToolStripMenuItem1.Name = "EditFootNoteToolStripMenuItem1"
        Me.EditFootNoteToolStripMenuItem1.Size = New System.Drawing.Size(260, 22)
        Me.EditFootNoteToolStripMenuItem1.Text = "Edit FootNote"
        '
        'RemoveFootNoteToolStripMenuItem1
        '
        Me.RemoveFootNoteToolStripMenuItem1.Name = "RemoveFootNoteToolStripMenuItem1"
        Me.RemoveFootNoteToolStripMenuItem1.Size = New System.Drawing.Size(260, 22)
        Me.RemoveFootNoteToolStripMenuItem1.Text = "Remove FootNote"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.ExportToolStripMenuItem.Text = "Export"
        Me.ExportToolStripMenuItem.Visible = False
        '
        'LinkElementToolStripMenuItem
        '
        Me.LinkElementToolStripMenuItem.Name = "LinkElementToolStripMenuItem"
        Me.LinkElementToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.LinkElementToolStripMenuItem.Text = "Link Element"
        Me.LinkElementToolStripMenuItem.Visible = False
        '
        'RemoveLinkToolStripMenuItem
        '
        Me.RemoveLinkToolStripMenuItem.Name = "RemoveLinkToolStripMenuItem"
        Me.RemoveLinkToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.RemoveLinkToolStripMenuItem.Text = "Remove Link"
        Me.RemoveLinkToolStripMenuItem.Visible = False
        '
        'LinkScheduleToolStripMenuItem
        '
        Me.LinkScheduleToolStripMenuItem.Name = "LinkScheduleToolStripMenuItem"
        Me.LinkScheduleToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.LinkScheduleToolStripMenuItem.Text = "Link Schedule"
        Me.LinkScheduleToolStripMenuItem.Visible = False
        '
        'RemoveScheduleToolStripMenuItem
        '
        Me.RemoveScheduleToolStripMenuItem.Name = "RemoveScheduleToolStripMenuItem"
        Me.RemoveScheduleToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.RemoveScheduleToolStripMenuItem.Text = "Remove Schedule"
        Me.RemoveScheduleToolStripMenuItem.Visible = False
        '
        'AddElementToolStripMenuItem
        '
        Me.AddElementToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AfterToolStripMenuItem, Me.BeforeToolStripMenuItem, Me.ChildToolStripMenuItem})
        Me.AddElementToolStripMenuItem.Name = "AddElementToolStripMenuItem"
        Me.AddElementToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.AddElementToolStripMenuItem.Text = "Add Element "
        '
        'AfterToolStripMenuItem
        '
        Me.AfterToolStripMenuItem.Name = "AfterToolStripMenuItem"
        Me.AfterToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.AfterToolStripMenuItem.Text = "After"
        '
        'BeforeToolStripMenuItem
        '
        Me.BeforeToolStripMenuItem.Name = "BeforeToolStripMenuItem"
        Me.BeforeToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.BeforeToolStripMenuItem.Text = "Before"
        '
        'ChildToolStripMenuItem
        '
        Me.ChildToolStripMenuItem.Name = "ChildToolStripMenuItem"
        Me.ChildToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.ChildToolStripMenuItem.Text = "Child"
        '
        'DeleteElementToolStripMenuItem1
        '
        Me.DeleteElementToolStripMenuItem1.Name = "DeleteElementToolStripMenuItem1"
        Me.DeleteElementToolStripMenuItem1.Size = New System.Drawing.Size(260, 22)
        Me.DeleteElementToolStripMenuItem1.Text = "Delete Element"
        '
        'AddNoteNoToolStripMenuItem
        '
        Me.AddNoteNoToolStripMenuItem.Name = "AddNoteNoToolStripMenuItem"
        Me.AddNoteNoToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.AddNoteNoToolStripMenuItem.Text = "Add Note No"
        '
        'RemoveNoteNoToolStripMenuItem
        '
        Me.RemoveNoteNoToolStripMenuItem.Name = "RemoveNoteNoToolStripMenuItem"
        Me.RemoveNoteNoToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.RemoveNoteNoToolStripMenuItem.Text = "Remove Note No"
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ExpandAllToolStripMenuItem, Me.AddFootNoteToolStripMenuItem, Me.EditFootNoteToolStripMenuItem, Me.RemoveFootNoteToolStripMenuItem, Me.ExportToolStripMenuItem1, Me.ToolStripMenuItem8, Me.LinkScheduleToolStripMenuItem1, Me.RemoveSchduleToolStripMenuItem, Me.DeleteElementToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(261, 312)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(260, 22)
        Me.ToolStripMenuItem3.Text = "Define Calculation"
        Me.ToolStripMenuItem3.Visible = False
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand All"
        '
        'AddFootNoteToolStripMenuItem
        '
        Me.AddFootNoteToolStripMenuItem.Name = "AddFootNoteToolStripMenuItem"
        Me.AddFootNoteToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.AddFootNoteToolStripMenuItem.Text = "Add FootNote"
        '
        'EditFootNoteToolStripMenuItem
        '
        Me.EditFootNoteToolStripMenuItem.Name = "EditFootNoteToolStripMenuItem"
        Me.EditFootNoteToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.EditFootNoteToolStripMenuItem.Text = "Edit FootNote"
        '
        'RemoveFootNoteToolStripMenuItem
        '
        Me.RemoveFootNoteToolStripMenuItem.Name = "RemoveFootNoteToolStripMenuItem"
        Me.RemoveFootNoteToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.RemoveFootNoteToolStripMenuItem.Text = "Remove FootNote"
        '
        'ExportToolStripMenuItem1
        '
        Me.ExportToolStripMenuItem1.Name = "ExportToolStripMenuItem1"
        Me.ExportToolStripMenuItem1.Size = New System.Drawing.Size(260, 22)
        Me.ExportToolStripMenuItem1.Text = "Export"
        Me.ExportToolStripMenuItem1.Visible = False
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(260, 22)
        Me.ToolStripMenuItem8.Text = "Remove Link"
        '
        'LinkScheduleToolStripMenuItem1
        '
        Me.LinkScheduleToolStripMenuItem1.Name = "LinkScheduleToolStripMenuItem1"
        Me.LinkScheduleToolStripMenuItem1.Size = New System.Drawing.Size(260, 22)
        Me.LinkScheduleToolStripMenuItem1.Text = "Link Schedule"
        Me.LinkScheduleToolStripMenuItem1.Visible = False
        '
        'RemoveSchduleToolStripMenuItem
        '
        Me.RemoveSchduleToolStripMenuItem.Name = "RemoveSchduleToolStripMenuItem"
        Me.RemoveSchduleToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.RemoveSchduleToolStripMenuItem.Text = "Remove Schedule"
        Me.RemoveSchduleToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem7})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(260, 22)
        Me.ToolStripMenuItem2.Text = "Add Element "
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(104, 22)
        Me.ToolStripMenuItem4.Text = "After"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(104, 22)
        Me.ToolStripMenuItem5.Text = "Before"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(104, 22)
        Me.ToolStripMenuItem7.Text = "Child"
        '
        'DeleteElementToolStripMenuItem
        '
        Me.DeleteElementToolStripMenuItem.Name = "DeleteElementToolStripMenuItem"
        Me.DeleteElementToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.DeleteElementToolStripMenuItem.Text = "Delete Element"
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6, Me.DeleteSplittedEntriesToolStripMenuItem, Me.UpdateSplittedEntriesToolStripMenuItem, Me.EnterClosingStockToolStripMenuItem, Me.CreateGroupLedgerToolStripMenuItem, Me.ExpandAllToolStripMenuItem1, Me.SearchInTaxonomyToolStripMenuItem})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(237, 158)
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(236, 22)
        Me.ToolStripMenuItem6.Text = "Split TrialBalance Entries"
        '
        'DeleteSplittedEntriesToolStripMenuItem
        '
        Me.DeleteSplittedEntriesToolStripMenuItem.Name = "DeleteSplittedEntriesToolStripMenuItem"
        Me.DeleteSplittedEntriesToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.DeleteSplittedEntriesToolStripMenuItem.Text = "Delete Splitted entries"
        '
        'UpdateSplittedEntriesToolStripMenuItem
        '
        Me.UpdateSplittedEntriesToolStripMenuItem.Name = "UpdateSplittedEntriesToolStripMenuItem"
        Me.UpdateSplittedEntriesToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.UpdateSplittedEntriesToolStripMenuItem.Text = "Update Splitted entries"
        '
        'EnterClosingStockToolStripMenuItem
        '
        Me.EnterClosingStockToolStripMenuItem.Name = "EnterClosingStockToolStripMenuItem"
        Me.EnterClosingStockToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.EnterClosingStockToolStripMenuItem.Text = "Enter Closing Stock"
        '
        'CreateGroupLedgerToolStripMenuItem
        '
        Me.CreateGroupLedgerToolStripMenuItem.Name = "CreateGroupLedgerToolStripMenuItem"
        Me.CreateGroupLedgerToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.CreateGroupLedgerToolStripMenuItem.Text = "Create Group Ledger"
        '
        'ExpandAllToolStripMenuItem1
        '
        Me.ExpandAllToolStripMenuItem1.Name = "ExpandAllToolStripMenuItem1"
        Me.ExpandAllToolStripMenuItem1.Size = New System.Drawing.Size(236, 22)
        Me.ExpandAllToolStripMenuItem1.Text = "Expand All"
        '
        'SearchInTaxonomyToolStripMenuItem
        '
        Me.SearchInTaxonomyToolStripMenuItem.Name = "SearchInTaxonomyToolStripMenuItem"
        Me.SearchInTaxonomyToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SearchInTaxonomyToolStripMenuItem.Text = "Search in Taxonomy"
        '
        'tmr_Sync
        '
        Me.tmr_Sync.Interval = 1000
        '
        'bkw_Sync
        '
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Gray
        Me.GradientPanel1.ColorTransparency = 50.0!
        Me.GradientPanel1.Controls.Add(Me.SplitContainer3)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.GradientPanel1.CurveRadius = 20
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient = CType(resources.GetObject("GradientPanel1.Gradient"), WebControlCS.RegionControl.GradientColor)
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.GradientOffset = 23.0!
        Me.GradientPanel1.Location = New System.Drawing.Point(3, 3)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(1770, 835)
        Me.GradientPanel1.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.btn_Import)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btn_ClosinAmount)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cmb_LvlOfRounding)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btn_ShowUntagged)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Button3)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btn_Refresh)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Button2)
        Me.SplitContainer3.Panel1.Controls.Add(Me.PeriodCombo)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cmb_Year)
        Me.SplitContainer3.Panel1.Controls.Add(Me.WebCombo1)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer3.Size = New System.Drawing.Size(1770, 835)
        Me.SplitContainer3.SplitterDistance = 112
        Me.SplitContainer3.TabIndex = 521
        '
        'btn_Import
        '
        Me.btn_Import.Location = New System.Drawing.Point(1025, 24)
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Size = New System.Drawing.Size(85, 26)
        Me.btn_Import.TabIndex = 182
        Me.btn_Import.Text = "Re&Import"
        Me.btn_Import.UseVisualStyleBackColor = True
        Me.btn_Import.Visible = False
        '
        'btn_ClosinAmount
        '
        Me.btn_ClosinAmount.Location = New System.Drawing.Point(1531, 24)
        Me.btn_ClosinAmount.Name = "btn_ClosinAmount"
        Me.btn_ClosinAmount.Size = New System.Drawing.Size(97, 26)
        Me.btn_ClosinAmount.TabIndex = 181
        Me.btn_ClosinAmount.Text = "&Closing Stock"
        Me.btn_ClosinAmount.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 17)
        Me.Label4.TabIndex = 180
        Me.Label4.Text = "Rounding Level"
        '
        'cmb_LvlOfRounding
        '
        Me.cmb_LvlOfRounding.BackColor = System.Drawing.Color.Aquamarine
        WebBalloonToolTip1.BackColor = CType(0, Long)
        WebBalloonToolTip1.Centered = False
        WebBalloonToolTip1.DelayTime = 500
        WebBalloonToolTip1.ForeColor = CType(0, Long)
        WebBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.None
        WebBalloonToolTip1.PopupOnDemand = False
        WebBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        WebBalloonToolTip1.TipFont = Nothing
        WebBalloonToolTip1.TipText = Nothing
        WebBalloonToolTip1.Title = Nothing
        WebBalloonToolTip1.VisibleTime = 2000
        Me.cmb_LvlOfRounding.BaloonToolTip = WebBalloonToolTip1
        Me.cmb_LvlOfRounding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LvlOfRounding.EnterColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmb_LvlOfRounding.EnterForeColor = System.Drawing.SystemColors.ControlText
        Me.cmb_LvlOfRounding.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmb_LvlOfRounding.FormattingEnabled = True
        Me.cmb_LvlOfRounding.Items.AddRange(New Object() {"None", "Actual", "Units ", "Hundreds", "Thousands", "Lakhs", "Crores", "Millions"})
        Me.cmb_LvlOfRounding.LeaveColor = System.Drawing.Color.Aquamarine
        Me.cmb_LvlOfRounding.LeaveForeColor = System.Drawing.SystemColors.ControlText
        Me.cmb_LvlOfRounding.Location = New System.Drawing.Point(137, 10)
        Me.cmb_LvlOfRounding.Name = "cmb_LvlOfRounding"
        Me.cmb_LvlOfRounding.Size = New System.Drawing.Size(119, 21)
        Me.cmb_LvlOfRounding.TabIndex = 179
        Me.cmb_LvlOfRounding.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'btn_ShowUntagged
        '
        Me.btn_ShowUntagged.Location = New System.Drawing.Point(1389, 24)
        Me.btn_ShowUntagged.Name = "btn_ShowUntagged"
        Me.btn_ShowUntagged.Size = New System.Drawing.Size(136, 26)
        Me.btn_ShowUntagged.TabIndex = 176
        Me.btn_ShowUntagged.Text = "S&how All Elements"
        Me.btn_ShowUntagged.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = Global.BSXBRL.My.Resources.Resources.close_1
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.Location = New System.Drawing.Point(639, 24)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(74, 26)
        Me.Button3.TabIndex = 107
        Me.Button3.Text = "Clear"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'btn_Refresh
        '
        Me.btn_Refresh.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Refresh.Location = New System.Drawing.Point(1664, 24)
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(82, 26)
        Me.btn_Refresh.TabIndex = 172
        Me.btn_Refresh.Text = "&Refresh"
        Me.btn_Refresh.UseVisualStyleBackColor = True
        Me.btn_Refresh.Visible = False
        '
        'Button2
        '
        Me.Button2.Image = Global.BSXBRL.My.Resources.Resources.Import
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.Location = New System.Drawing.Point(768, 24)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(79, 26)
        Me.Button2.TabIndex = 108
        Me.Button2.Text = "Source"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PeriodCombo
        '
        Me.PeriodCombo.BackColor = System.Drawing.Color.Aquamarine
        WebBalloonToolTip2.BackColor = CType(0, Long)
        WebBalloonToolTip2.Centered = False
        WebBalloonToolTip2.DelayTime = 500
        WebBalloonToolTip2.ForeColor = CType(0, Long)
        WebBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.None
        WebBalloonToolTip2.PopupOnDemand = False
        WebBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        WebBalloonToolTip2.TipFont = Nothing
        WebBalloonToolTip2.TipText = Nothing
        WebBalloonToolTip2.Title = Nothing
        WebBalloonToolTip2.VisibleTime = 2000
        Me.PeriodCombo.BaloonToolTip = WebBalloonToolTip2
        Me.PeriodCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PeriodCombo.EnterColor = System.Drawing.SystemColors.ControlLightLight
        Me.PeriodCombo.EnterForeColor = System.Drawing.SystemColors.ControlText
        Me.PeriodCombo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PeriodCombo.FormattingEnabled = True
        Me.PeriodCombo.Items.AddRange(New Object() {"Current", "Previous"})
        Me.PeriodCombo.LeaveColor = System.Drawing.Color.Aquamarine
        Me.PeriodCombo.LeaveForeColor = System.Drawing.SystemColors.ControlText
        Me.PeriodCombo.Location = New System.Drawing.Point(506, 37)
        Me.PeriodCombo.Name = "cmb_PrdAls"
        Me.PeriodCombo.Size = New System.Drawing.Size(112, 21)
        Me.PeriodCombo.TabIndex = 170
        Me.PeriodCombo.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'cmb_Year
        '
        Me.cmb_Year.BackColor = System.Drawing.Color.Aquamarine
        WebBalloonToolTip3.BackColor = CType(0, Long)
        WebBalloonToolTip3.Centered = False
        WebBalloonToolTip3.DelayTime = 500
        WebBalloonToolTip3.ForeColor = CType(0, Long)
        WebBalloonToolTip3.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.None
        WebBalloonToolTip3.PopupOnDemand = False
        WebBalloonToolTip3.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        WebBalloonToolTip3.TipFont = Nothing
        WebBalloonToolTip3.TipText = Nothing
        WebBalloonToolTip3.Title = Nothing
        WebBalloonToolTip3.VisibleTime = 2000
        Me.cmb_Year.BaloonToolTip = WebBalloonToolTip3
        Me.cmb_Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Year.EnterColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmb_Year.EnterForeColor = System.Drawing.SystemColors.ControlText
        Me.cmb_Year.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmb_Year.FormattingEnabled = True
        Me.cmb_Year.Items.AddRange(New Object() {"Current", "Previous"})
        Me.cmb_Year.LeaveColor = System.Drawing.Color.Aquamarine
        Me.cmb_Year.LeaveForeColor = System.Drawing.SystemColors.ControlText
        Me.cmb_Year.Location = New System.Drawing.Point(506, 10)
        Me.cmb_Year.Name = "cmb_Year"
        Me.cmb_Year.Size = New System.Drawing.Size(112, 21)
        Me.cmb_Year.TabIndex = 168
        Me.cmb_Year.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.Color.Aquamarine
        WebBalloonToolTip4.BackColor = CType(0, Long)
        WebBalloonToolTip4.Centered = False
        WebBalloonToolTip4.DelayTime = 500
        WebBalloonToolTip4.ForeColor = CType(0, Long)
        WebBalloonToolTip4.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.None
        WebBalloonToolTip4.PopupOnDemand = False
        WebBalloonToolTip4.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        WebBalloonToolTip4.TipFont = Nothing
        WebBalloonToolTip4.TipText = Nothing
        WebBalloonToolTip4.Title = Nothing
        WebBalloonToolTip4.VisibleTime = 2000
        Me.WebCombo1.BaloonToolTip = WebBalloonToolTip4
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.EnterColor = System.Drawing.SystemColors.ControlLightLight
        Me.WebCombo1.EnterForeColor = System.Drawing.SystemColors.ControlText
        Me.WebCombo1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.Items.AddRange(New Object() {"Mapped", "Unmapped", "All"})
        Me.WebCombo1.LeaveColor = System.Drawing.Color.Aquamarine
        Me.WebCombo1.LeaveForeColor = System.Drawing.SystemColors.ControlText
        Me.WebCombo1.Location = New System.Drawing.Point(1281, 25)
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(94, 21)
        Me.WebCombo1.TabIndex = 114
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Cstm)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_ref)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Voucher)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Close)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_Message)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_sync)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_AutoTag)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Print)
        Me.SplitContainer2.Size = New System.Drawing.Size(1770, 718)
        Me.SplitContainer2.SplitterDistance = 614
        Me.SplitContainer2.TabIndex = 183
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tgv_Tally)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tgv_Taxonomy)
        Me.SplitContainer1.Size = New System.Drawing.Size(1770, 614)
        Me.SplitContainer1.SplitterDistance = 663
        Me.SplitContainer1.TabIndex = 0
        '
        'tgv_Tally
        '
        Me.tgv_Tally.AllowUserToAddRows = False
        Me.tgv_Tally.AllowUserToOrderColumns = False
        Me.tgv_Tally.AllowUserToResizeRows = False
        Me.tgv_Tally.ChangeEscape = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgv_Tally.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.tgv_Tally.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.tgv_Tally.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TName, Me.clm_Glcode, Me.TBalanceType, Me.TAmount, Me.TBlOrPl, Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.tgv_Tally.DataColumns = Nothing
        Me.tgv_Tally.DataColumnsTable = Nothing
        Me.tgv_Tally.DataConnection = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.tgv_Tally.DefaultCellStyle = DataGridViewCellStyle2
        Me.tgv_Tally.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Tally.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Tally.ImageList = Nothing
        Me.tgv_Tally.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Tally.Name = "tgv_Tally"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgv_Tally.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.tgv_Tally.RowHeadersVisible = False
        Me.tgv_Tally.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.tgv_Tally.Size = New System.Drawing.Size(663, 614)
        Me.tgv_Tally.TabIndex = 319
        '
        'TName
        '
        Me.TName.DefaultNodeImage = Nothing
        Me.TName.HeaderText = "Name"
        Me.TName.Name = "TName"
        Me.TName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TName.Width = 170
        '
        'clm_Glcode
        '
        Me.clm_Glcode.HeaderText = "ID"
        Me.clm_Glcode.Name = "clm_Glcode"
        Me.clm_Glcode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Glcode.Width = 60
        '
        'TBalanceType
        '
        Me.TBalanceType.HeaderText = "Dr/Cr"
        Me.TBalanceType.Name = "TBalanceType"
        Me.TBalanceType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TBalanceType.Width = 50
        '
        'TAmount
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.TAmount.DefaultCellStyle = DataGridViewCellStyle4
        Me.TAmount.HeaderText = "Amount"
        Me.TAmount.Name = "TAmount"
        Me.TAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TBlOrPl
        '
        Me.TBlOrPl.HeaderText = "PnORBL"
        Me.TBlOrPl.Name = "TBlOrPl"
        Me.TBlOrPl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TBlOrPl.Visible = False
        Me.TBlOrPl.Width = 50
        '
        'Column1
        '
        Me.Column1.HeaderText = "Dr/Cr"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 50
        '
        'Column2
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column2.HeaderText = "Amount"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.HeaderText = "Dr/Cr"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 30
        '
        'Column4
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column4.HeaderText = "RefNo"
        Me.Column4.Name = "Column4"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowDrop = True
        Me.tgv_Taxonomy.AllowUserToAddRows = False
        Me.tgv_Taxonomy.AllowUserToOrderColumns = False
        Me.tgv_Taxonomy.AllowUserToResizeRows = False
        Me.tgv_Taxonomy.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.tgv_Taxonomy.ChangeEscape = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgv_Taxonomy.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.tgv_Taxonomy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ElementName, Me.clm_Notes, Me.Year1, Me.Year2, Me.LabelName, Me.DispName})
        Me.tgv_Taxonomy.DataColumns = Nothing
        Me.tgv_Taxonomy.DataColumnsTable = Nothing
        Me.tgv_Taxonomy.DataConnection = Nothing
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.tgv_Taxonomy.DefaultCellStyle = DataGridViewCellStyle8
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Taxonomy.ImageList = Nothing
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.MultiSelect = False
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgv_Taxonomy.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.tgv_Taxonomy.RowHeadersVisible = False
        Me.tgv_Taxonomy.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(1103, 614)
        Me.tgv_Taxonomy.TabIndex = 320
        '
        'ElementName
        '
        Me.ElementName.DefaultNodeImage = Nothing
        Me.ElementName.HeaderText = "Element"
        Me.ElementName.Name = "ElementName"
        Me.ElementName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ElementName.Width = 160
        '
        'clm_Notes
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.clm_Notes.DefaultCellStyle = DataGridViewCellStyle10
        Me.clm_Notes.HeaderText = "NoteNo"
        Me.clm_Notes.Name = "clm_Notes"
        Me.clm_Notes.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Notes.Width = 60
        '
        'Year1
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Year1.DefaultCellStyle = DataGridViewCellStyle11
        Me.Year1.HeaderText = "Current"
        Me.Year1.Name = "Year1"
        Me.Year1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Year2
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Year2.DefaultCellStyle = DataGridViewCellStyle12
        Me.Year2.HeaderText = "Previous"
        Me.Year2.Name = "Year2"
        Me.Year2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LabelName
        '
        Me.LabelName.HeaderText = "LabelNm"
        Me.LabelName.Name = "LabelName"
        Me.LabelName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LabelName.Visible = False
        '
        'DispName
        '
        Me.DispName.HeaderText = "DispNm"
        Me.DispName.Name = "DispName"
        Me.DispName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DispName.Visible = False
        '
        'btn_Cstm
        '
        Me.btn_Cstm.Location = New System.Drawing.Point(1597, 1)
        Me.btn_Cstm.Name = "btn_Cstm"
        Me.btn_Cstm.Size = New System.Drawing.Size(29, 26)
        Me.btn_Cstm.TabIndex = 122
        Me.btn_Cstm.Text = "&T"
        Me.btn_Cstm.UseVisualStyleBackColor = True
        '
        'btn_ref
        '
        Me.btn_ref.Location = New System.Drawing.Point(1296, 75)
        Me.btn_ref.Name = "btn_ref"
        Me.btn_ref.Size = New System.Drawing.Size(110, 26)
        Me.btn_ref.TabIndex = 121
        Me.btn_ref.Text = "Save Schedule"
        Me.btn_ref.UseVisualStyleBackColor = True
        '
        'btn_Voucher
        '
        Me.btn_Voucher.Image = Global.BSXBRL.My.Resources.Resources.save1
        Me.btn_Voucher.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Voucher.Location = New System.Drawing.Point(415, 1)
        Me.btn_Voucher.Name = "btn_Voucher"
        Me.btn_Voucher.Size = New System.Drawing.Size(88, 26)
        Me.btn_Voucher.TabIndex = 119
        Me.btn_Voucher.Text = "S&ave"
        Me.btn_Voucher.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Image = Global.BSXBRL.My.Resources.Resources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Close.Location = New System.Drawing.Point(512, 1)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(85, 26)
        Me.btn_Close.TabIndex = 118
        Me.btn_Close.Text = "C&lose"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'lbl_Message
        '
        Me.lbl_Message.AutoSize = True
        Me.lbl_Message.Font = New System.Drawing.Font("Trebuchet MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Message.Location = New System.Drawing.Point(1106, 78)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(0, 17)
        Me.lbl_Message.TabIndex = 117
        '
        'btn_sync
        '
        Me.btn_sync.Location = New System.Drawing.Point(1170, 75)
        Me.btn_sync.Name = "btn_sync"
        Me.btn_sync.Size = New System.Drawing.Size(117, 24)
        Me.btn_sync.TabIndex = 116
        Me.btn_sync.Text = "Sync Schedule"
        Me.btn_sync.UseVisualStyleBackColor = True
        Me.btn_sync.Visible = False
        '
        'btn_AutoTag
        '
        Me.btn_AutoTag.Location = New System.Drawing.Point(1289, 1)
        Me.btn_AutoTag.Name = "btn_AutoTag"
        Me.btn_AutoTag.Size = New System.Drawing.Size(84, 26)
        Me.btn_AutoTag.TabIndex = 115
        Me.btn_AutoTag.Text = "&Auto Tag"
        Me.btn_AutoTag.UseVisualStyleBackColor = True
        Me.btn_AutoTag.Visible = False
        '
        'btn_Print
        '
        Me.btn_Print.Image = Global.BSXBRL.My.Resources.Resources.edit
        Me.btn_Print.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Print.Location = New System.Drawing.Point(745, 1)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(86, 26)
        Me.btn_Print.TabIndex = 120
        Me.btn_Print.Text = "Pre&view"
        Me.btn_Print.UseVisualStyleBackColor = True
        Me.btn_Print.Visible = False
        '
        'CName
        '
        Me.CName.DefaultNodeImage = Nothing
        Me.CName.HeaderText = "ElementName"
        Me.CName.Name = "CName"
        Me.CName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TagWeight
        '
        Me.TagWeight.HeaderText = "PercentageUsed"
        Me.TagWeight.Name = "TagWeight"
        Me.TagWeight.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(260, 22)
        Me.ToolStripMenuItem9.Text = "Add Note No"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(260, 22)
        Me.ToolStripMenuItem10.Text = "Remove Note No"
        '
        'frm_TagTrial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1776, 841)
        Me.Controls.Add(Me.GradientPanel1)
        Me.ControlBox = False
        Me.Name = "frm_TagTrial"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "frm_TagTrial"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.GradientPanel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.tgv_Tally, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bkw_FillTree As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFootNoteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditFootNoteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFootNoteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefineCalculationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFootNoteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditFootNoteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFootNoteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkElementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveLinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkScheduleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveScheduleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddElementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BeforeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteElementToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNoteNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveNoteNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFootNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditFootNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFootNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkScheduleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveSchduleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteElementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSplittedEntriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateSplittedEntriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnterClosingStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateGroupLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandAllToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchInTaxonomyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmr_Sync As System.Windows.Forms.Timer
    Friend WithEvents bkw_Sync As System.ComponentModel.BackgroundWorker
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Private WithEvents btn_Import As System.Windows.Forms.Button
    Friend WithEvents btn_ClosinAmount As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_ShowUntagged As System.Windows.Forms.Button
    Private WithEvents Button3 As System.Windows.Forms.Button
    Private WithEvents btn_Refresh As System.Windows.Forms.Button
    Private WithEvents Button2 As System.Windows.Forms.Button
    Private WithEvents PeriodCombo As WebControl.WebCombo
    Private WithEvents cmb_Year As WebControl.WebCombo
    Private WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tgv_Tally As AdvancedDataGridView.TreeGridView
    Friend WithEvents TName As AdvancedDataGridView.TreeGridColumn
    Private WithEvents clm_Glcode As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents TBalanceType As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents TAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents TBlOrPl As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tgv_Taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents ElementName As AdvancedDataGridView.TreeGridColumn
    Private WithEvents clm_Notes As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Year1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Year2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents LabelName As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DispName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Cstm As System.Windows.Forms.Button
    Private WithEvents btn_ref As System.Windows.Forms.Button
    Private WithEvents btn_Voucher As System.Windows.Forms.Button
    Private WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lbl_Message As System.Windows.Forms.Label
    Private WithEvents btn_sync As System.Windows.Forms.Button
    Friend WithEvents btn_AutoTag As System.Windows.Forms.Button
    Private WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents CName As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents TagWeight As DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem9 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As ToolStripMenuItem
End Class
