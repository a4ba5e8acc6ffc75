<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FlowDiagram2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FlowDiagram2))
        Me.btn_FT = New FormContCS.vButton()
        Me.Btn_XML = New FormContCS.vButton()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OrganisationBackupAndRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyBackupAndRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuditorMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Btn_Exit = New FormContCS.vButton()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DetailsOfShareCapitalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReconcilationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShareHolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApplicationMoneyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FinancialTaggingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntangibleAssetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip5 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_Masters = New FormContCS.vSplitButton()
        Me.VButton1 = New FormContCS.vSplitButton()
        Me.VSplitButton3 = New FormContCS.vButton()
        Me.VSplitButton4 = New FormContCS.vButton()
        Me.VSplitButton5 = New FormContCS.vButton()
        Me.VButton4 = New FormContCS.vButton()
        Me.VButton5 = New FormContCS.vButton()
        Me.VButton6 = New FormContCS.vButton()
        Me.VBubbleBar1 = New FormContCS.vBubbleBar()
        Me.btn_Excel = New FormContCS.vButton()
        Me.btn_Word = New FormContCS.vButton()
        Me.btn_Viewer = New FormContCS.vButton()
        Me.btn_Calc = New FormContCS.vButton()
        Me.btn_OpnTkt = New FormContCS.vButton()
        Me.btn_WhatsNew = New FormContCS.vButton()
        Me.btn_TicketStatus = New FormContCS.vButton()
        Me.PictureBox29 = New System.Windows.Forms.PictureBox()
        Me.PictureBox25 = New System.Windows.Forms.PictureBox()
        Me.PictureBox26 = New System.Windows.Forms.PictureBox()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.PictureBox20 = New System.Windows.Forms.PictureBox()
        Me.PictureBox22 = New System.Windows.Forms.PictureBox()
        Me.PictureBox24 = New System.Windows.Forms.PictureBox()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox31 = New System.Windows.Forms.PictureBox()
        Me.PictureBox21 = New System.Windows.Forms.PictureBox()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.PictureBox17 = New System.Windows.Forms.PictureBox()
        Me.VSplitButton1 = New FormContCS.vSplitButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.VBubbleBar1.SuspendLayout()
        CType(Me.PictureBox29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_FT
        '
        Me.btn_FT.AllowAnimations = False
        Me.btn_FT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_FT.BackColor = System.Drawing.Color.Black
        Me.btn_FT.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.btn_FT.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FT.Location = New System.Drawing.Point(219, 21)
        Me.btn_FT.Name = "btn_FT"
        Me.btn_FT.RoundedCornersMask = CType(15, Byte)
        Me.btn_FT.RoundedCornersRadius = 6
        Me.btn_FT.Size = New System.Drawing.Size(120, 52)
        Me.btn_FT.TabIndex = 15
        Me.btn_FT.Text = "Financial Tagging"
        Me.btn_FT.UseVisualStyleBackColor = False
        '
        'Btn_XML
        '
        Me.Btn_XML.AllowAnimations = False
        Me.Btn_XML.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_XML.BackColor = System.Drawing.Color.Black
        Me.Btn_XML.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.Btn_XML.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_XML.Location = New System.Drawing.Point(219, 96)
        Me.Btn_XML.Name = "Btn_XML"
        Me.Btn_XML.RoundedCornersMask = CType(15, Byte)
        Me.Btn_XML.RoundedCornersRadius = 6
        Me.Btn_XML.Size = New System.Drawing.Size(120, 48)
        Me.Btn_XML.TabIndex = 16
        Me.Btn_XML.Text = "Tagging"
        Me.Btn_XML.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrganisationBackupAndRestoreToolStripMenuItem, Me.CompanyBackupAndRestoreToolStripMenuItem, Me.AuditorMasterToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(226, 70)
        '
        'OrganisationBackupAndRestoreToolStripMenuItem
        '
        Me.OrganisationBackupAndRestoreToolStripMenuItem.Name = "OrganisationBackupAndRestoreToolStripMenuItem"
        Me.OrganisationBackupAndRestoreToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.OrganisationBackupAndRestoreToolStripMenuItem.Text = "Modify Company"
        '
        'CompanyBackupAndRestoreToolStripMenuItem
        '
        Me.CompanyBackupAndRestoreToolStripMenuItem.Name = "CompanyBackupAndRestoreToolStripMenuItem"
        Me.CompanyBackupAndRestoreToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.CompanyBackupAndRestoreToolStripMenuItem.Text = "Settings"
        '
        'AuditorMasterToolStripMenuItem
        '
        Me.AuditorMasterToolStripMenuItem.Name = "AuditorMasterToolStripMenuItem"
        Me.AuditorMasterToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.AuditorMasterToolStripMenuItem.Text = "File Validation Utility"
        '
        'Btn_Exit
        '
        Me.Btn_Exit.AllowAnimations = False
        Me.Btn_Exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Exit.BackColor = System.Drawing.Color.Black
        Me.Btn_Exit.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.Btn_Exit.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Exit.Location = New System.Drawing.Point(1003, 133)
        Me.Btn_Exit.Name = "Btn_Exit"
        Me.Btn_Exit.RoundedCornersMask = CType(15, Byte)
        Me.Btn_Exit.RoundedCornersRadius = 6
        Me.Btn_Exit.Size = New System.Drawing.Size(115, 46)
        Me.Btn_Exit.TabIndex = 40
        Me.Btn_Exit.Text = "Exit"
        Me.Btn_Exit.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetailsOfShareCapitalToolStripMenuItem, Me.ReconcilationToolStripMenuItem1, Me.ShareHolderToolStripMenuItem, Me.ApplicationMoneyToolStripMenuItem1, Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(317, 114)
        '
        'DetailsOfShareCapitalToolStripMenuItem
        '
        Me.DetailsOfShareCapitalToolStripMenuItem.Name = "DetailsOfShareCapitalToolStripMenuItem"
        Me.DetailsOfShareCapitalToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.DetailsOfShareCapitalToolStripMenuItem.Text = "Details of Share Capital"
        '
        'ReconcilationToolStripMenuItem1
        '
        Me.ReconcilationToolStripMenuItem1.Name = "ReconcilationToolStripMenuItem1"
        Me.ReconcilationToolStripMenuItem1.Size = New System.Drawing.Size(316, 22)
        Me.ReconcilationToolStripMenuItem1.Text = "Details of Turnover / Sales"
        '
        'ShareHolderToolStripMenuItem
        '
        Me.ShareHolderToolStripMenuItem.Name = "ShareHolderToolStripMenuItem"
        Me.ShareHolderToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.ShareHolderToolStripMenuItem.Text = "Shareholder's with more than 10% Shares"
        '
        'ApplicationMoneyToolStripMenuItem1
        '
        Me.ApplicationMoneyToolStripMenuItem1.Name = "ApplicationMoneyToolStripMenuItem1"
        Me.ApplicationMoneyToolStripMenuItem1.Size = New System.Drawing.Size(316, 22)
        Me.ApplicationMoneyToolStripMenuItem1.Text = "Application Money"
        '
        'DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem
        '
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Name = "DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem"
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Text = "Disclosure of Shareholding more than 5% in Company"
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem9, Me.ToolStripMenuItem12, Me.ToolStripMenuItem11, Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(359, 92)
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(358, 22)
        Me.ToolStripMenuItem9.Text = "Comapny Secretary"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(358, 22)
        Me.ToolStripMenuItem12.Text = "Statutory Auditor & Director details"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(358, 22)
        Me.ToolStripMenuItem11.Text = "Auditor"
        '
        'DetailsOfChangeInPromotersShareholdingToolStripMenuItem
        '
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Name = "DetailsOfChangeInPromotersShareholdingToolStripMenuItem"
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Size = New System.Drawing.Size(358, 22)
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Text = "Details of Change in Promoter's Shareholding"
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FinancialTaggingToolStripMenuItem, Me.IntangibleAssetsToolStripMenuItem, Me.AdditionalToolStripMenuItem, Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(337, 92)
        '
        'FinancialTaggingToolStripMenuItem
        '
        Me.FinancialTaggingToolStripMenuItem.Name = "FinancialTaggingToolStripMenuItem"
        Me.FinancialTaggingToolStripMenuItem.Size = New System.Drawing.Size(336, 22)
        Me.FinancialTaggingToolStripMenuItem.Text = "Property, Plant & Equipment"
        '
        'IntangibleAssetsToolStripMenuItem
        '
        Me.IntangibleAssetsToolStripMenuItem.Name = "IntangibleAssetsToolStripMenuItem"
        Me.IntangibleAssetsToolStripMenuItem.Size = New System.Drawing.Size(336, 22)
        Me.IntangibleAssetsToolStripMenuItem.Text = "Intangible Assets"
        '
        'AdditionalToolStripMenuItem
        '
        Me.AdditionalToolStripMenuItem.Name = "AdditionalToolStripMenuItem"
        Me.AdditionalToolStripMenuItem.Size = New System.Drawing.Size(336, 22)
        Me.AdditionalToolStripMenuItem.Text = "Additional Details of Tangible Assets"
        '
        'AdditionalDetailsOfIntangibleAssetsToolStripMenuItem
        '
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Name = "AdditionalDetailsOfIntangibleAssetsToolStripMenuItem"
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Size = New System.Drawing.Size(336, 22)
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Text = "Additional Details of Intangible Assets"
        '
        'ContextMenuStrip5
        '
        Me.ContextMenuStrip5.Name = "ContextMenuStrip5"
        Me.ContextMenuStrip5.Size = New System.Drawing.Size(61, 4)
        '
        'btn_Masters
        '
        Me.btn_Masters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Masters.BackColor = System.Drawing.Color.Black
        Me.btn_Masters.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.btn_Masters.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Masters.Location = New System.Drawing.Point(799, 45)
        Me.btn_Masters.Name = "btn_Masters"
        Me.btn_Masters.RoundedCornersMask = CType(15, Byte)
        Me.btn_Masters.RoundedCornersRadius = 6
        Me.btn_Masters.Size = New System.Drawing.Size(110, 43)
        Me.btn_Masters.SplitButtonText = ""
        Me.btn_Masters.TabIndex = 3
        Me.btn_Masters.Text = "Masters"
        Me.btn_Masters.UseVisualStyleBackColor = False
        '
        'VButton1
        '
        Me.VButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VButton1.BackColor = System.Drawing.Color.Black
        Me.VButton1.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.VButton1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton1.Location = New System.Drawing.Point(337, 45)
        Me.VButton1.Name = "VButton1"
        Me.VButton1.RoundedCornersMask = CType(15, Byte)
        Me.VButton1.RoundedCornersRadius = 6
        Me.VButton1.Size = New System.Drawing.Size(110, 43)
        Me.VButton1.SplitButtonText = ""
        Me.VButton1.TabIndex = 4
        Me.VButton1.Text = "Basic Info"
        Me.VButton1.UseVisualStyleBackColor = False
        '
        'VSplitButton3
        '
        Me.VSplitButton3.AllowAnimations = False
        Me.VSplitButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VSplitButton3.BackColor = System.Drawing.Color.Black
        Me.VSplitButton3.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.VSplitButton3.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton3.Location = New System.Drawing.Point(941, 21)
        Me.VSplitButton3.Name = "VSplitButton3"
        Me.VSplitButton3.RoundedCornersMask = CType(15, Byte)
        Me.VSplitButton3.RoundedCornersRadius = 6
        Me.VSplitButton3.Size = New System.Drawing.Size(132, 52)
        Me.VSplitButton3.TabIndex = 5
        Me.VSplitButton3.Text = "Extra XBRL Check"
        Me.VSplitButton3.UseVisualStyleBackColor = False
        '
        'VSplitButton4
        '
        Me.VSplitButton4.AllowAnimations = False
        Me.VSplitButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VSplitButton4.BackColor = System.Drawing.Color.Black
        Me.VSplitButton4.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.VSplitButton4.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton4.Location = New System.Drawing.Point(1077, 96)
        Me.VSplitButton4.Name = "VSplitButton4"
        Me.VSplitButton4.RoundedCornersMask = CType(15, Byte)
        Me.VSplitButton4.RoundedCornersRadius = 6
        Me.VSplitButton4.Size = New System.Drawing.Size(132, 48)
        Me.VSplitButton4.TabIndex = 6
        Me.VSplitButton4.Text = "Extract"
        Me.VSplitButton4.UseVisualStyleBackColor = False
        '
        'VSplitButton5
        '
        Me.VSplitButton5.AllowAnimations = False
        Me.VSplitButton5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VSplitButton5.BackColor = System.Drawing.Color.Black
        Me.VSplitButton5.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.VSplitButton5.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton5.Location = New System.Drawing.Point(1077, 21)
        Me.VSplitButton5.Name = "VSplitButton5"
        Me.VSplitButton5.RoundedCornersMask = CType(15, Byte)
        Me.VSplitButton5.RoundedCornersRadius = 6
        Me.VSplitButton5.Size = New System.Drawing.Size(132, 52)
        Me.VSplitButton5.TabIndex = 7
        Me.VSplitButton5.Text = "Utility"
        Me.VSplitButton5.UseVisualStyleBackColor = False
        '
        'VButton4
        '
        Me.VButton4.AllowAnimations = False
        Me.VButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VButton4.BackColor = System.Drawing.Color.Black
        Me.VButton4.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.VButton4.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton4.Location = New System.Drawing.Point(497, 21)
        Me.VButton4.Name = "VButton4"
        Me.VButton4.RoundedCornersMask = CType(15, Byte)
        Me.VButton4.RoundedCornersRadius = 6
        Me.VButton4.Size = New System.Drawing.Size(130, 52)
        Me.VButton4.TabIndex = 8
        Me.VButton4.Text = "Generate"
        Me.VButton4.UseVisualStyleBackColor = False
        '
        'VButton5
        '
        Me.VButton5.AllowAnimations = False
        Me.VButton5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VButton5.BackColor = System.Drawing.Color.Black
        Me.VButton5.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.VButton5.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton5.Location = New System.Drawing.Point(633, 21)
        Me.VButton5.Name = "VButton5"
        Me.VButton5.RoundedCornersMask = CType(15, Byte)
        Me.VButton5.RoundedCornersRadius = 6
        Me.VButton5.Size = New System.Drawing.Size(132, 52)
        Me.VButton5.TabIndex = 9
        Me.VButton5.Text = "Place Order"
        Me.VButton5.UseVisualStyleBackColor = False
        '
        'VButton6
        '
        Me.VButton6.AllowAnimations = False
        Me.VButton6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VButton6.BackColor = System.Drawing.Color.Black
        Me.VButton6.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.VButton6.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton6.Location = New System.Drawing.Point(771, 21)
        Me.VButton6.Name = "VButton6"
        Me.VButton6.RoundedCornersMask = CType(15, Byte)
        Me.VButton6.RoundedCornersRadius = 6
        Me.VButton6.Size = New System.Drawing.Size(140, 52)
        Me.VButton6.TabIndex = 10
        Me.VButton6.Text = "Raise Ticket"
        Me.VButton6.UseVisualStyleBackColor = False
        '
        'VBubbleBar1
        '
        Me.VBubbleBar1.AllowDrop = True
        Me.VBubbleBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VBubbleBar1.AnimationOnItemsClick = True
        Me.VBubbleBar1.BackColor = System.Drawing.Color.Black
        Me.VBubbleBar1.BackgroundVisible = True
        Me.VBubbleBar1.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.VBubbleBar1.Controls.Add(Me.btn_Excel)
        Me.VBubbleBar1.Controls.Add(Me.btn_Word)
        Me.VBubbleBar1.Controls.Add(Me.btn_Viewer)
        Me.VBubbleBar1.Controls.Add(Me.btn_Calc)
        Me.VBubbleBar1.Controls.Add(Me.btn_OpnTkt)
        Me.VBubbleBar1.Controls.Add(Me.btn_WhatsNew)
        Me.VBubbleBar1.Controls.Add(Me.btn_TicketStatus)
        Me.VBubbleBar1.DrawBackground = True
        Me.VBubbleBar1.ItemsPosition = FormContCS.BubbleBarPosition.Left
        Me.VBubbleBar1.ItemsSpacing = 5
        Me.VBubbleBar1.Location = New System.Drawing.Point(3, 21)
        Me.VBubbleBar1.Name = "VBubbleBar1"
        Me.VBubbleBar1.Size = New System.Drawing.Size(52, 282)
        Me.VBubbleBar1.TabIndex = 42
        '
        'btn_Excel
        '
        Me.btn_Excel.AllowAnimations = False
        Me.btn_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Excel.BackColor = System.Drawing.Color.Black
        Me.btn_Excel.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.btn_Excel.Image = CType(resources.GetObject("btn_Excel.Image"), System.Drawing.Image)
        Me.btn_Excel.Location = New System.Drawing.Point(0, 5)
        Me.btn_Excel.Name = "btn_Excel"
        Me.btn_Excel.RoundedCornersMask = CType(15, Byte)
        Me.btn_Excel.Size = New System.Drawing.Size(52, 44)
        Me.btn_Excel.StretchImage = False
        Me.btn_Excel.TabIndex = 0
        Me.btn_Excel.UseVisualStyleBackColor = False
        '
        'btn_Word
        '
        Me.btn_Word.AllowAnimations = False
        Me.btn_Word.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Word.BackColor = System.Drawing.Color.Black
        Me.btn_Word.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.btn_Word.Image = Global.App.ImageResources.word
        Me.btn_Word.Location = New System.Drawing.Point(0, 60)
        Me.btn_Word.Name = "btn_Word"
        Me.btn_Word.RoundedCornersMask = CType(15, Byte)
        Me.btn_Word.Size = New System.Drawing.Size(52, 43)
        Me.btn_Word.TabIndex = 1
        Me.btn_Word.UseVisualStyleBackColor = False
        '
        'btn_Viewer
        '
        Me.btn_Viewer.AllowAnimations = False
        Me.btn_Viewer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Viewer.BackColor = System.Drawing.Color.Black
        Me.btn_Viewer.BackgroundImage = Global.App.ImageResources.Viewer
        Me.btn_Viewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btn_Viewer.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.btn_Viewer.Image = Global.App.ImageResources.teamviewer
        Me.btn_Viewer.ImageOffset = New System.Drawing.Point(0, 8)
        Me.btn_Viewer.Location = New System.Drawing.Point(0, 113)
        Me.btn_Viewer.Name = "btn_Viewer"
        Me.btn_Viewer.RoundedCornersMask = CType(15, Byte)
        Me.btn_Viewer.Size = New System.Drawing.Size(52, 45)
        Me.btn_Viewer.TabIndex = 1
        Me.btn_Viewer.UseVisualStyleBackColor = False
        '
        'btn_Calc
        '
        Me.btn_Calc.AllowAnimations = False
        Me.btn_Calc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Calc.BackColor = System.Drawing.Color.Black
        Me.btn_Calc.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.btn_Calc.Image = Global.App.ImageResources.calculator
        Me.btn_Calc.Location = New System.Drawing.Point(0, 166)
        Me.btn_Calc.Name = "btn_Calc"
        Me.btn_Calc.RoundedCornersMask = CType(15, Byte)
        Me.btn_Calc.Size = New System.Drawing.Size(52, 42)
        Me.btn_Calc.TabIndex = 2
        Me.btn_Calc.UseVisualStyleBackColor = False
        '
        'btn_OpnTkt
        '
        Me.btn_OpnTkt.AllowAnimations = False
        Me.btn_OpnTkt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OpnTkt.BackColor = System.Drawing.Color.Black
        Me.btn_OpnTkt.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.btn_OpnTkt.Image = Global.App.ImageResources.new_ticket_icon
        Me.btn_OpnTkt.Location = New System.Drawing.Point(0, 220)
        Me.btn_OpnTkt.Name = "btn_OpnTkt"
        Me.btn_OpnTkt.RoundedCornersMask = CType(15, Byte)
        Me.btn_OpnTkt.Size = New System.Drawing.Size(52, 44)
        Me.btn_OpnTkt.TabIndex = 3
        Me.btn_OpnTkt.UseVisualStyleBackColor = False
        '
        'btn_WhatsNew
        '
        Me.btn_WhatsNew.AllowAnimations = False
        Me.btn_WhatsNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_WhatsNew.BackColor = System.Drawing.Color.Black
        Me.btn_WhatsNew.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.btn_WhatsNew.Image = CType(resources.GetObject("btn_WhatsNew.Image"), System.Drawing.Image)
        Me.btn_WhatsNew.Location = New System.Drawing.Point(0, 182)
        Me.btn_WhatsNew.Name = "btn_WhatsNew"
        Me.btn_WhatsNew.RoundedCornersMask = CType(15, Byte)
        Me.btn_WhatsNew.Size = New System.Drawing.Size(52, 35)
        Me.btn_WhatsNew.TabIndex = 1
        Me.btn_WhatsNew.UseVisualStyleBackColor = False
        '
        'btn_TicketStatus
        '
        Me.btn_TicketStatus.AllowAnimations = False
        Me.btn_TicketStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_TicketStatus.BackColor = System.Drawing.Color.Black
        Me.btn_TicketStatus.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.btn_TicketStatus.Image = Global.App.ImageResources.check_status_icon
        Me.btn_TicketStatus.Location = New System.Drawing.Point(0, 275)
        Me.btn_TicketStatus.Name = "btn_TicketStatus"
        Me.btn_TicketStatus.RoundedCornersMask = CType(15, Byte)
        Me.btn_TicketStatus.Size = New System.Drawing.Size(52, 29)
        Me.btn_TicketStatus.TabIndex = 1
        Me.btn_TicketStatus.UseVisualStyleBackColor = False
        '
        'PictureBox29
        '
        Me.PictureBox29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox29.Image = Global.App.ImageResources.stock_draw_line_ends_with_arrow
        Me.PictureBox29.Location = New System.Drawing.Point(1206, 88)
        Me.PictureBox29.Name = "PictureBox29"
        Me.PictureBox29.Size = New System.Drawing.Size(30, 18)
        Me.PictureBox29.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox29.TabIndex = 16
        Me.PictureBox29.TabStop = False
        '
        'PictureBox25
        '
        Me.PictureBox25.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox25.Image = Global.App.ImageResources.line
        Me.PictureBox25.Location = New System.Drawing.Point(1069, 46)
        Me.PictureBox25.Name = "PictureBox25"
        Me.PictureBox25.Size = New System.Drawing.Size(16, 20)
        Me.PictureBox25.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox25.TabIndex = 13
        Me.PictureBox25.TabStop = False
        '
        'PictureBox26
        '
        Me.PictureBox26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox26.Image = Global.App.ImageResources.line
        Me.PictureBox26.Location = New System.Drawing.Point(1069, 119)
        Me.PictureBox26.Name = "PictureBox26"
        Me.PictureBox26.Size = New System.Drawing.Size(16, 20)
        Me.PictureBox26.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox26.TabIndex = 14
        Me.PictureBox26.TabStop = False
        '
        'PictureBox16
        '
        Me.PictureBox16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox16.Image = Global.App.ImageResources.stock_draw_line_ends_with_arrow
        Me.PictureBox16.Location = New System.Drawing.Point(933, 88)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(30, 18)
        Me.PictureBox16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox16.TabIndex = 15
        Me.PictureBox16.TabStop = False
        '
        'PictureBox15
        '
        Me.PictureBox15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox15.Image = Global.App.ImageResources.stock_draw_line_ends_with_arrow
        Me.PictureBox15.Location = New System.Drawing.Point(1206, 33)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(30, 17)
        Me.PictureBox15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox15.TabIndex = 14
        Me.PictureBox15.TabStop = False
        '
        'PictureBox20
        '
        Me.PictureBox20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox20.Image = Global.App.ImageResources.line
        Me.PictureBox20.Location = New System.Drawing.Point(1138, 33)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(16, 20)
        Me.PictureBox20.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox20.TabIndex = 12
        Me.PictureBox20.TabStop = False
        '
        'PictureBox22
        '
        Me.PictureBox22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox22.Image = Global.App.ImageResources.line
        Me.PictureBox22.Location = New System.Drawing.Point(1069, 33)
        Me.PictureBox22.Name = "PictureBox22"
        Me.PictureBox22.Size = New System.Drawing.Size(16, 20)
        Me.PictureBox22.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox22.TabIndex = 13
        Me.PictureBox22.TabStop = False
        '
        'PictureBox24
        '
        Me.PictureBox24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox24.Image = Global.App.ImageResources.upline
        Me.PictureBox24.Location = New System.Drawing.Point(1003, 84)
        Me.PictureBox24.Name = "PictureBox24"
        Me.PictureBox24.Size = New System.Drawing.Size(69, 48)
        Me.PictureBox24.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox24.TabIndex = 15
        Me.PictureBox24.TabStop = False
        '
        'PictureBox14
        '
        Me.PictureBox14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox14.Image = Global.App.ImageResources.line
        Me.PictureBox14.Location = New System.Drawing.Point(865, 66)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(16, 20)
        Me.PictureBox14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox14.TabIndex = 14
        Me.PictureBox14.TabStop = False
        '
        'PictureBox12
        '
        Me.PictureBox12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox12.Image = Global.App.ImageResources.line
        Me.PictureBox12.Location = New System.Drawing.Point(797, 66)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(16, 20)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox12.TabIndex = 11
        Me.PictureBox12.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox8.Image = Global.App.ImageResources.stock_draw_line_ends_with_arrow
        Me.PictureBox8.Location = New System.Drawing.Point(733, 63)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(30, 16)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 12
        Me.PictureBox8.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox9.Image = Global.App.ImageResources.stock_draw_line_ends_with_arrow
        Me.PictureBox9.Location = New System.Drawing.Point(669, 46)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(30, 17)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox9.TabIndex = 13
        Me.PictureBox9.TabStop = False
        '
        'PictureBox10
        '
        Me.PictureBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox10.Image = Global.App.ImageResources.stock_draw_line_ends_with_arrow
        Me.PictureBox10.Location = New System.Drawing.Point(528, 63)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(30, 16)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox10.TabIndex = 10
        Me.PictureBox10.TabStop = False
        '
        'PictureBox11
        '
        Me.PictureBox11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox11.Image = Global.App.ImageResources.upline
        Me.PictureBox11.Location = New System.Drawing.Point(442, 59)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(69, 48)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox11.TabIndex = 12
        Me.PictureBox11.TabStop = False
        '
        'PictureBox31
        '
        Me.PictureBox31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox31.Image = Global.App.ImageResources.stock_draw_line_ends_with_arrow
        Me.PictureBox31.Location = New System.Drawing.Point(620, 63)
        Me.PictureBox31.Name = "PictureBox31"
        Me.PictureBox31.Size = New System.Drawing.Size(30, 16)
        Me.PictureBox31.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox31.TabIndex = 14
        Me.PictureBox31.TabStop = False
        '
        'PictureBox21
        '
        Me.PictureBox21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox21.Image = Global.App.ImageResources.stock_draw_line_ends_with_arrow
        Me.PictureBox21.Location = New System.Drawing.Point(1210, 11)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(30, 13)
        Me.PictureBox21.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox21.TabIndex = 16
        Me.PictureBox21.TabStop = False
        '
        'PictureBox19
        '
        Me.PictureBox19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox19.Image = Global.App.ImageResources.stock_draw_line_ends_with_arrow
        Me.PictureBox19.Location = New System.Drawing.Point(1074, 12)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(30, 16)
        Me.PictureBox19.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox19.TabIndex = 14
        Me.PictureBox19.TabStop = False
        '
        'PictureBox17
        '
        Me.PictureBox17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox17.Image = Global.App.ImageResources.upline
        Me.PictureBox17.Location = New System.Drawing.Point(1001, 6)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(69, 47)
        Me.PictureBox17.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox17.TabIndex = 13
        Me.PictureBox17.TabStop = False
        '
        'VSplitButton1
        '
        Me.VSplitButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VSplitButton1.BackColor = System.Drawing.Color.Black
        Me.VSplitButton1.ColorTheme = FormContCS.CONTROLS_THEME.Manual
        Me.VSplitButton1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton1.Location = New System.Drawing.Point(171, 45)
        Me.VSplitButton1.Name = "VSplitButton1"
        Me.VSplitButton1.RoundedCornersMask = CType(15, Byte)
        Me.VSplitButton1.RoundedCornersRadius = 6
        Me.VSplitButton1.Size = New System.Drawing.Size(160, 43)
        Me.VSplitButton1.SplitButtonText = ""
        Me.VSplitButton1.TabIndex = 41
        Me.VSplitButton1.Text = "View Financials"
        Me.VSplitButton1.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = Global.App.ImageResources.upline
        Me.PictureBox1.Location = New System.Drawing.Point(64, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 39)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 43
        Me.PictureBox1.TabStop = False
        '
        'FlowDiagram2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.VSplitButton1)
        Me.Controls.Add(Me.VBubbleBar1)
        Me.Controls.Add(Me.VSplitButton5)
        Me.Controls.Add(Me.VSplitButton3)
        Me.Controls.Add(Me.VSplitButton4)
        Me.Controls.Add(Me.VButton1)
        Me.Controls.Add(Me.btn_Masters)
        Me.Controls.Add(Me.Btn_XML)
        Me.Controls.Add(Me.btn_FT)
        Me.Controls.Add(Me.PictureBox29)
        Me.Controls.Add(Me.PictureBox25)
        Me.Controls.Add(Me.PictureBox26)
        Me.Controls.Add(Me.PictureBox16)
        Me.Controls.Add(Me.PictureBox15)
        Me.Controls.Add(Me.PictureBox20)
        Me.Controls.Add(Me.PictureBox22)
        Me.Controls.Add(Me.PictureBox24)
        Me.Controls.Add(Me.PictureBox14)
        Me.Controls.Add(Me.PictureBox12)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.PictureBox11)
        Me.Controls.Add(Me.PictureBox31)
        Me.Controls.Add(Me.PictureBox21)
        Me.Controls.Add(Me.PictureBox19)
        Me.Controls.Add(Me.PictureBox17)
        Me.Controls.Add(Me.VButton6)
        Me.Controls.Add(Me.VButton5)
        Me.Controls.Add(Me.VButton4)
        Me.Controls.Add(Me.Btn_Exit)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "FlowDiagram2"
        Me.Size = New System.Drawing.Size(1234, 192)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.VBubbleBar1.ResumeLayout(False)
        CType(Me.PictureBox29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_FT As FormContCS.vButton
    Friend WithEvents Btn_XML As FormContCS.vButton
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox21 As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OrganisationBackupAndRestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyBackupAndRestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_Exit As FormContCS.vButton
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip5 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox31 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Masters As FormContCS.vSplitButton
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents VButton1 As FormContCS.vSplitButton
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents VSplitButton3 As FormContCS.vButton
    Friend WithEvents VSplitButton4 As FormContCS.vButton
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox20 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox22 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox24 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox25 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox26 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox29 As System.Windows.Forms.PictureBox
    Friend WithEvents VSplitButton5 As FormContCS.vButton
    Friend WithEvents AuditorMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsOfChangeInPromotersShareholdingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsOfShareCapitalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReconcilationToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShareHolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplicationMoneyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinancialTaggingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntangibleAssetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VButton4 As FormContCS.vButton
    Friend WithEvents VButton5 As FormContCS.vButton
    Friend WithEvents VButton6 As FormContCS.vButton
    Public WithEvents AdditionalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AdditionalDetailsOfIntangibleAssetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VBubbleBar1 As FormContCS.vBubbleBar
    Friend WithEvents btn_Excel As FormContCS.vButton
    Friend WithEvents btn_Word As FormContCS.vButton
    Friend WithEvents btn_Viewer As FormContCS.vButton
    Friend WithEvents btn_Calc As FormContCS.vButton
    Friend WithEvents btn_OpnTkt As FormContCS.vButton
    Friend WithEvents btn_TicketStatus As FormContCS.vButton
    Friend WithEvents VSplitButton1 As FormContCS.vSplitButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_WhatsNew As FormContCS.vButton
End Class
