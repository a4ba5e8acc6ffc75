Partial Class FlowDiagram3
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FlowDiagram3))
        Me.menu_Master = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.OrganisationBackupAndRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyBackupAndRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuditorMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_ShareCapital = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.menu_Director = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.menu_PPE = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.menu_Tables = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.menu_Auditor = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.menu_StaticTables = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.Masters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ErrorLocatorCTRLLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VSplitButton2 = New FormContCS.VSplitButton()
        Me.btn_Director = New FormContCS.VSplitButton()
        Me.btn_shareCapital = New FormContCS.VSplitButton()
        Me.btn_FixedAssets = New FormContCS.VSplitButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_Calc = New FormContCS.VButton()
        Me.btn_OpnTkt = New FormContCS.VButton()
        Me.btn_teamviewer = New FormContCS.VButton()
        Me.btn_Word = New FormContCS.VButton()
        Me.btn_Excel = New FormContCS.VButton()
        Me.Vbtn_Video = New FormContCS.VButton()
        Me.btn_importXml = New FormContCS.VButton()
        Me.PictureBox17 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox20 = New System.Windows.Forms.PictureBox()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox36 = New System.Windows.Forms.PictureBox()
        Me.PictureBox35 = New System.Windows.Forms.PictureBox()
        Me.PictureBox34 = New System.Windows.Forms.PictureBox()
        Me.PictureBox33 = New System.Windows.Forms.PictureBox()
        Me.btn_NT2 = New FormContCS.VButton()
        Me.btn_NT1 = New FormContCS.VButton()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox28 = New System.Windows.Forms.PictureBox()
        Me.PictureBox30 = New System.Windows.Forms.PictureBox()
        Me.PictureBox32 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btn_WhatsNew = New FormContCS.VButton()
        Me.btn_Search = New FormContCS.VButton()
        Me.VSplitButton1 = New FormContCS.VSplitButton()
        Me.VSplitButton5 = New FormContCS.VButton()
        Me.VSplitButton3 = New FormContCS.VButton()
        Me.VSplitButton4 = New FormContCS.VButton()
        Me.VButton1 = New FormContCS.VSplitButton()
        Me.btn_NT = New FormContCS.VButton()
        Me.VSpBtn_StaticTables = New FormContCS.VSplitButton()
        Me.btn_Masters = New FormContCS.VSplitButton()
        Me.btn_FT = New FormContCS.VButton()
        Me.PictureBox26 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.VButton6 = New FormContCS.VButton()
        Me.VButton5 = New FormContCS.VButton()
        Me.VButton4 = New FormContCS.VButton()
        Me.Btn_Exit = New FormContCS.VButton()
        Me.PictureBox27 = New System.Windows.Forms.PictureBox()
        Me.btn_importXmlNew = New FormContCS.VSplitButton()
        Me.Xml_Menu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.menu_Master.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox27, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'menu_Master
        '
        Me.menu_Master.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrganisationBackupAndRestoreToolStripMenuItem, Me.CompanyBackupAndRestoreToolStripMenuItem, Me.AuditorMasterToolStripMenuItem})
        Me.menu_Master.Name = "menu_Master"
        Me.menu_Master.Size = New System.Drawing.Size(270, 70)
        '
        'OrganisationBackupAndRestoreToolStripMenuItem
        '
        Me.OrganisationBackupAndRestoreToolStripMenuItem.Name = "OrganisationBackupAndRestoreToolStripMenuItem"
        Me.OrganisationBackupAndRestoreToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.OrganisationBackupAndRestoreToolStripMenuItem.Text = "Organisation Backup And Restore"
        '
        'CompanyBackupAndRestoreToolStripMenuItem
        '
        Me.CompanyBackupAndRestoreToolStripMenuItem.Name = "CompanyBackupAndRestoreToolStripMenuItem"
        Me.CompanyBackupAndRestoreToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.CompanyBackupAndRestoreToolStripMenuItem.Text = "Company Backup And Restore"
        '
        'AuditorMasterToolStripMenuItem
        '
        Me.AuditorMasterToolStripMenuItem.Name = "AuditorMasterToolStripMenuItem"
        Me.AuditorMasterToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.AuditorMasterToolStripMenuItem.Text = "Auditor Master Backup And Restore"
        '
        'menu_ShareCapital
        '
        Me.menu_ShareCapital.Name = "menu_ShareCapital"
        Me.menu_ShareCapital.Size = New System.Drawing.Size(61, 4)
        '
        'menu_Director
        '
        Me.menu_Director.Name = "menu_Director"
        Me.menu_Director.Size = New System.Drawing.Size(61, 4)
        '
        'menu_PPE
        '
        Me.menu_PPE.Name = "menu_PPE"
        Me.menu_PPE.Size = New System.Drawing.Size(61, 4)
        '
        'menu_Tables
        '
        Me.menu_Tables.Name = "menu_Tables"
        Me.menu_Tables.Size = New System.Drawing.Size(61, 4)
        '
        'menu_Auditor
        '
        Me.menu_Auditor.Name = "menu_Auditor"
        Me.menu_Auditor.Size = New System.Drawing.Size(61, 4)
        '
        'menu_StaticTables
        '
        Me.menu_StaticTables.Name = "menu_StaticTables"
        Me.menu_StaticTables.Size = New System.Drawing.Size(61, 4)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Masters, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.TablesToolStripMenuItem, Me.ErrorLocatorCTRLLToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(182, 114)
        '
        'Masters
        '
        Me.Masters.Name = "Masters"
        Me.Masters.Size = New System.Drawing.Size(181, 22)
        Me.Masters.Text = "Masters"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(181, 22)
        Me.ToolStripMenuItem2.Text = "ToolStripMenuItem2"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(181, 22)
        Me.ToolStripMenuItem3.Text = "ToolStripMenuItem3"
        '
        'TablesToolStripMenuItem
        '
        Me.TablesToolStripMenuItem.Name = "TablesToolStripMenuItem"
        Me.TablesToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.TablesToolStripMenuItem.Text = "Tables"
        '
        'ErrorLocatorCTRLLToolStripMenuItem
        '
        Me.ErrorLocatorCTRLLToolStripMenuItem.Name = "ErrorLocatorCTRLLToolStripMenuItem"
        Me.ErrorLocatorCTRLLToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ErrorLocatorCTRLLToolStripMenuItem.Text = "Error Locator (CTRL+L)"
        '
        'VSplitButton2
        '
        Me.VSplitButton2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VSplitButton2.BackColor = System.Drawing.Color.Transparent
        Me.VSplitButton2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VSplitButton2.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VSplitButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VSplitButton2.Location = New System.Drawing.Point(120, 26)
        Me.VSplitButton2.Name = "VSplitButton2"
        Me.VSplitButton2.Size = New System.Drawing.Size(270, 41)
        Me.VSplitButton2.NewToolTipTitle = "Define User Name"
        Me.VSplitButton2.TabIndex = 125
        Me.VSplitButton2.Text = "Organisation"
        Me.VSplitButton2.Use_New_ToolTip = True
        Me.VSplitButton2.UseVisualStyleBackColor = False
        Me.VSplitButton2.Vertical_Separator_Position = CType(0, Byte)
        Me.VSplitButton2.Vertical_Separator_Visible = True
        '
        'btn_Director
        '
        Me.btn_Director.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_Director.BackColor = System.Drawing.Color.Transparent
        Me.btn_Director.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Director.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_Director.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Director.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Director.Location = New System.Drawing.Point(406, 26)
        Me.btn_Director.Name = "btn_Director"
        Me.btn_Director.Size = New System.Drawing.Size(270, 41)
        Me.btn_Director.NewToolTipTitle = "Director & Auditor Remuneration"
        Me.btn_Director.TabIndex = 126
        Me.btn_Director.Text = "Director"
        Me.btn_Director.Use_New_ToolTip = True
        Me.btn_Director.UseVisualStyleBackColor = False
        Me.btn_Director.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_Director.Vertical_Separator_Visible = True
        '
        'btn_shareCapital
        '
        Me.btn_shareCapital.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_shareCapital.BackColor = System.Drawing.Color.Transparent
        Me.btn_shareCapital.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_shareCapital.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_shareCapital.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_shareCapital.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_shareCapital.Location = New System.Drawing.Point(699, 26)
        Me.btn_shareCapital.Name = "btn_shareCapital"
        Me.btn_shareCapital.Size = New System.Drawing.Size(270, 41)
        Me.btn_shareCapital.NewToolTipTitle = "Capital Structure & Reserve & Surplus"
        Me.btn_shareCapital.TabIndex = 127
        Me.btn_shareCapital.Text = "Capital(Share Capital)"
        Me.btn_shareCapital.Use_New_ToolTip = True
        Me.btn_shareCapital.UseVisualStyleBackColor = False
        Me.btn_shareCapital.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_shareCapital.Vertical_Separator_Visible = True
        '
        'btn_FixedAssets
        '
        Me.btn_FixedAssets.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_FixedAssets.BackColor = System.Drawing.Color.Transparent
        Me.btn_FixedAssets.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_FixedAssets.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_FixedAssets.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FixedAssets.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_FixedAssets.Location = New System.Drawing.Point(983, 26)
        Me.btn_FixedAssets.Name = "btn_FixedAssets"
        Me.btn_FixedAssets.Size = New System.Drawing.Size(270, 41)
        Me.btn_FixedAssets.NewToolTipTitle = "Property, Plant and Equipment (PPE)"
        Me.btn_FixedAssets.TabIndex = 128
        Me.btn_FixedAssets.Text = "Fixed Assets"
        Me.btn_FixedAssets.Use_New_ToolTip = True
        Me.btn_FixedAssets.UseVisualStyleBackColor = False
        Me.btn_FixedAssets.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_FixedAssets.Vertical_Separator_Visible = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(102, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 13)
        Me.Label1.TabIndex = 129
        Me.Label1.Text = "Entity Configuration"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(218, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 13)
        Me.Label2.TabIndex = 130
        Me.Label2.Text = "Officers' Remuneration"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(471, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 13)
        Me.Label3.TabIndex = 131
        Me.Label3.Text = "Capital & Reserves & N..."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(737, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 13)
        Me.Label4.TabIndex = 132
        Me.Label4.Text = "Fixed Assets & ROU"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(643, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 133
        Me.Label5.Text = "NonCurrentRes"
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Panel1.Controls.Add(Me.btn_Calc)
        Me.Panel1.Controls.Add(Me.btn_OpnTkt)
        Me.Panel1.Controls.Add(Me.btn_teamviewer)
        Me.Panel1.Controls.Add(Me.btn_Word)
        Me.Panel1.Controls.Add(Me.btn_Excel)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(1600, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(446, 119)
        Me.Panel1.TabIndex = 134
        '
        'btn_Calc
        '
        Me.btn_Calc.BackColor = System.Drawing.Color.Transparent
        Me.btn_Calc.BackgroundImage = Global.BSXBRL.My.Resources.Resources.calculatorNw
        Me.btn_Calc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Calc.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_Calc.CheckForLoadFile = True
        Me.btn_Calc.FlatAppearance.BorderSize = 0
        Me.btn_Calc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Calc.ForeColor = System.Drawing.Color.Transparent
        Me.btn_Calc.Location = New System.Drawing.Point(0, 2)
        Me.btn_Calc.Name = "btn_Calc"
        Me.btn_Calc.Size = New System.Drawing.Size(89, 70)
        Me.btn_Calc.TabIndex = 0
        Me.btn_Calc.UseVisualStyleBackColor = False
        '
        'btn_OpnTkt
        '
        Me.btn_OpnTkt.BackColor = System.Drawing.Color.Transparent
        Me.btn_OpnTkt.BackgroundImage = Global.BSXBRL.My.Resources.Resources.ClientNew
        Me.btn_OpnTkt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_OpnTkt.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_OpnTkt.CheckForLoadFile = True
        Me.btn_OpnTkt.FlatAppearance.BorderSize = 0
        Me.btn_OpnTkt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_OpnTkt.ForeColor = System.Drawing.Color.Transparent
        Me.btn_OpnTkt.Location = New System.Drawing.Point(345, 2)
        Me.btn_OpnTkt.Name = "btn_OpnTkt"
        Me.btn_OpnTkt.Size = New System.Drawing.Size(102, 70)
        Me.btn_OpnTkt.TabIndex = 1
        Me.btn_OpnTkt.UseVisualStyleBackColor = False
        '
        'btn_teamviewer
        '
        Me.btn_teamviewer.BackColor = System.Drawing.Color.Transparent
        Me.btn_teamviewer.BackgroundImage = Global.BSXBRL.My.Resources.Resources.teamviwericon
        Me.btn_teamviewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_teamviewer.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_teamviewer.CheckForLoadFile = True
        Me.btn_teamviewer.FlatAppearance.BorderSize = 0
        Me.btn_teamviewer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_teamviewer.ForeColor = System.Drawing.Color.Transparent
        Me.btn_teamviewer.Location = New System.Drawing.Point(237, 2)
        Me.btn_teamviewer.Name = "btn_teamviewer"
        Me.btn_teamviewer.Size = New System.Drawing.Size(102, 70)
        Me.btn_teamviewer.TabIndex = 0
        Me.btn_teamviewer.UseVisualStyleBackColor = False
        '
        'btn_Word
        '
        Me.btn_Word.BackColor = System.Drawing.Color.Transparent
        Me.btn_Word.BackgroundImage = Global.BSXBRL.My.Resources.Resources.WordNew
        Me.btn_Word.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Word.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_Word.CheckForLoadFile = True
        Me.btn_Word.FlatAppearance.BorderSize = 0
        Me.btn_Word.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Word.ForeColor = System.Drawing.Color.Transparent
        Me.btn_Word.Location = New System.Drawing.Point(91, 2)
        Me.btn_Word.Name = "btn_Word"
        Me.btn_Word.Size = New System.Drawing.Size(102, 70)
        Me.btn_Word.TabIndex = 0
        Me.btn_Word.UseVisualStyleBackColor = False
        '
        'btn_Excel
        '
        Me.btn_Excel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Excel.BackgroundImage = Global.BSXBRL.My.Resources.Resources.ExcelNew
        Me.btn_Excel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Excel.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_Excel.CheckForLoadFile = True
        Me.btn_Excel.FlatAppearance.BorderSize = 0
        Me.btn_Excel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Excel.ForeColor = System.Drawing.Color.Transparent
        Me.btn_Excel.Location = New System.Drawing.Point(200, 2)
        Me.btn_Excel.Name = "btn_Excel"
        Me.btn_Excel.Size = New System.Drawing.Size(102, 70)
        Me.btn_Excel.TabIndex = 0
        Me.btn_Excel.UseVisualStyleBackColor = False
        '
        'Vbtn_Video
        '
        Me.Vbtn_Video.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Vbtn_Video.BackColor = System.Drawing.Color.Transparent
        Me.Vbtn_Video.BackgroundImage = CType(resources.GetObject("Vbtn_Video.BackgroundImage"), System.Drawing.Image)
        Me.Vbtn_Video.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Vbtn_Video.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.Vbtn_Video.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.Vbtn_Video.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Vbtn_Video.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Vbtn_Video.Location = New System.Drawing.Point(1864, 11)
        Me.Vbtn_Video.Name = "Vbtn_Video"
        Me.Vbtn_Video.Size = New System.Drawing.Size(153, 62)
        Me.Vbtn_Video.TabIndex = 139
        Me.Vbtn_Video.Text = "Video Tutorials"
        Me.Vbtn_Video.Use_New_ToolTip = True
        Me.Vbtn_Video.UseVisualStyleBackColor = False
        Me.Vbtn_Video.Vertical_Separator_Position = CType(0, Byte)
        Me.Vbtn_Video.Vertical_Separator_Visible = False
        Me.Vbtn_Video.Visible = False
        '
        'btn_importXml
        '
        Me.btn_importXml.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_importXml.BackColor = System.Drawing.Color.Transparent
        Me.btn_importXml.BackgroundImage = CType(resources.GetObject("btn_importXml.BackgroundImage"), System.Drawing.Image)
        Me.btn_importXml.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_importXml.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_importXml.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.btn_importXml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_importXml.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_importXml.Location = New System.Drawing.Point(1783, 26)
        Me.btn_importXml.Name = "btn_importXml"
        Me.btn_importXml.Size = New System.Drawing.Size(105, 70)
        Me.btn_importXml.TabIndex = 137
        Me.btn_importXml.Text = "Import Xml"
        Me.btn_importXml.Use_New_ToolTip = True
        Me.btn_importXml.UseVisualStyleBackColor = False
        Me.btn_importXml.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_importXml.Vertical_Separator_Visible = True
        '
        'PictureBox17
        '
        Me.PictureBox17.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox17.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_1_01
        Me.PictureBox17.Location = New System.Drawing.Point(314, 30)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox17.TabIndex = 369
        Me.PictureBox17.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox5.Image = Global.BSXBRL.My.Resources.Resources.vertical_arrow_midum_4_01
        Me.PictureBox5.Location = New System.Drawing.Point(1530, 26)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(64, 73)
        Me.PictureBox5.TabIndex = 370
        Me.PictureBox5.TabStop = False
        '
        'PictureBox20
        '
        Me.PictureBox20.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox20.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox20.Location = New System.Drawing.Point(1114, 30)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(104, 37)
        Me.PictureBox20.TabIndex = 371
        Me.PictureBox20.TabStop = False
        '
        'PictureBox16
        '
        Me.PictureBox16.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox16.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox16.Location = New System.Drawing.Point(821, 30)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(104, 37)
        Me.PictureBox16.TabIndex = 372
        Me.PictureBox16.TabStop = False
        '
        'PictureBox15
        '
        Me.PictureBox15.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox15.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_1_01
        Me.PictureBox15.Location = New System.Drawing.Point(1392, 30)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox15.TabIndex = 373
        Me.PictureBox15.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox2.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_1_01
        Me.PictureBox2.Location = New System.Drawing.Point(1950, 26)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(84, 42)
        Me.PictureBox2.TabIndex = 374
        Me.PictureBox2.TabStop = False
        '
        'PictureBox36
        '
        Me.PictureBox36.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox36.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox36.Location = New System.Drawing.Point(555, 30)
        Me.PictureBox36.Name = "PictureBox36"
        Me.PictureBox36.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox36.TabIndex = 371
        Me.PictureBox36.TabStop = False
        '
        'PictureBox35
        '
        Me.PictureBox35.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox35.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox35.Location = New System.Drawing.Point(262, 30)
        Me.PictureBox35.Name = "PictureBox35"
        Me.PictureBox35.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox35.TabIndex = 376
        Me.PictureBox35.TabStop = False
        '
        'PictureBox34
        '
        Me.PictureBox34.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox34.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox34.Location = New System.Drawing.Point(647, 30)
        Me.PictureBox34.Name = "PictureBox34"
        Me.PictureBox34.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox34.TabIndex = 371
        Me.PictureBox34.TabStop = False
        '
        'PictureBox33
        '
        Me.PictureBox33.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox33.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox33.Location = New System.Drawing.Point(735, 30)
        Me.PictureBox33.Name = "PictureBox33"
        Me.PictureBox33.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox33.TabIndex = 371
        Me.PictureBox33.TabStop = False
        '
        'btn_NT2
        '
        Me.btn_NT2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_NT2.BackColor = System.Drawing.Color.Transparent
        Me.btn_NT2.BackgroundImage = CType(resources.GetObject("btn_NT2.BackgroundImage"), System.Drawing.Image)
        Me.btn_NT2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_NT2.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_NT2.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.btn_NT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NT2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_NT2.Location = New System.Drawing.Point(1700, 11)
        Me.btn_NT2.Name = "btn_NT2"
        Me.btn_NT2.Size = New System.Drawing.Size(153, 62)
        Me.btn_NT2.TabIndex = 139
        Me.btn_NT2.Text = "Notes Bursary"
        Me.btn_NT2.Use_New_ToolTip = True
        Me.btn_NT2.UseVisualStyleBackColor = False
        Me.btn_NT2.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_NT2.Vertical_Separator_Visible = False
        Me.btn_NT2.Visible = False
        '
        'btn_NT1
        '
        Me.btn_NT1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_NT1.BackColor = System.Drawing.Color.Transparent
        Me.btn_NT1.BackgroundImage = CType(resources.GetObject("btn_NT1.BackgroundImage"), System.Drawing.Image)
        Me.btn_NT1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_NT1.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_NT1.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.btn_NT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NT1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_NT1.Location = New System.Drawing.Point(1680, 11)
        Me.btn_NT1.Name = "btn_NT1"
        Me.btn_NT1.Size = New System.Drawing.Size(153, 62)
        Me.btn_NT1.TabIndex = 139
        Me.btn_NT1.Text = "Title Bursary"
        Me.btn_NT1.Use_New_ToolTip = True
        Me.btn_NT1.UseVisualStyleBackColor = False
        Me.btn_NT1.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_NT1.Vertical_Separator_Visible = False
        Me.btn_NT1.Visible = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox7.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_3_011
        Me.PictureBox7.Location = New System.Drawing.Point(676, 26)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(57, 42)
        Me.PictureBox7.TabIndex = 370
        Me.PictureBox7.TabStop = False
        '
        'PictureBox28
        '
        Me.PictureBox28.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox28.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox28.Location = New System.Drawing.Point(1536, 34)
        Me.PictureBox28.Name = "PictureBox28"
        Me.PictureBox28.Size = New System.Drawing.Size(90, 37)
        Me.PictureBox28.TabIndex = 371
        Me.PictureBox28.TabStop = False
        '
        'PictureBox30
        '
        Me.PictureBox30.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox30.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_3_011
        Me.PictureBox30.Location = New System.Drawing.Point(1257, 26)
        Me.PictureBox30.Name = "PictureBox30"
        Me.PictureBox30.Size = New System.Drawing.Size(50, 37)
        Me.PictureBox30.TabIndex = 370
        Me.PictureBox30.TabStop = False
        '
        'PictureBox32
        '
        Me.PictureBox32.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox32.Image = Global.BSXBRL.My.Resources.Resources.vertical_arrow_midum_4_011
        Me.PictureBox32.Location = New System.Drawing.Point(1944, 26)
        Me.PictureBox32.Name = "PictureBox32"
        Me.PictureBox32.Size = New System.Drawing.Size(64, 73)
        Me.PictureBox32.TabIndex = 370
        Me.PictureBox32.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox1.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_3_011
        Me.PictureBox1.Location = New System.Drawing.Point(959, 26)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(59, 42)
        Me.PictureBox1.TabIndex = 370
        Me.PictureBox1.TabStop = False
        '
        'btn_WhatsNew
        '
        Me.btn_WhatsNew.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_WhatsNew.BackColor = System.Drawing.Color.Transparent
        Me.btn_WhatsNew.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_WhatsNew.CheckForLoadFile = True
        Me.btn_WhatsNew.Image = CType(resources.GetObject("btn_WhatsNew.Image"), System.Drawing.Image)
        Me.btn_WhatsNew.Location = New System.Drawing.Point(1912, 0)
        Me.btn_WhatsNew.Name = "btn_WhatsNew"
        Me.btn_WhatsNew.Size = New System.Drawing.Size(122, 27)
        Me.btn_WhatsNew.TabIndex = 135
        Me.btn_WhatsNew.UseVisualStyleBackColor = False
        Me.btn_WhatsNew.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_WhatsNew.Vertical_Separator_Visible = False
        Me.btn_WhatsNew.Visible = False
        '
        'btn_Search
        '
        Me.btn_Search.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_Search.BackColor = System.Drawing.Color.Transparent
        Me.btn_Search.BackgroundImage = CType(resources.GetObject("btn_Search.BackgroundImage"), System.Drawing.Image)
        Me.btn_Search.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Search.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_Search.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.btn_Search.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Search.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Search.Location = New System.Drawing.Point(1491, 11)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(153, 62)
        Me.btn_Search.TabIndex = 138
        Me.btn_Search.Text = "Search (Alt + /)"
        Me.btn_Search.Use_New_ToolTip = True
        Me.btn_Search.UseVisualStyleBackColor = False
        Me.btn_Search.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_Search.Vertical_Separator_Visible = False
        Me.btn_Search.Visible = False
        '
        'VSplitButton1
        '
        Me.VSplitButton1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VSplitButton1.BackColor = System.Drawing.Color.Transparent
        Me.VSplitButton1.BackgroundImage = Global.BSXBRL.My.Resources.Resources.Button_png
        Me.VSplitButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VSplitButton1.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VSplitButton1.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.VSplitButton1.CheckForLoadFile = True
        Me.VSplitButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton1.Location = New System.Drawing.Point(683, 26)
        Me.VSplitButton1.Name = "VSplitButton1"
        Me.VSplitButton1.Size = New System.Drawing.Size(52, 41)
        Me.VSplitButton1.NewToolTipTitle = "importXml"
        Me.VSplitButton1.TabIndex = 139
        Me.VSplitButton1.Use_New_ToolTip = True
        Me.VSplitButton1.UseVisualStyleBackColor = False
        Me.VSplitButton1.Vertical_Separator_Position = CType(0, Byte)
        Me.VSplitButton1.Vertical_Separator_Visible = True
        '
        'VSplitButton5
        '
        Me.VSplitButton5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VSplitButton5.BackColor = System.Drawing.Color.Transparent
        Me.VSplitButton5.BackgroundImage = CType(resources.GetObject("VSplitButton5.BackgroundImage"), System.Drawing.Image)
        Me.VSplitButton5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VSplitButton5.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VSplitButton5.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.VSplitButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VSplitButton5.Location = New System.Drawing.Point(905, 26)
        Me.VSplitButton5.Name = "VSplitButton5"
        Me.VSplitButton5.Size = New System.Drawing.Size(54, 41)
        Me.VSplitButton5.TabIndex = 139
        Me.VSplitButton5.Use_New_ToolTip = True
        Me.VSplitButton5.UseVisualStyleBackColor = False
        Me.VSplitButton5.Vertical_Separator_Position = CType(0, Byte)
        Me.VSplitButton5.Vertical_Separator_Visible = True
        '
        'VSplitButton3
        '
        Me.VSplitButton3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VSplitButton3.BackColor = System.Drawing.Color.Transparent
        Me.VSplitButton3.BackgroundImage = CType(resources.GetObject("VSplitButton3.BackgroundImage"), System.Drawing.Image)
        Me.VSplitButton3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VSplitButton3.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VSplitButton3.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.VSplitButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VSplitButton3.Location = New System.Drawing.Point(1310, 26)
        Me.VSplitButton3.Name = "VSplitButton3"
        Me.VSplitButton3.Size = New System.Drawing.Size(55, 41)
        Me.VSplitButton3.TabIndex = 127
        Me.VSplitButton3.Use_New_ToolTip = True
        Me.VSplitButton3.UseVisualStyleBackColor = False
        Me.VSplitButton3.Vertical_Separator_Position = CType(0, Byte)
        Me.VSplitButton3.Vertical_Separator_Visible = True
        '
        'VSplitButton4
        '
        Me.VSplitButton4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VSplitButton4.BackColor = System.Drawing.Color.Transparent
        Me.VSplitButton4.BackgroundImage = CType(resources.GetObject("VSplitButton4.BackgroundImage"), System.Drawing.Image)
        Me.VSplitButton4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VSplitButton4.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VSplitButton4.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.VSplitButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VSplitButton4.Location = New System.Drawing.Point(1587, 26)
        Me.VSplitButton4.Name = "VSplitButton4"
        Me.VSplitButton4.Size = New System.Drawing.Size(52, 41)
        Me.VSplitButton4.TabIndex = 138
        Me.VSplitButton4.Use_New_ToolTip = True
        Me.VSplitButton4.UseVisualStyleBackColor = False
        Me.VSplitButton4.Vertical_Separator_Position = CType(0, Byte)
        Me.VSplitButton4.Vertical_Separator_Visible = True
        '
        'VButton1
        '
        Me.VButton1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VButton1.BackColor = System.Drawing.Color.Transparent
        Me.VButton1.BackgroundImage = CType(resources.GetObject("VButton1.BackgroundImage"), System.Drawing.Image)
        Me.VButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VButton1.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VButton1.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.VButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VButton1.Location = New System.Drawing.Point(2039, 26)
        Me.VButton1.Name = "VButton1"
        Me.VButton1.Size = New System.Drawing.Size(270, 41)
        Me.VButton1.NewToolTipTitle = "Load Static tables"
        Me.VButton1.TabIndex = 128
        Me.VButton1.Text = "Tables"
        Me.VButton1.Use_New_ToolTip = True
        Me.VButton1.UseVisualStyleBackColor = False
        Me.VButton1.Vertical_Separator_Position = CType(0, Byte)
        Me.VButton1.Vertical_Separator_Visible = True
        '
        'btn_NT
        '
        Me.btn_NT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_NT.BackColor = System.Drawing.Color.Transparent
        Me.btn_NT.BackgroundImage = CType(resources.GetObject("btn_NT.BackgroundImage"), System.Drawing.Image)
        Me.btn_NT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_NT.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_NT.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.btn_NT.CheckForLoadFile = True
        Me.btn_NT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_NT.Location = New System.Drawing.Point(2314, 11)
        Me.btn_NT.Name = "btn_NT"
        Me.btn_NT.Size = New System.Drawing.Size(153, 62)
        Me.btn_NT.TabIndex = 139
        Me.btn_NT.Text = "NT (Alt + T)"
        Me.btn_NT.Use_New_ToolTip = True
        Me.btn_NT.UseVisualStyleBackColor = False
        Me.btn_NT.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_NT.Vertical_Separator_Visible = False
        Me.btn_NT.Visible = False
        '
        'VSpBtn_StaticTables
        '
        Me.VSpBtn_StaticTables.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VSpBtn_StaticTables.BackColor = System.Drawing.Color.Transparent
        Me.VSpBtn_StaticTables.BackgroundImage = Global.BSXBRL.My.Resources.Resources.Button_png
        Me.VSpBtn_StaticTables.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VSpBtn_StaticTables.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VSpBtn_StaticTables.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.VSpBtn_StaticTables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSpBtn_StaticTables.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VSpBtn_StaticTables.Location = New System.Drawing.Point(2305, 26)
        Me.VSpBtn_StaticTables.Name = "VSpBtn_StaticTables"
        Me.VSpBtn_StaticTables.Size = New System.Drawing.Size(55, 41)
        Me.VSpBtn_StaticTables.NewToolTipTitle = "Load Static tables"
        Me.VSpBtn_StaticTables.Use_New_ToolTip = True
        Me.VSpBtn_StaticTables.UseVisualStyleBackColor = False
        Me.VSpBtn_StaticTables.Vertical_Separator_Position = CType(0, Byte)
        Me.VSpBtn_StaticTables.Vertical_Separator_Visible = True
        '
        'btn_Masters
        '
        Me.btn_Masters.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_Masters.BackColor = System.Drawing.Color.Transparent
        Me.btn_Masters.BackgroundImage = CType(resources.GetObject("btn_Masters.BackgroundImage"), System.Drawing.Image)
        Me.btn_Masters.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Masters.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_Masters.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.btn_Masters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Masters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Masters.Location = New System.Drawing.Point(2369, 26)
        Me.btn_Masters.Name = "btn_Masters"
        Me.btn_Masters.Size = New System.Drawing.Size(153, 62)
        Me.btn_Masters.NewToolTipTitle = "Master"
        Me.btn_Masters.TabIndex = 6
        Me.btn_Masters.Text = "Masters"
        Me.btn_Masters.Use_New_ToolTip = True
        Me.btn_Masters.UseVisualStyleBackColor = False
        Me.btn_Masters.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_Masters.Vertical_Separator_Visible = False
        Me.btn_Masters.Visible = False
        '
        'btn_FT
        '
        Me.btn_FT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_FT.BackColor = System.Drawing.Color.Transparent
        Me.btn_FT.BackgroundImage = CType(resources.GetObject("btn_FT.BackgroundImage"), System.Drawing.Image)
        Me.btn_FT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_FT.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_FT.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.btn_FT.CheckForLoadFile = True
        Me.btn_FT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_FT.Location = New System.Drawing.Point(2155, 11)
        Me.btn_FT.Name = "btn_FT"
        Me.btn_FT.Size = New System.Drawing.Size(153, 62)
        Me.btn_FT.TabIndex = 139
        Me.btn_FT.Text = "Deferred Tax"
        Me.btn_FT.Use_New_ToolTip = True
        Me.btn_FT.UseVisualStyleBackColor = False
        Me.btn_FT.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_FT.Vertical_Separator_Visible = False
        Me.btn_FT.Visible = False
        '
        'PictureBox26
        '
        Me.PictureBox26.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox26.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_1_01
        Me.PictureBox26.Location = New System.Drawing.Point(168, 30)
        Me.PictureBox26.Name = "PictureBox26"
        Me.PictureBox26.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox26.TabIndex = 378
        Me.PictureBox26.TabStop = False
        '
        'PictureBox12
        '
        Me.PictureBox12.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox12.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox12.Location = New System.Drawing.Point(2146, 60)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox12.TabIndex = 378
        Me.PictureBox12.TabStop = False
        '
        'PictureBox10
        '
        Me.PictureBox10.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox10.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_3_011
        Me.PictureBox10.Location = New System.Drawing.Point(2308, 26)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(50, 37)
        Me.PictureBox10.TabIndex = 370
        Me.PictureBox10.TabStop = False
        '
        'PictureBox11
        '
        Me.PictureBox11.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox11.Image = Global.BSXBRL.My.Resources.Resources.vertical_arrow_midum_4_011
        Me.PictureBox11.Location = New System.Drawing.Point(2372, 26)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(64, 73)
        Me.PictureBox11.TabIndex = 370
        Me.PictureBox11.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox6.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        Me.PictureBox6.Location = New System.Drawing.Point(853, 30)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox6.TabIndex = 362
        Me.PictureBox6.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox4.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        Me.PictureBox4.Location = New System.Drawing.Point(13, 30)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(86, 37)
        Me.PictureBox4.TabIndex = 362
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox3.Image = Global.BSXBRL.My.Resources.Resources.vertical_arrow_midum_4_01
        Me.PictureBox3.Location = New System.Drawing.Point(98, 26)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(64, 73)
        Me.PictureBox3.TabIndex = 361
        Me.PictureBox3.TabStop = False
        '
        'VButton6
        '
        Me.VButton6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VButton6.BackColor = System.Drawing.Color.Transparent
        Me.VButton6.BackgroundImage = CType(resources.GetObject("VButton6.BackgroundImage"), System.Drawing.Image)
        Me.VButton6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VButton6.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VButton6.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.VButton6.CheckForLoadFile = True
        Me.VButton6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VButton6.Location = New System.Drawing.Point(606, 11)
        Me.VButton6.Name = "VButton6"
        Me.VButton6.Size = New System.Drawing.Size(153, 62)
        Me.VButton6.TabIndex = 140
        Me.VButton6.Text = "Script(Alt + K Ctrl + Alt + C)"
        Me.VButton6.Use_New_ToolTip = True
        Me.VButton6.UseVisualStyleBackColor = False
        Me.VButton6.Vertical_Separator_Position = CType(0, Byte)
        Me.VButton6.Vertical_Separator_Visible = True
        '
        'VButton5
        '
        Me.VButton5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VButton5.BackColor = System.Drawing.Color.Transparent
        Me.VButton5.BackgroundImage = CType(resources.GetObject("VButton5.BackgroundImage"), System.Drawing.Image)
        Me.VButton5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VButton5.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VButton5.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.VButton5.CheckForLoadFile = True
        Me.VButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VButton5.Location = New System.Drawing.Point(289, 11)
        Me.VButton5.Name = "VButton5"
        Me.VButton5.Size = New System.Drawing.Size(153, 62)
        Me.VButton5.TabIndex = 141
        Me.VButton5.Text = "Ratios"
        Me.VButton5.Use_New_ToolTip = True
        Me.VButton5.UseVisualStyleBackColor = False
        Me.VButton5.Vertical_Separator_Position = CType(0, Byte)
        Me.VButton5.Vertical_Separator_Visible = True
        '
        'VButton4
        '
        Me.VButton4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VButton4.BackColor = System.Drawing.Color.Transparent
        Me.VButton4.BackgroundImage = CType(resources.GetObject("VButton4.BackgroundImage"), System.Drawing.Image)
        Me.VButton4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VButton4.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.VButton4.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.VButton4.CheckForLoadFile = True
        Me.VButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VButton4.Location = New System.Drawing.Point(1404, 11)
        Me.VButton4.Name = "VButton4"
        Me.VButton4.Size = New System.Drawing.Size(153, 62)
        Me.VButton4.TabIndex = 140
        Me.VButton4.Text = "Auditors Remunration"
        Me.VButton4.Use_New_ToolTip = True
        Me.VButton4.UseVisualStyleBackColor = False
        Me.VButton4.Vertical_Separator_Position = CType(0, Byte)
        Me.VButton4.Vertical_Separator_Visible = True
        '
        'Btn_Exit
        '
        Me.Btn_Exit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Exit.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Exit.BackgroundImage = CType(resources.GetObject("Btn_Exit.BackgroundImage"), System.Drawing.Image)
        Me.Btn_Exit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Btn_Exit.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.Btn_Exit.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.Btn_Exit.CheckForLoadFile = True
        Me.Btn_Exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Exit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Btn_Exit.Location = New System.Drawing.Point(3954, 11)
        Me.Btn_Exit.Name = "Btn_Exit"
        Me.Btn_Exit.Size = New System.Drawing.Size(124, 62)
        Me.Btn_Exit.TabIndex = 139
        Me.Btn_Exit.Use_New_ToolTip = True
        Me.Btn_Exit.UseVisualStyleBackColor = False
        Me.Btn_Exit.Vertical_Separator_Position = CType(0, Byte)
        Me.Btn_Exit.Vertical_Separator_Visible = True
        Me.Btn_Exit.Visible = False
        '
        'PictureBox27
        '
        Me.PictureBox27.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox27.Image = Global.BSXBRL.My.Resources.Resources.vertical_long_arrow__5_01
        Me.PictureBox27.Location = New System.Drawing.Point(3358, 45)
        Me.PictureBox27.Name = "PictureBox27"
        Me.PictureBox27.Size = New System.Drawing.Size(118, 37)
        Me.PictureBox27.TabIndex = 379
        Me.PictureBox27.TabStop = False
        '
        'btn_importXmlNew
        '
        Me.btn_importXmlNew.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_importXmlNew.BackColor = System.Drawing.Color.Transparent
        Me.btn_importXmlNew.BackgroundImage = CType(resources.GetObject("btn_importXmlNew.BackgroundImage"), System.Drawing.Image)
        Me.btn_importXmlNew.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_importXmlNew.ButtonApperance = FormContCS.CONTROLS_THEME.Default
        Me.btn_importXmlNew.ButtonBorder = FormContCS.ButtonBorderStyle.[Default]
        Me.btn_importXmlNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_importXmlNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_importXmlNew.Location = New System.Drawing.Point(3233, 26)
        Me.btn_importXmlNew.Name = "btn_importXmlNew"
        Me.btn_importXmlNew.Size = New System.Drawing.Size(122, 70)
        Me.btn_importXmlNew.NewToolTipTitle = "Tools"
        Me.btn_importXmlNew.TabIndex = 145
        Me.btn_importXmlNew.Text = "Master Import"
        Me.btn_importXmlNew.Use_New_ToolTip = True
        Me.btn_importXmlNew.UseVisualStyleBackColor = False
        Me.btn_importXmlNew.Vertical_Separator_Position = CType(0, Byte)
        Me.btn_importXmlNew.Vertical_Separator_Visible = False
        '
        'Xml_Menu
        '
        Me.Xml_Menu.Name = "Xml_Menu"
        Me.Xml_Menu.Size = New System.Drawing.Size(61, 4)
        '
        'FlowDiagram3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.btn_importXmlNew)
        Me.Controls.Add(Me.Vbtn_Video)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn_importXml)
        Me.Controls.Add(Me.PictureBox17)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox20)
        Me.Controls.Add(Me.PictureBox16)
        Me.Controls.Add(Me.PictureBox15)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox36)
        Me.Controls.Add(Me.PictureBox35)
        Me.Controls.Add(Me.PictureBox34)
        Me.Controls.Add(Me.PictureBox33)
        Me.Controls.Add(Me.btn_NT2)
        Me.Controls.Add(Me.btn_NT1)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox28)
        Me.Controls.Add(Me.PictureBox30)
        Me.Controls.Add(Me.PictureBox32)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btn_WhatsNew)
        Me.Controls.Add(Me.btn_Search)
        Me.Controls.Add(Me.VSplitButton1)
        Me.Controls.Add(Me.VSplitButton5)
        Me.Controls.Add(Me.VSplitButton3)
        Me.Controls.Add(Me.VSplitButton4)
        Me.Controls.Add(Me.VButton1)
        Me.Controls.Add(Me.btn_NT)
        Me.Controls.Add(Me.VSplitButton2)
        Me.Controls.Add(Me.btn_Director)
        Me.Controls.Add(Me.VSpBtn_StaticTables)
        Me.Controls.Add(Me.btn_shareCapital)
        Me.Controls.Add(Me.btn_Masters)
        Me.Controls.Add(Me.btn_FixedAssets)
        Me.Controls.Add(Me.btn_FT)
        Me.Controls.Add(Me.PictureBox26)
        Me.Controls.Add(Me.PictureBox12)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.PictureBox11)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.VButton6)
        Me.Controls.Add(Me.VButton5)
        Me.Controls.Add(Me.VButton4)
        Me.Controls.Add(Me.Btn_Exit)
        Me.Controls.Add(Me.PictureBox27)
        Me.Name = "FlowDiagram3"
        Me.Size = New System.Drawing.Size(3987, 79)
        Me.menu_Master.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox27, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
