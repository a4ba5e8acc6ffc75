Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Main))
        Me.CustomMenuUtilities = New System.Windows.Forms.MenuStripCustom()
        Me.MasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModifyCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IXBRLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesignationMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwitchTaxonomyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BSPLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRoupMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LedgerMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeriodMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NarrationMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocumentMasterToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FooterMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DirectorsReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfShareCapitalToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfShareCapitalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReconcilationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShareHolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApplicationMoneyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadTaxonomyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtherMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfEveryClassOfShareCapitalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfEveryClassOfDebentureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfDirectorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsRegardingAuditorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsPrincipalProductsAndServicesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnitMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnitSelectorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DirectorMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportDirectorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadSchemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WhetherTagsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PendingIssuesMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExTables = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TagNotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FixedAssetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TangibleAssetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntangibleAssetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TANEWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntangibleAssetsExtendedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionalDetailsOfTangibleAssetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinancialTaggingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotesTaggingToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesignReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotesTaggingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocumentMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportDesigningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemUtilities = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupAndRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadPatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportNewExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRestoreCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LiveUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProxySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MembershipNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtherSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepairDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenTicketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TicketStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportXmlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllYearsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrevoiusYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportDataFromPreviousYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefinitionMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickLinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MCAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICAIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICSIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JAVAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tuples = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileValidationUtilityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutUsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebeMCAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MsgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastUsedCompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.bkw_main = New System.ComponentModel.BackgroundWorker()
        Me.tmr_main = New System.Windows.Forms.Timer(Me._components)
        Me.tmr_update = New System.Windows.Forms.Timer(Me._components)
        Me.bkw_update = New System.ComponentModel.BackgroundWorker()
        Me.bkw_RunUpdate = New System.ComponentModel.BackgroundWorker()
        Me.bkw_FillTree = New System.ComponentModel.BackgroundWorker()
        Me.trv_Calculation = New AdvancedDataGridView.TreeGridView()
        Me.Column1 = New AdvancedDataGridView.TreeGridColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me._components)
        Me.bkw_SelectYear = New System.ComponentModel.BackgroundWorker()
        Me.tmr_Registration = New System.Windows.Forms.Timer(Me._components)
        Me.bkw_Registration = New System.ComponentModel.BackgroundWorker()
        Me.tmr_Exit = New System.Windows.Forms.Timer(Me._components)
        Me.tmr_Refresh = New System.Windows.Forms.Timer(Me._components)
        Me.bkw_Refresh = New System.ComponentModel.BackgroundWorker()
        Me.VBubbleBar1 = New FormContCS.vBubbleBar()
        Me.btn_Excel = New FormContCS.ButtonHoverCS()
        Me.btn_Word = New FormContCS.ButtonHoverCS()
        Me.btn_Viewer = New FormContCS.ButtonHoverCS()
        Me.btn_Calc = New FormContCS.ButtonHoverCS()
        Me.btn_OpnTkt = New FormContCS.ButtonHoverCS()
        Me.btn_WhatsNew = New FormContCS.ButtonHoverCS()
        Me.btn_TicketStatus = New FormContCS.ButtonHoverCS()
        Me.Tmr_PatchUpdate = New System.Windows.Forms.Timer(Me._components)
        Me.bkw_PatchUpdate = New System.ComponentModel.BackgroundWorker()
        Me.DockPanel1 = New WebDock.DockPanel()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tmr_Start = New System.Windows.Forms.Timer(Me._components)
        Me.FlowDiagram1 = New BSXBRL.FlowDiagram()
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.UpdateFlash1 = New BSXBRL.UpdateFlash()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.FlowDiagram21 = New BSXBRL.FlowDiagram3()
        Me.PyTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.CustomMenuUtilities.SuspendLayout()
        CType(Me.trv_Calculation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.VBubbleBar1.SuspendLayout()
        Me.WebGradientPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomMenuUtilities
        '
        Me.CustomMenuUtilities.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CustomMenuUtilities.ImageMarginGradientBegin = System.Drawing.SystemColors.Control
        Me.CustomMenuUtilities.ImageMarginGradientEnd = System.Drawing.Color.LightSteelBlue
        Me.CustomMenuUtilities.ImageMarginGradientMiddle = System.Drawing.Color.LightSteelBlue
        Me.CustomMenuUtilities.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MasterToolStripMenuItem, Me.TagToolStripMenuItem, Me.ExTables, Me.TableMenu, Me.TagNotesToolStripMenuItem, Me.FixedAssetsToolStripMenuItem, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.GenerateToolStripMenuItem, Me.ToolStripMenuItemUtilities, Me.Tuples, Me.FileValidationUtilityToolStripMenuItem, Me.ToolStripMenuVideo, Me.ToolStripMenuItemHelp, Me.AboutUsToolStripMenuItem, Me.WebeMCAToolStripMenuItem, Me.NewToolStripMenuItem, Me.LastUsedCompany})
        Me.CustomMenuUtilities.Location = New System.Drawing.Point(0, 0)
        Me.CustomMenuUtilities.MenuBorder = System.Drawing.SystemColors.Control
        Me.CustomMenuUtilities.MenuItemBorder = System.Drawing.SystemColors.Control
        Me.CustomMenuUtilities.MenuItemPressedGradientBegin = System.Drawing.Color.LightSteelBlue
        Me.CustomMenuUtilities.MenuItemPressedGradientEnd = System.Drawing.Color.LightSteelBlue
        Me.CustomMenuUtilities.MenuItemPressedGradientMiddle = System.Drawing.Color.LightSteelBlue
        Me.CustomMenuUtilities.MenuItemSelected = System.Drawing.SystemColors.Control
        Me.CustomMenuUtilities.MenuItemSelectedGradientBegin = System.Drawing.Color.AliceBlue
        Me.CustomMenuUtilities.MenuItemSelectedGradientEnd = System.Drawing.Color.LightSteelBlue
        Me.CustomMenuUtilities.MenuStripForeColor = System.Drawing.Color.LightSteelBlue
        Me.CustomMenuUtilities.MenuStripGradientBegin = System.Drawing.SystemColors.Control
        Me.CustomMenuUtilities.MenuStripGradientEnd = System.Drawing.Color.LightSteelBlue
        Me.CustomMenuUtilities.Name = "CustomMenuUtilities"
        Me.CustomMenuUtilities.Size = New System.Drawing.Size(1350, 24)
        Me.CustomMenuUtilities.TabIndex = 1
        Me.CustomMenuUtilities.Text = "Customize Your Menu"
        '
        'MasterToolStripMenuItem
        '
        Me.MasterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompanyMasterToolStripMenuItem, Me.IXBRLToolStripMenuItem, Me.DesignationMasterToolStripMenuItem, Me.ToolStripMenuItem2, Me.SwitchTaxonomyToolStripMenuItem, Me.ToolStripMenuItem1, Me.BSPLToolStripMenuItem, Me.PeriodMasterToolStripMenuItem, Me.ContextMasterToolStripMenuItem, Me.NarrationMasterToolStripMenuItem, Me.DocumentMasterToolStripMenuItem1, Me.FooterMasterToolStripMenuItem, Me.DirectorsReportToolStripMenuItem, Me.DetailsOfShareCapitalToolStripMenuItem1, Me.ChangeYearToolStripMenuItem, Me.LoadTaxonomyToolStripMenuItem, Me.OtherMasterToolStripMenuItem, Me.UnitMasterToolStripMenuItem, Me.UnitSelectorToolStripMenuItem, Me.LogOffToolStripMenuItem, Me.DirectorMasterToolStripMenuItem, Me.ImportDirectorToolStripMenuItem, Me.LoadSchemaToolStripMenuItem, Me.WhetherTagsToolStripMenuItem, Me.PendingIssuesMasterToolStripMenuItem})
        Me.MasterToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.MasterToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.MasterToolStripMenuItem.Name = "MasterToolStripMenuItem"
        Me.MasterToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.MasterToolStripMenuItem.Text = "Master"
        '
        'CompanyMasterToolStripMenuItem
        '
        Me.CompanyMasterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddCompanyToolStripMenuItem, Me.ModifyCompanyToolStripMenuItem})
        Me.CompanyMasterToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CompanyMasterToolStripMenuItem.Name = "CompanyMasterToolStripMenuItem"
        Me.CompanyMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.CompanyMasterToolStripMenuItem.Text = "Company Master"
        '
        'AddCompanyToolStripMenuItem
        '
        Me.AddCompanyToolStripMenuItem.Name = "AddCompanyToolStripMenuItem"
        Me.AddCompanyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AddCompanyToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.AddCompanyToolStripMenuItem.Text = "Add Company"
        '
        'ModifyCompanyToolStripMenuItem
        '
        Me.ModifyCompanyToolStripMenuItem.Name = "ModifyCompanyToolStripMenuItem"
        Me.ModifyCompanyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.ModifyCompanyToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ModifyCompanyToolStripMenuItem.Text = "Modify/Delete Company"
        '
        'IXBRLToolStripMenuItem
        '
        Me.IXBRLToolStripMenuItem.Name = "IXBRLToolStripMenuItem"
        Me.IXBRLToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.IXBRLToolStripMenuItem.Text = "Load Data into F/S"
        Me.IXBRLToolStripMenuItem.Visible = False
        '
        'DesignationMasterToolStripMenuItem
        '
        Me.DesignationMasterToolStripMenuItem.Name = "DesignationMasterToolStripMenuItem"
        Me.DesignationMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.DesignationMasterToolStripMenuItem.Text = "Designation Master"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(189, 22)
        Me.ToolStripMenuItem2.Text = "Account"
        '
        'SwitchTaxonomyToolStripMenuItem
        '
        Me.SwitchTaxonomyToolStripMenuItem.Name = "SwitchTaxonomyToolStripMenuItem"
        Me.SwitchTaxonomyToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.SwitchTaxonomyToolStripMenuItem.Text = "Ledger Sub Group"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(189, 22)
        Me.ToolStripMenuItem1.Text = "Indian GAAP"
        '
        'BSPLToolStripMenuItem
        '
        Me.BSPLToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GRoupMasterToolStripMenuItem, Me.LedgerMasterToolStripMenuItem, Me.BSToolStripMenuItem, Me.PLToolStripMenuItem})
        Me.BSPLToolStripMenuItem.Name = "BSPLToolStripMenuItem"
        Me.BSPLToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.BSPLToolStripMenuItem.Text = "Balance Sheet/Profit Loss"
        Me.BSPLToolStripMenuItem.Visible = False
        '
        'GRoupMasterToolStripMenuItem
        '
        Me.GRoupMasterToolStripMenuItem.Name = "GRoupMasterToolStripMenuItem"
        Me.GRoupMasterToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.GRoupMasterToolStripMenuItem.Text = "F/S Class"
        '
        'LedgerMasterToolStripMenuItem
        '
        Me.LedgerMasterToolStripMenuItem.Name = "LedgerMasterToolStripMenuItem"
        Me.LedgerMasterToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.LedgerMasterToolStripMenuItem.Text = "Schedule"
        '
        'BSToolStripMenuItem
        '
        Me.BSToolStripMenuItem.Name = "BSToolStripMenuItem"
        Me.BSToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.BSToolStripMenuItem.Text = "BS"
        '
        'PLToolStripMenuItem
        '
        Me.PLToolStripMenuItem.Name = "PLToolStripMenuItem"
        Me.PLToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PLToolStripMenuItem.Text = "PL"
        '
        'PeriodMasterToolStripMenuItem
        '
        Me.PeriodMasterToolStripMenuItem.Name = "PeriodMasterToolStripMenuItem"
        Me.PeriodMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.PeriodMasterToolStripMenuItem.Text = "Period Master"
        Me.PeriodMasterToolStripMenuItem.Visible = False
        '
        'ContextMasterToolStripMenuItem
        '
        Me.ContextMasterToolStripMenuItem.Name = "ContextMasterToolStripMenuItem"
        Me.ContextMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ContextMasterToolStripMenuItem.Text = "Context Master"
        '
        'NarrationMasterToolStripMenuItem
        '
        Me.NarrationMasterToolStripMenuItem.Name = "NarrationMasterToolStripMenuItem"
        Me.NarrationMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.NarrationMasterToolStripMenuItem.Text = "Narration Master"
        Me.NarrationMasterToolStripMenuItem.Visible = False
        '
        'DocumentMasterToolStripMenuItem1
        '
        Me.DocumentMasterToolStripMenuItem1.Name = "DocumentMasterToolStripMenuItem1"
        Me.DocumentMasterToolStripMenuItem1.Size = New System.Drawing.Size(189, 22)
        Me.DocumentMasterToolStripMenuItem1.Text = "Document Master"
        '
        'FooterMasterToolStripMenuItem
        '
        Me.FooterMasterToolStripMenuItem.Name = "FooterMasterToolStripMenuItem"
        Me.FooterMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.FooterMasterToolStripMenuItem.Text = "Footer Master"
        Me.FooterMasterToolStripMenuItem.Visible = False
        '
        'DirectorsReportToolStripMenuItem
        '
        Me.DirectorsReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem9, Me.ToolStripMenuItem12, Me.ToolStripMenuItem11, Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem})
        Me.DirectorsReportToolStripMenuItem.Name = "DirectorsReportToolStripMenuItem"
        Me.DirectorsReportToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.DirectorsReportToolStripMenuItem.Text = "Directors Report"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(333, 22)
        Me.ToolStripMenuItem9.Text = "Details of Share Capital"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(333, 22)
        Me.ToolStripMenuItem12.Text = "Disclosure of shareholding more than 5% in a company"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(333, 22)
        Me.ToolStripMenuItem11.Text = "Remuneration to the Director/Manager"
        '
        'DetailsOfChangeInPromotersShareholdingToolStripMenuItem
        '
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Name = "DetailsOfChangeInPromotersShareholdingToolStripMenuItem"
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Text = "Details of Change in Promoters' shareholding"
        '
        'DetailsOfShareCapitalToolStripMenuItem1
        '
        Me.DetailsOfShareCapitalToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetailsOfShareCapitalToolStripMenuItem, Me.ReconcilationToolStripMenuItem1, Me.ShareHolderToolStripMenuItem, Me.ApplicationMoneyToolStripMenuItem1, Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem})
        Me.DetailsOfShareCapitalToolStripMenuItem1.Name = "DetailsOfShareCapitalToolStripMenuItem1"
        Me.DetailsOfShareCapitalToolStripMenuItem1.Size = New System.Drawing.Size(189, 22)
        Me.DetailsOfShareCapitalToolStripMenuItem1.Text = "Details of Share Capital"
        '
        'DetailsOfShareCapitalToolStripMenuItem
        '
        Me.DetailsOfShareCapitalToolStripMenuItem.Name = "DetailsOfShareCapitalToolStripMenuItem"
        Me.DetailsOfShareCapitalToolStripMenuItem.Size = New System.Drawing.Size(372, 22)
        Me.DetailsOfShareCapitalToolStripMenuItem.Text = "Details of Share Capital"
        '
        'ReconcilationToolStripMenuItem1
        '
        Me.ReconcilationToolStripMenuItem1.Name = "ReconcilationToolStripMenuItem1"
        Me.ReconcilationToolStripMenuItem1.Size = New System.Drawing.Size(372, 22)
        Me.ReconcilationToolStripMenuItem1.Text = "Reconcilation of Share Capital"
        '
        'ShareHolderToolStripMenuItem
        '
        Me.ShareHolderToolStripMenuItem.Name = "ShareHolderToolStripMenuItem"
        Me.ShareHolderToolStripMenuItem.Size = New System.Drawing.Size(372, 22)
        Me.ShareHolderToolStripMenuItem.Text = "Disclosure of Shareholding more than 5% in a company "
        '
        'ApplicationMoneyToolStripMenuItem1
        '
        Me.ApplicationMoneyToolStripMenuItem1.Name = "ApplicationMoneyToolStripMenuItem1"
        Me.ApplicationMoneyToolStripMenuItem1.Size = New System.Drawing.Size(372, 22)
        Me.ApplicationMoneyToolStripMenuItem1.Text = "Application Money Pending For Allotment"
        '
        'DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem
        '
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Name = "DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem"
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Size = New System.Drawing.Size(372, 22)
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Text = "Disclosure of Shareholding more than 5% in a company "
        '
        'ChangeYearToolStripMenuItem
        '
        Me.ChangeYearToolStripMenuItem.Name = "ChangeYearToolStripMenuItem"
        Me.ChangeYearToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ChangeYearToolStripMenuItem.Text = "Change Year"
        '
        'LoadTaxonomyToolStripMenuItem
        '
        Me.LoadTaxonomyToolStripMenuItem.Name = "LoadTaxonomyToolStripMenuItem"
        Me.LoadTaxonomyToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.LoadTaxonomyToolStripMenuItem.Text = "Load Taxonomy"
        Me.LoadTaxonomyToolStripMenuItem.Visible = False
        '
        'OtherMasterToolStripMenuItem
        '
        Me.OtherMasterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetailsOfEveryClassOfShareCapitalToolStripMenuItem, Me.DetailsOfEveryClassOfDebentureToolStripMenuItem, Me.DetailsOfDirectorsToolStripMenuItem, Me.DetailsRegardingAuditorsToolStripMenuItem, Me.DetailsPrincipalProductsAndServicesToolStripMenuItem})
        Me.OtherMasterToolStripMenuItem.Name = "OtherMasterToolStripMenuItem"
        Me.OtherMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.OtherMasterToolStripMenuItem.Text = "Other Master"
        '
        'DetailsOfEveryClassOfShareCapitalToolStripMenuItem
        '
        Me.DetailsOfEveryClassOfShareCapitalToolStripMenuItem.Name = "DetailsOfEveryClassOfShareCapitalToolStripMenuItem"
        Me.DetailsOfEveryClassOfShareCapitalToolStripMenuItem.Size = New System.Drawing.Size(305, 22)
        Me.DetailsOfEveryClassOfShareCapitalToolStripMenuItem.Text = "Details of every class of share capital"
        '
        'DetailsOfEveryClassOfDebentureToolStripMenuItem
        '
        Me.DetailsOfEveryClassOfDebentureToolStripMenuItem.Name = "DetailsOfEveryClassOfDebentureToolStripMenuItem"
        Me.DetailsOfEveryClassOfDebentureToolStripMenuItem.Size = New System.Drawing.Size(305, 22)
        Me.DetailsOfEveryClassOfDebentureToolStripMenuItem.Text = "Details of every class of debenture"
        '
        'DetailsOfDirectorsToolStripMenuItem
        '
        Me.DetailsOfDirectorsToolStripMenuItem.Name = "DetailsOfDirectorsToolStripMenuItem"
        Me.DetailsOfDirectorsToolStripMenuItem.Size = New System.Drawing.Size(305, 22)
        Me.DetailsOfDirectorsToolStripMenuItem.Text = "Details of Directors"
        '
        'DetailsRegardingAuditorsToolStripMenuItem
        '
        Me.DetailsRegardingAuditorsToolStripMenuItem.Name = "DetailsRegardingAuditorsToolStripMenuItem"
        Me.DetailsRegardingAuditorsToolStripMenuItem.Size = New System.Drawing.Size(305, 22)
        Me.DetailsRegardingAuditorsToolStripMenuItem.Text = "Details Regarding Auditors"
        '
        'DetailsPrincipalProductsAndServicesToolStripMenuItem
        '
        Me.DetailsPrincipalProductsAndServicesToolStripMenuItem.Name = "DetailsPrincipalProductsAndServicesToolStripMenuItem"
        Me.DetailsPrincipalProductsAndServicesToolStripMenuItem.Size = New System.Drawing.Size(305, 22)
        Me.DetailsPrincipalProductsAndServicesToolStripMenuItem.Text = "Details of Principal products and services"
        '
        'UnitMasterToolStripMenuItem
        '
        Me.UnitMasterToolStripMenuItem.Name = "UnitMasterToolStripMenuItem"
        Me.UnitMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.UnitMasterToolStripMenuItem.Text = "Unit Master"
        Me.UnitMasterToolStripMenuItem.Visible = False
        '
        'UnitSelectorToolStripMenuItem
        '
        Me.UnitSelectorToolStripMenuItem.Name = "UnitSelectorToolStripMenuItem"
        Me.UnitSelectorToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.UnitSelectorToolStripMenuItem.Text = "Unit Selector"
        Me.UnitSelectorToolStripMenuItem.Visible = False
        '
        'LogOffToolStripMenuItem
        '
        Me.LogOffToolStripMenuItem.Name = "LogOffToolStripMenuItem"
        Me.LogOffToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.LogOffToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.LogOffToolStripMenuItem.Text = "Logoff"
        '
        'DirectorMasterToolStripMenuItem
        '
        Me.DirectorMasterToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.DirectorMasterToolStripMenuItem.Name = "DirectorMasterToolStripMenuItem"
        Me.DirectorMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.DirectorMasterToolStripMenuItem.Text = "Directors Master"
        '
        'ImportDirectorToolStripMenuItem
        '
        Me.ImportDirectorToolStripMenuItem.Name = "ImportDirectorToolStripMenuItem"
        Me.ImportDirectorToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ImportDirectorToolStripMenuItem.Text = "Import Director"
        Me.ImportDirectorToolStripMenuItem.Visible = False
        '
        'LoadSchemaToolStripMenuItem
        '
        Me.LoadSchemaToolStripMenuItem.Name = "LoadSchemaToolStripMenuItem"
        Me.LoadSchemaToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.LoadSchemaToolStripMenuItem.Text = "Load Schema"
        Me.LoadSchemaToolStripMenuItem.Visible = False
        '
        'WhetherTagsToolStripMenuItem
        '
        Me.WhetherTagsToolStripMenuItem.Name = "WhetherTagsToolStripMenuItem"
        Me.WhetherTagsToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.WhetherTagsToolStripMenuItem.Text = "Whether Tags"
        Me.WhetherTagsToolStripMenuItem.Visible = False
        '
        'PendingIssuesMasterToolStripMenuItem
        '
        Me.PendingIssuesMasterToolStripMenuItem.Name = "PendingIssuesMasterToolStripMenuItem"
        Me.PendingIssuesMasterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.PendingIssuesMasterToolStripMenuItem.Text = "Pending Issues Master"
        Me.PendingIssuesMasterToolStripMenuItem.Visible = False
        '
        'TagToolStripMenuItem
        '
        Me.TagToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TagToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.TagToolStripMenuItem.Name = "TagToolStripMenuItem"
        Me.TagToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.TagToolStripMenuItem.Text = "Financial Tagging"
        '
        'ExTables
        '
        Me.ExTables.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ExTables.ForeColor = System.Drawing.Color.Black
        Me.ExTables.Name = "ExTables"
        Me.ExTables.Size = New System.Drawing.Size(104, 20)
        Me.ExTables.Text = "Manage Tables"
        Me.ExTables.Visible = False
        '
        'TableMenu
        '
        Me.TableMenu.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TableMenu.ForeColor = System.Drawing.Color.Black
        Me.TableMenu.Name = "TableMenu"
        Me.TableMenu.Size = New System.Drawing.Size(64, 20)
        Me.TableMenu.Text = "Table"
        Me.TableMenu.Visible = False
        '
        'TagNotesToolStripMenuItem
        '
        Me.TagNotesToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TagNotesToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.TagNotesToolStripMenuItem.Name = "TagNotesToolStripMenuItem"
        Me.TagNotesToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.TagNotesToolStripMenuItem.Text = "Notes Tagging"
        '
        'FixedAssetsToolStripMenuItem
        '
        Me.FixedAssetsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TangibleAssetsToolStripMenuItem, Me.IntangibleAssetsToolStripMenuItem, Me.TANEWToolStripMenuItem, Me.IntangibleAssetsExtendedToolStripMenuItem, Me.AdditionalDetailsOfTangibleAssetsToolStripMenuItem, Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem})
        Me.FixedAssetsToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FixedAssetsToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.FixedAssetsToolStripMenuItem.Name = "FixedAssetsToolStripMenuItem"
        Me.FixedAssetsToolStripMenuItem.Size = New System.Drawing.Size(85, 20)
        Me.FixedAssetsToolStripMenuItem.Text = "Fixed Assets"
        '
        'TangibleAssetsToolStripMenuItem
        '
        Me.TangibleAssetsToolStripMenuItem.Name = "TangibleAssetsToolStripMenuItem"
        Me.TangibleAssetsToolStripMenuItem.Size = New System.Drawing.Size(311, 22)
        Me.TangibleAssetsToolStripMenuItem.Text = "Statement of Tangible asset"
        '
        'IntangibleAssetsToolStripMenuItem
        '
        Me.IntangibleAssetsToolStripMenuItem.Name = "IntangibleAssetsToolStripMenuItem"
        Me.IntangibleAssetsToolStripMenuItem.Size = New System.Drawing.Size(311, 22)
        Me.IntangibleAssetsToolStripMenuItem.Text = "Statement of Intangible Assets"
        '
        'TANEWToolStripMenuItem
        '
        Me.TANEWToolStripMenuItem.Name = "TANEWToolStripMenuItem"
        Me.TANEWToolStripMenuItem.Size = New System.Drawing.Size(311, 22)
        Me.TANEWToolStripMenuItem.Text = "Statement of Tangible Assets"
        Me.TANEWToolStripMenuItem.Visible = False
        '
        'IntangibleAssetsExtendedToolStripMenuItem
        '
        Me.IntangibleAssetsExtendedToolStripMenuItem.Name = "IntangibleAssetsExtendedToolStripMenuItem"
        Me.IntangibleAssetsExtendedToolStripMenuItem.Size = New System.Drawing.Size(311, 22)
        Me.IntangibleAssetsExtendedToolStripMenuItem.Text = "Statement of Intangible Assets (Extended)"
        Me.IntangibleAssetsExtendedToolStripMenuItem.Visible = False
        '
        'AdditionalDetailsOfTangibleAssetsToolStripMenuItem
        '
        Me.AdditionalDetailsOfTangibleAssetsToolStripMenuItem.Name = "AdditionalDetailsOfTangibleAssetsToolStripMenuItem"
        Me.AdditionalDetailsOfTangibleAssetsToolStripMenuItem.Size = New System.Drawing.Size(311, 22)
        Me.AdditionalDetailsOfTangibleAssetsToolStripMenuItem.Text = "Additional Details of Tangible Assets"
        '
        'AdditionalDetailsOfIntangibleAssetsToolStripMenuItem
        '
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Name = "AdditionalDetailsOfIntangibleAssetsToolStripMenuItem"
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Size = New System.Drawing.Size(311, 22)
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Text = "Additional Details of Intangible Assets"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FinancialTaggingToolStripMenuItem, Me.NotesTaggingToolStripMenuItem1})
        Me.ToolStripMenuItem3.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripMenuItem3.ForeColor = System.Drawing.Color.Black
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(69, 20)
        Me.ToolStripMenuItem3.Text = "TagMap"
        '
        'FinancialTaggingToolStripMenuItem
        '
        Me.FinancialTaggingToolStripMenuItem.Name = "FinancialTaggingToolStripMenuItem"
        Me.FinancialTaggingToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.FinancialTaggingToolStripMenuItem.Text = "Financial Tagging"
        '
        'NotesTaggingToolStripMenuItem1
        '
        Me.NotesTaggingToolStripMenuItem1.Name = "NotesTaggingToolStripMenuItem1"
        Me.NotesTaggingToolStripMenuItem1.Size = New System.Drawing.Size(165, 22)
        Me.NotesTaggingToolStripMenuItem1.Text = "Notes Tagging"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.DesignReportToolStripMenuItem, Me.ToolStripMenuItem7, Me.ToolStripMenuItem6, Me.NotesTaggingToolStripMenuItem, Me.DocumentMasterToolStripMenuItem, Me.ReportDesigningToolStripMenuItem})
        Me.ToolStripMenuItem4.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ToolStripMenuItem4.ForeColor = System.Drawing.Color.Black
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(64, 20)
        Me.ToolStripMenuItem4.Text = "Report"
        Me.ToolStripMenuItem4.Visible = False
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(165, 22)
        Me.ToolStripMenuItem5.Text = "Financial Tagging"
        Me.ToolStripMenuItem5.Visible = False
        '
        'DesignReportToolStripMenuItem
        '
        Me.DesignReportToolStripMenuItem.Name = "DesignReportToolStripMenuItem"
        Me.DesignReportToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.DesignReportToolStripMenuItem.Text = "Report Module"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(165, 22)
        Me.ToolStripMenuItem7.Text = "Legal Report"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(165, 22)
        Me.ToolStripMenuItem6.Text = "Directors Report"
        Me.ToolStripMenuItem6.Visible = False
        '
        'NotesTaggingToolStripMenuItem
        '
        Me.NotesTaggingToolStripMenuItem.Name = "NotesTaggingToolStripMenuItem"
        Me.NotesTaggingToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.NotesTaggingToolStripMenuItem.Text = "Notes Tagging"
        Me.NotesTaggingToolStripMenuItem.Visible = False
        '
        'DocumentMasterToolStripMenuItem
        '
        Me.DocumentMasterToolStripMenuItem.Name = "DocumentMasterToolStripMenuItem"
        Me.DocumentMasterToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.DocumentMasterToolStripMenuItem.Text = "Document Master"
        Me.DocumentMasterToolStripMenuItem.Visible = False
        '
        'ReportDesigningToolStripMenuItem
        '
        Me.ReportDesigningToolStripMenuItem.Name = "ReportDesigningToolStripMenuItem"
        Me.ReportDesigningToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ReportDesigningToolStripMenuItem.Text = "Report Designing"
        Me.ReportDesigningToolStripMenuItem.Visible = False
        '
        'GenerateToolStripMenuItem
        '
        Me.GenerateToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GenerateToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.GenerateToolStripMenuItem.Name = "GenerateToolStripMenuItem"
        Me.GenerateToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.GenerateToolStripMenuItem.Text = "View XBRL"
        '
        'ToolStripMenuItemUtilities
        '
        Me.ToolStripMenuItemUtilities.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupAndRestoreToolStripMenuItem, Me.DownloadPatchToolStripMenuItem, Me.ImportNewExcelToolStripMenuItem, Me.DeleteRestoreCompanyToolStripMenuItem, Me.ResetToolStripMenuItem, Me.LiveUpdateToolStripMenuItem, Me.ViewerToolStripMenuItem, Me.ProxySettingsToolStripMenuItem, Me.MembershipNumberToolStripMenuItem, Me.OtherSettingsToolStripMenuItem, Me.TestToolStripMenuItem, Me.RepairDatabaseToolStripMenuItem, Me.OpenTicketToolStripMenuItem, Me.TicketStatusToolStripMenuItem, Me.ImportXmlToolStripMenuItem, Me.ImportDataFromPreviousYearToolStripMenuItem, Me.DefinitionMasterToolStripMenuItem, Me.QuickLinksToolStripMenuItem})
        Me.ToolStripMenuItemUtilities.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripMenuItemUtilities.ForeColor = System.Drawing.Color.Black
        Me.ToolStripMenuItemUtilities.Name = "ToolStripMenuItemUtilities"
        Me.ToolStripMenuItemUtilities.Size = New System.Drawing.Size(65, 20)
        Me.ToolStripMenuItemUtilities.Text = "Utilities"
        '
        'BackupAndRestoreToolStripMenuItem
        '
        Me.BackupAndRestoreToolStripMenuItem.Name = "BackupAndRestoreToolStripMenuItem"
        Me.BackupAndRestoreToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.BackupAndRestoreToolStripMenuItem.Text = "Backup And Restore"
        '
        'DownloadPatchToolStripMenuItem
        '
        Me.DownloadPatchToolStripMenuItem.Name = "DownloadPatchToolStripMenuItem"
        Me.DownloadPatchToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.DownloadPatchToolStripMenuItem.Text = "Download Patch"
        '
        'ImportNewExcelToolStripMenuItem
        '
        Me.ImportNewExcelToolStripMenuItem.Name = "ImportNewExcelToolStripMenuItem"
        Me.ImportNewExcelToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ImportNewExcelToolStripMenuItem.Text = "Update Taxonomy"
        '
        'DeleteRestoreCompanyToolStripMenuItem
        '
        Me.DeleteRestoreCompanyToolStripMenuItem.Name = "DeleteRestoreCompanyToolStripMenuItem"
        Me.DeleteRestoreCompanyToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.DeleteRestoreCompanyToolStripMenuItem.Text = "Delete And Restore Company"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'LiveUpdateToolStripMenuItem
        '
        Me.LiveUpdateToolStripMenuItem.Name = "LiveUpdateToolStripMenuItem"
        Me.LiveUpdateToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.LiveUpdateToolStripMenuItem.Text = "Live Update"
        '
        'ViewerToolStripMenuItem
        '
        Me.ViewerToolStripMenuItem.Name = "ViewerToolStripMenuItem"
        Me.ViewerToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ViewerToolStripMenuItem.Text = "Viewer"
        '
        'ProxySettingsToolStripMenuItem
        '
        Me.ProxySettingsToolStripMenuItem.Name = "ProxySettingsToolStripMenuItem"
        Me.ProxySettingsToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ProxySettingsToolStripMenuItem.Text = "Proxy Settings"
        '
        'MembershipNumberToolStripMenuItem
        '
        Me.MembershipNumberToolStripMenuItem.Name = "MembershipNumberToolStripMenuItem"
        Me.MembershipNumberToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.MembershipNumberToolStripMenuItem.Text = "Patch Number"
        Me.MembershipNumberToolStripMenuItem.Visible = False
        '
        'OtherSettingsToolStripMenuItem
        '
        Me.OtherSettingsToolStripMenuItem.Name = "OtherSettingsToolStripMenuItem"
        Me.OtherSettingsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.OtherSettingsToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.OtherSettingsToolStripMenuItem.Text = "Other Settings"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.TestToolStripMenuItem.Text = "Test"
        Me.TestToolStripMenuItem.Visible = False
        '
        'RepairDatabaseToolStripMenuItem
        '
        Me.RepairDatabaseToolStripMenuItem.Name = "RepairDatabaseToolStripMenuItem"
        Me.RepairDatabaseToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.RepairDatabaseToolStripMenuItem.Text = "Repair Database"
        '
        'OpenTicketToolStripMenuItem
        '
        Me.OpenTicketToolStripMenuItem.Name = "OpenTicketToolStripMenuItem"
        Me.OpenTicketToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.OpenTicketToolStripMenuItem.Text = "Open Ticket"
        '
        'TicketStatusToolStripMenuItem
        '
        Me.TicketStatusToolStripMenuItem.Name = "TicketStatusToolStripMenuItem"
        Me.TicketStatusToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.TicketStatusToolStripMenuItem.Text = "Ticket Status"
        '
        'ImportXmlToolStripMenuItem
        '
        Me.ImportXmlToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllYearsToolStripMenuItem, Me.PrevoiusYearToolStripMenuItem})
        Me.ImportXmlToolStripMenuItem.Name = "ImportXmlToolStripMenuItem"
        Me.ImportXmlToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ImportXmlToolStripMenuItem.Text = "Import XML"
        Me.ImportXmlToolStripMenuItem.Visible = False
        '
        'AllYearsToolStripMenuItem
        '
        Me.AllYearsToolStripMenuItem.Name = "AllYearsToolStripMenuItem"
        Me.AllYearsToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.AllYearsToolStripMenuItem.Text = "Current Year"
        Me.AllYearsToolStripMenuItem.Visible = False
        '
        'PrevoiusYearToolStripMenuItem
        '
        Me.PrevoiusYearToolStripMenuItem.Name = "PrevoiusYearToolStripMenuItem"
        Me.PrevoiusYearToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.PrevoiusYearToolStripMenuItem.Text = "All Years"
        Me.PrevoiusYearToolStripMenuItem.Visible = False
        '
        'ImportDataFromPreviousYearToolStripMenuItem
        '
        Me.ImportDataFromPreviousYearToolStripMenuItem.Name = "ImportDataFromPreviousYearToolStripMenuItem"
        Me.ImportDataFromPreviousYearToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ImportDataFromPreviousYearToolStripMenuItem.Text = "Import data from previous year"
        Me.ImportDataFromPreviousYearToolStripMenuItem.Visible = False
        '
        'DefinitionMasterToolStripMenuItem
        '
        Me.DefinitionMasterToolStripMenuItem.Name = "DefinitionMasterToolStripMenuItem"
        Me.DefinitionMasterToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.DefinitionMasterToolStripMenuItem.Text = "Definition Master"
        '
        'QuickLinksToolStripMenuItem
        '
        Me.QuickLinksToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MCAToolStripMenuItem, Me.ICAIToolStripMenuItem, Me.ICSIToolStripMenuItem, Me.JAVAToolStripMenuItem})
        Me.QuickLinksToolStripMenuItem.Name = "QuickLinksToolStripMenuItem"
        Me.QuickLinksToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.QuickLinksToolStripMenuItem.Text = "Quick Links"
        '
        'MCAToolStripMenuItem
        '
        Me.MCAToolStripMenuItem.Name = "MCAToolStripMenuItem"
        Me.MCAToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.MCAToolStripMenuItem.Text = "MCA"
        '
        'ICAIToolStripMenuItem
        '
        Me.ICAIToolStripMenuItem.Name = "ICAIToolStripMenuItem"
        Me.ICAIToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.ICAIToolStripMenuItem.Text = "ICAI"
        '
        'ICSIToolStripMenuItem
        '
        Me.ICSIToolStripMenuItem.Name = "ICSIToolStripMenuItem"
        Me.ICSIToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.ICSIToolStripMenuItem.Text = "ICSI"
        '
        'JAVAToolStripMenuItem
        '
        Me.JAVAToolStripMenuItem.Name = "JAVAToolStripMenuItem"
        Me.JAVAToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.JAVAToolStripMenuItem.Text = "JAVA"
        '
        'Tuples
        '
        Me.Tuples.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Tuples.ForeColor = System.Drawing.Color.Black
        Me.Tuples.Name = "Tuples"
        Me.Tuples.Size = New System.Drawing.Size(72, 20)
        Me.Tuples.Text = "Tuples"
        '
        'FileValidationUtilityToolStripMenuItem
        '
        Me.FileValidationUtilityToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FileValidationUtilityToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.FileValidationUtilityToolStripMenuItem.Name = "FileValidationUtilityToolStripMenuItem"
        Me.FileValidationUtilityToolStripMenuItem.Size = New System.Drawing.Size(129, 20)
        Me.FileValidationUtilityToolStripMenuItem.Text = "File Validation Utility"
        '
        'ToolStripMenuVideo
        '
        Me.ToolStripMenuVideo.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripMenuVideo.ForeColor = System.Drawing.Color.Black
        Me.ToolStripMenuVideo.Name = "ToolStripMenuVideo"
        Me.ToolStripMenuVideo.Size = New System.Drawing.Size(65, 20)
        Me.ToolStripMenuVideo.Text = "Videos"
        '
        'ToolStripMenuItemHelp
        '
        Me.ToolStripMenuItemHelp.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripMenuItemHelp.ForeColor = System.Drawing.Color.Black
        Me.ToolStripMenuItemHelp.Name = "ToolStripMenuItemHelp"
        Me.ToolStripMenuItemHelp.Size = New System.Drawing.Size(56, 20)
        Me.ToolStripMenuItemHelp.Text = "Help"
        '
        'AboutUsToolStripMenuItem
        '
        Me.AboutUsToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.AboutUsToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.AboutUsToolStripMenuItem.Name = "AboutUsToolStripMenuItem"
        Me.AboutUsToolStripMenuItem.Size = New System.Drawing.Size(76, 20)
        Me.AboutUsToolStripMenuItem.Text = "About Us"
        '
        'WebeMCAToolStripMenuItem
        '
        Me.WebeMCAToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.WebeMCAToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.WebeMCAToolStripMenuItem.Name = "WebeMCAToolStripMenuItem"
        Me.WebeMCAToolStripMenuItem.Size = New System.Drawing.Size(79, 20)
        Me.WebeMCAToolStripMenuItem.Text = "Other XBRL"
        Me.WebeMCAToolStripMenuItem.Visible = False
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TestToolStripMenuItem1, Me.MsgToolStripMenuItem})
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.NewToolStripMenuItem.Text = "New"
        Me.NewToolStripMenuItem.Visible = False
        '
        'TestToolStripMenuItem1
        '
        Me.TestToolStripMenuItem1.Name = "TestToolStripMenuItem1"
        Me.TestToolStripMenuItem1.Size = New System.Drawing.Size(103, 22)
        Me.TestToolStripMenuItem1.Text = "Test"
        '
        'MsgToolStripMenuItem
        '
        Me.MsgToolStripMenuItem.Name = "MsgToolStripMenuItem"
        Me.MsgToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.MsgToolStripMenuItem.Text = "Msg"
        Me.MsgToolStripMenuItem.Visible = False
        '
        'LastUsedCompany
        '
        Me.LastUsedCompany.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LastUsedCompany.ForeColor = System.Drawing.Color.Black
        Me.LastUsedCompany.Name = "LastUsedCompany"
        Me.LastUsedCompany.Size = New System.Drawing.Size(136, 20)
        Me.LastUsedCompany.Text = "Last Used Company"
        '
        'bkw_main
        '
        '
        'tmr_main
        '
        '
        'tmr_update
        '
        Me.tmr_update.Interval = 1000
        '
        'bkw_update
        '
        '
        'bkw_RunUpdate
        '
        '
        'bkw_FillTree
        '
        '
        'trv_Calculation
        '
        Me.trv_Calculation.AllowUserToAddRows = False
        Me.trv_Calculation.AllowUserToDeleteRows = False
        Me.trv_Calculation.ChangeEscape = False
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.trv_Calculation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.trv_Calculation.ColumnHeadersHeight = 30
        Me.trv_Calculation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.trv_Calculation.DataColumns = Nothing
        Me.trv_Calculation.DataColumnsTable = Nothing
        Me.trv_Calculation.DataConnection = Nothing
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.trv_Calculation.DefaultCellStyle = DataGridViewCellStyle26
        Me.trv_Calculation.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystrokeOrF2
        Me.trv_Calculation.ImageList = Nothing
        Me.trv_Calculation.Location = New System.Drawing.Point(260, 40)
        Me.trv_Calculation.MultiSelect = False
        Me.trv_Calculation.Name = "trv_Calculation"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.AntiqueWhite
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.trv_Calculation.RowsDefaultCellStyle = DataGridViewCellStyle27
        Me.trv_Calculation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.trv_Calculation.Size = New System.Drawing.Size(1067, 625)
        Me.trv_Calculation.TabIndex = 3
        Me.trv_Calculation.Visible = False
        '
        'Column1
        '
        Me.Column1.DefaultNodeImage = Nothing
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'bkw_SelectYear
        '
        '
        'tmr_Registration
        '
        Me.tmr_Registration.Interval = 1000
        '
        'bkw_Registration
        '
        '
        'tmr_Exit
        '
        Me.tmr_Exit.Interval = 1000
        '
        'tmr_Refresh
        '
        Me.tmr_Refresh.Interval = 1000
        '
        'bkw_Refresh
        '
        '
        'VBubbleBar1
        '
        Me.VBubbleBar1.AlwaysOnTop = True
        Me.VBubbleBar1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.VBubbleBar1.ApplyAnimation = True
        Me.VBubbleBar1.BackColor = System.Drawing.Color.Transparent
        Me.VBubbleBar1.BubbleEffect = True
        Me.VBubbleBar1.Theme = FormContCS.CONTROLS_THEME.NORMAL
        Me.VBubbleBar1.Controls.Add(Me.btn_Excel)
        Me.VBubbleBar1.Controls.Add(Me.btn_Word)
        Me.VBubbleBar1.Controls.Add(Me.btn_Viewer)
        Me.VBubbleBar1.Controls.Add(Me.btn_Calc)
        Me.VBubbleBar1.Controls.Add(Me.btn_OpnTkt)
        Me.VBubbleBar1.Controls.Add(Me.btn_WhatsNew)
        Me.VBubbleBar1.Controls.Add(Me.btn_TicketStatus)
        Me.VBubbleBar1.ShowItemToolTips = True
        Me.VBubbleBar1.ItemPosition = FormContCS.BubbleBarPosition.Right
        Me.VBubbleBar1.ItemSpacing = 2
        Me.VBubbleBar1.Location = New System.Drawing.Point(1226, 92)
        Me.VBubbleBar1.Name = "VBubbleBar1"
        Me.VBubbleBar1.Size = New System.Drawing.Size(35, 383)
        Me.VBubbleBar1.TabIndex = 389
        Me.VBubbleBar1.Visible = False
        '
        'btn_Excel
        '
        Me.btn_Excel.ClickSound = False
        Me.btn_Excel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Excel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Excel.Theme = FormContCS.CONTROLS_THEME.NORMAL
        Me.btn_Excel.Image = CType(resources.GetObject("btn_Excel.Image"), System.Drawing.Image)
        Me.btn_Excel.Location = New System.Drawing.Point(3, 3)
        Me.btn_Excel.Name = "btn_Excel"
        Me.btn_Excel.Opacity = CType(200, Byte)
        Me.btn_Excel.Size = New System.Drawing.Size(26, 25)
        Me.btn_Excel.ShowBorder = True
        Me.btn_Excel.TabIndex = 1
        Me.btn_Excel.UseVisualStyleBackColor = False
        '
        'btn_Word
        '
        Me.btn_Word.ClickSound = False
        Me.btn_Word.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Word.BackColor = System.Drawing.Color.Transparent
        Me.btn_Word.Theme = FormContCS.CONTROLS_THEME.NORMAL
        Me.btn_Word.Image = CType(resources.GetObject("btn_Word.Image"), System.Drawing.Image)
        Me.btn_Word.Location = New System.Drawing.Point(3, 32)
        Me.btn_Word.Name = "btn_Word"
        Me.btn_Word.Opacity = CType(200, Byte)
        Me.btn_Word.Size = New System.Drawing.Size(26, 25)
        Me.btn_Word.TabIndex = 2
        Me.btn_Word.UseVisualStyleBackColor = False
        '
        'btn_Viewer
        '
        Me.btn_Viewer.ClickSound = False
        Me.btn_Viewer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Viewer.BackColor = System.Drawing.Color.Transparent
        Me.btn_Viewer.BackgroundImage = CType(resources.GetObject("btn_Viewer.BackgroundImage"), System.Drawing.Image)
        Me.btn_Viewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Viewer.Theme = FormContCS.CONTROLS_THEME.NORMAL
        Me.btn_Viewer.Image = CType(resources.GetObject("btn_Viewer.Image"), System.Drawing.Image)
        Me.btn_Viewer.ImageLocation = New System.Drawing.Point(77, 3)
        Me.btn_Viewer.Location = New System.Drawing.Point(3, 61)
        Me.btn_Viewer.Name = "btn_Viewer"
        Me.btn_Viewer.Opacity = CType(200, Byte)
        Me.btn_Viewer.Size = New System.Drawing.Size(26, 25)
        Me.btn_Viewer.TabIndex = 361
        Me.btn_Viewer.UseVisualStyleBackColor = False
        '
        'btn_Calc
        '
        Me.btn_Calc.ClickSound = False
        Me.btn_Calc.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Calc.BackColor = System.Drawing.Color.Transparent
        Me.btn_Calc.Theme = FormContCS.CONTROLS_THEME.NORMAL
        Me.btn_Calc.Image = CType(resources.GetObject("btn_Calc.Image"), System.Drawing.Image)
        Me.btn_Calc.Location = New System.Drawing.Point(3, 90)
        Me.btn_Calc.Name = "btn_Calc"
        Me.btn_Calc.Opacity = CType(200, Byte)
        Me.btn_Calc.Size = New System.Drawing.Size(26, 25)
        Me.btn_Calc.TabIndex = 3
        Me.btn_Calc.UseVisualStyleBackColor = False
        '
        'btn_OpnTkt
        '
        Me.btn_OpnTkt.ClickSound = False
        Me.btn_OpnTkt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_OpnTkt.BackColor = System.Drawing.Color.Transparent
        Me.btn_OpnTkt.Theme = FormContCS.CONTROLS_THEME.NORMAL
        Me.btn_OpnTkt.Image = CType(resources.GetObject("btn_OpnTkt.Image"), System.Drawing.Image)
        Me.btn_OpnTkt.Location = New System.Drawing.Point(3, 119)
        Me.btn_OpnTkt.Name = "btn_OpnTkt"
        Me.btn_OpnTkt.Opacity = CType(200, Byte)
        Me.btn_OpnTkt.Size = New System.Drawing.Size(26, 25)
        Me.btn_OpnTkt.TabIndex = 360
        Me.btn_OpnTkt.UseVisualStyleBackColor = False
        '
        'btn_WhatsNew
        '
        Me.btn_WhatsNew.ClickSound = False
        Me.btn_WhatsNew.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_WhatsNew.BackColor = System.Drawing.Color.Transparent
        Me.btn_WhatsNew.Theme = FormContCS.CONTROLS_THEME.NORMAL
        Me.btn_WhatsNew.Image = CType(resources.GetObject("btn_WhatsNew.Image"), System.Drawing.Image)
        Me.btn_WhatsNew.Location = New System.Drawing.Point(3, 148)
        Me.btn_WhatsNew.Name = "btn_WhatsNew"
        Me.btn_WhatsNew.Opacity = CType(200, Byte)
        Me.btn_WhatsNew.Size = New System.Drawing.Size(26, 25)
        Me.btn_WhatsNew.TabIndex = 364
        Me.btn_WhatsNew.UseVisualStyleBackColor = False
        '
        'btn_TicketStatus
        '
        Me.btn_TicketStatus.ClickSound = False
        Me.btn_TicketStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_TicketStatus.BackColor = System.Drawing.Color.Transparent
        Me.btn_TicketStatus.Theme = FormContCS.CONTROLS_THEME.NORMAL
        Me.btn_TicketStatus.Image = CType(resources.GetObject("btn_TicketStatus.Image"), System.Drawing.Image)
        Me.btn_TicketStatus.Location = New System.Drawing.Point(3, 177)
        Me.btn_TicketStatus.Name = "btn_TicketStatus"
        Me.btn_TicketStatus.Opacity = CType(200, Byte)
        Me.btn_TicketStatus.Size = New System.Drawing.Size(26, 25)
        Me.btn_TicketStatus.TabIndex = 365
        Me.btn_TicketStatus.UseVisualStyleBackColor = False
        '
        'Tmr_PatchUpdate
        '
        Me.Tmr_PatchUpdate.Interval = 1000
        '
        'bkw_PatchUpdate
        '
        '
        'DockPanel1
        '
        Me.DockPanel1.ActiveAutoHideContent = Nothing
        Me.DockPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DockPanel1.BackColor = System.Drawing.Color.Transparent
        Me.DockPanel1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.DockPanel1.Location = New System.Drawing.Point(463, 488)
        Me.DockPanel1.Name = "DockPanel1"
        Me.DockPanel1.Size = New System.Drawing.Size(832, 117)
        Me.DockPanel1.TabIndex = 3
        Me.DockPanel1.Visible = False
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column8
        '
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column9
        '
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column10
        '
        Me.Column10.HeaderText = "Column10"
        Me.Column10.Name = "Column10"
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column11
        '
        Me.Column11.HeaderText = "Column11"
        Me.Column11.Name = "Column11"
        Me.Column11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column12
        '
        Me.Column12.HeaderText = "Column12"
        Me.Column12.Name = "Column12"
        Me.Column12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tmr_Start
        '
        Me.tmr_Start.Interval = 1000
        '
        'FlowDiagram1
        '
        Me.FlowDiagram1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowDiagram1.BackColor = System.Drawing.Color.Transparent
        Me.FlowDiagram1.BackgroundImage = App.ImageResources.Dashboard_New2025
        Me.FlowDiagram1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FlowDiagram1.Location = New System.Drawing.Point(422, 0)
        Me.FlowDiagram1.Name = "FlowDiagram1"
        Me.FlowDiagram1.Size = New System.Drawing.Size(762, 63)
        Me.FlowDiagram1.TabIndex = 5
        Me.FlowDiagram1.Visible = False
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = System.Drawing.Color.White
        Me.WebGradientPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.WebGradientPanel1.BorderColor = System.Drawing.Color.Gray
        Me.WebGradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WebGradientPanel1.Controls.Add(Me.UpdateFlash1)
        Me.WebGradientPanel1.Controls.Add(Me.Panel1)
        Me.WebGradientPanel1.Controls.Add(Me.FlowDiagram21)
        Me.WebGradientPanel1.Controls.Add(Me.FlowDiagram1)
        Me.WebGradientPanel1.Controls.Add(Me.trv_Calculation)
        Me.WebGradientPanel1.Controls.Add(Me.DockPanel1)
        Me.WebGradientPanel1.Controls.Add(Me.VBubbleBar1)
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Rounded
        Me.WebGradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebGradientPanel1.Gradient.End = System.Drawing.SystemColors.Control
        Me.WebGradientPanel1.Gradient.Start = System.Drawing.SystemColors.Control
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.WebGradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(1350, 608)
        Me.WebGradientPanel1.TabIndex = 392
        '
        'UpdateFlash1
        '
        Me.UpdateFlash1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UpdateFlash1.BackColor = System.Drawing.Color.White
        Me.UpdateFlash1.BackgroundImage = App.ImageResources.event_calender_01
        Me.UpdateFlash1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.UpdateFlash1.Location = New System.Drawing.Point(1009, 48)
        Me.UpdateFlash1.Name = "UpdateFlash1"
        Me.UpdateFlash1.Size = New System.Drawing.Size(333, 38)
        Me.UpdateFlash1.TabIndex = 10
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(1032, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(308, 46)
        Me.Panel1.TabIndex = 9
        Me.Panel1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(4, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 19)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "     "
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = App.ImageResources.CalanderNew
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 31)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabStop = False
        '
        'FlowDiagram21
        '
        Me.FlowDiagram21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowDiagram21.BackColor = System.Drawing.Color.Transparent
        Me.FlowDiagram21.BackgroundImage = App.ImageResources.Dashboard_New2025
        Me.FlowDiagram21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FlowDiagram21.Location = New System.Drawing.Point(0, 488)
        Me.FlowDiagram21.Name = "FlowDiagram21"
        Me.FlowDiagram21.Size = New System.Drawing.Size(456, 117)
        Me.FlowDiagram21.TabIndex = 4
        '
        'PyTimer
        '
        Me.PyTimer.Interval = 1000
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1350, 608)
        Me.Controls.Add(Me.CustomMenuUtilities)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.CustomMenuUtilities
        Me.Name = "frm_Main"
        Me.Text = "BSE Bonds Limited"
        Me.CustomMenuUtilities.ResumeLayout(False)
        Me.CustomMenuUtilities.PerformLayout()
        CType(Me.trv_Calculation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VBubbleBar1.ResumeLayout(False)
        Me.WebGradientPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
