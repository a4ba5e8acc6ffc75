Imports System.ComponentModel
Imports AdvancedDataGridView




Partial Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_TagNotes))
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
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
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me._components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.AddScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLinkageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeSignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLinkedScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrentYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.cms4_AddSch = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToScheduleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToParentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms4_RemoveSch = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLinkedScheduleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bkw_FillTree = New System.ComponentModel.BackgroundWorker()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Cmb_SelectYear = New WebControl.WebCombo()
        Me.btn_Export = New System.Windows.Forms.Button()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_help = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_Message = New System.Windows.Forms.Label()
        Me.btn_Reconcile = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.AxSpreadsheet1 = New AxOWC11.AxSpreadsheet()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.WebTextBox2 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CalendarTree = New AdvancedDataGridView.TreeGridView()
        Me.Column1 = New AdvancedDataGridView.TreeGridColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.trv_Calculation = New AdvancedDataGridView.TreeGridView()
        Me.Column6 = New AdvancedDataGridView.TreeGridColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_Act = New System.Windows.Forms.Button()
        Me.TagTreeColumn = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Schedule = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_CurrAmnt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PreAmnt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.GradientPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.CalendarTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trv_Calculation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(123, 48)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.AddToolStripMenuItem.Text = "Add "
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace "
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "occ.ico")
        Me.ImageList1.Images.SetKeyName(1, "most.ico")
        Me.ImageList1.Images.SetKeyName(2, "least.ico")
        Me.ImageList1.Images.SetKeyName(3, "null.ico")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddScheduleToolStripMenuItem, Me.TreeToolStripMenuItem, Me.PropertiesToolStripMenuItem, Me.GoToScheduleToolStripMenuItem, Me.GoToolStripMenuItem, Me.RemoveLinkageToolStripMenuItem, Me.ChangeSignToolStripMenuItem, Me.ViewDetailsToolStripMenuItem, Me.RemoveLinkedScheduleToolStripMenuItem, Me.ToolStripMenuItem1, Me.AddFootNoteToolStripMenuItem, Me.RemoveFootNoteToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(170, 246)
        '
        'AddScheduleToolStripMenuItem
        '
        Me.AddScheduleToolStripMenuItem.Name = "AddScheduleToolStripMenuItem"
        Me.AddScheduleToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.AddScheduleToolStripMenuItem.Text = "Add Schedule"
        '
        'TreeToolStripMenuItem
        '
        Me.TreeToolStripMenuItem.Name = "TreeToolStripMenuItem"
        Me.TreeToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.TreeToolStripMenuItem.Text = "Tree"
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'GoToScheduleToolStripMenuItem
        '
        Me.GoToScheduleToolStripMenuItem.Name = "GoToScheduleToolStripMenuItem"
        Me.GoToScheduleToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.GoToScheduleToolStripMenuItem.Text = "Go To Schedule"
        '
        'GoToolStripMenuItem
        '
        Me.GoToolStripMenuItem.Name = "GoToolStripMenuItem"
        Me.GoToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.GoToolStripMenuItem.Text = "Select"
        '
        'RemoveLinkageToolStripMenuItem
        '
        Me.RemoveLinkageToolStripMenuItem.Name = "RemoveLinkageToolStripMenuItem"
        Me.RemoveLinkageToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.RemoveLinkageToolStripMenuItem.Text = "Remove Linkage"
        '
        'ChangeSignToolStripMenuItem
        '
        Me.ChangeSignToolStripMenuItem.Name = "ChangeSignToolStripMenuItem"
        Me.ChangeSignToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ChangeSignToolStripMenuItem.Text = "Change Sign"
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "View Details"
        '
        'RemoveLinkedScheduleToolStripMenuItem
        '
        Me.RemoveLinkedScheduleToolStripMenuItem.Name = "RemoveLinkedScheduleToolStripMenuItem"
        Me.RemoveLinkedScheduleToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.RemoveLinkedScheduleToolStripMenuItem.Text = "Remove Schedule"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(169, 22)
        Me.ToolStripMenuItem1.Text = "Sort Children"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(91, 22)
        Me.ToolStripMenuItem2.Text = "Asc"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(91, 22)
        Me.ToolStripMenuItem3.Text = "Dese"
        '
        'AddFootNoteToolStripMenuItem
        '
        Me.AddFootNoteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentYearToolStripMenuItem, Me.PreviousYearToolStripMenuItem})
        Me.AddFootNoteToolStripMenuItem.Name = "AddFootNoteToolStripMenuItem"
        Me.AddFootNoteToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.AddFootNoteToolStripMenuItem.Text = "Add FootNote"
        '
        'CurrentYearToolStripMenuItem
        '
        Me.CurrentYearToolStripMenuItem.Name = "CurrentYearToolStripMenuItem"
        Me.CurrentYearToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CurrentYearToolStripMenuItem.Text = "Current Year"
        '
        'PreviousYearToolStripMenuItem
        '
        Me.PreviousYearToolStripMenuItem.Name = "PreviousYearToolStripMenuItem"
        Me.PreviousYearToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.PreviousYearToolStripMenuItem.Text = "Previous Year"
        '
        'RemoveFootNoteToolStripMenuItem
        '
        Me.RemoveFootNoteToolStripMenuItem.Name = "RemoveFootNoteToolStripMenuItem"
        Me.RemoveFootNoteToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.RemoveFootNoteToolStripMenuItem.Text = "Remove FootNote"
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms4_AddSch, Me.PropertiesToolStripMenuItem1, Me.GoToScheduleToolStripMenuItem1, Me.GoToParentToolStripMenuItem, Me.cms4_RemoveSch, Me.RemoveLinkedScheduleToolStripMenuItem1, Me.ExpandAllToolStripMenuItem})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip4"
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(154, 158)
        '
        'cms4_AddSch
        '
        Me.cms4_AddSch.Name = "cms4_AddSch"
        Me.cms4_AddSch.Size = New System.Drawing.Size(153, 22)
        Me.cms4_AddSch.Text = "Add Schedule"
        '
        'PropertiesToolStripMenuItem1
        '
        Me.PropertiesToolStripMenuItem1.Name = "PropertiesToolStripMenuItem1"
        Me.PropertiesToolStripMenuItem1.Size = New System.Drawing.Size(153, 22)
        Me.PropertiesToolStripMenuItem1.Text = "Properties"
        '
        'GoToScheduleToolStripMenuItem1
        '
        Me.GoToScheduleToolStripMenuItem1.Name = "GoToScheduleToolStripMenuItem1"
        Me.GoToScheduleToolStripMenuItem1.Size = New System.Drawing.Size(153, 22)
        Me.GoToScheduleToolStripMenuItem1.Text = "Go To Schedule"
        '
        'GoToParentToolStripMenuItem
        '
        Me.GoToParentToolStripMenuItem.Name = "GoToParentToolStripMenuItem"
        Me.GoToParentToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.GoToParentToolStripMenuItem.Text = "Select"
        '
        'cms4_RemoveSch
        '
        Me.cms4_RemoveSch.Name = "cms4_RemoveSch"
        Me.cms4_RemoveSch.Size = New System.Drawing.Size(153, 22)
        Me.cms4_RemoveSch.Text = "Remove Linkage"
        '
        'RemoveLinkedScheduleToolStripMenuItem1
        '
        Me.RemoveLinkedScheduleToolStripMenuItem1.Name = "RemoveLinkedScheduleToolStripMenuItem1"
        Me.RemoveLinkedScheduleToolStripMenuItem1.Size = New System.Drawing.Size(153, 22)
        Me.RemoveLinkedScheduleToolStripMenuItem1.Text = "Remove Schedule"
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand All"
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.White
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.ColorDepth = 8
        Me.GradientPanel1.Controls.Add(Me.TableLayoutPanel1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.White
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(1016, 720)
        Me.GradientPanel1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1016, 720)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 11
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.Controls.Add(Me.Button1, 9, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Cmb_SelectYear, 8, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btn_Export, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btn_Print, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btn_Load, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btn_Close, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btn_help, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btn_Reconcile, 7, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1016, 36)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = Global.BSXBRL.My.Resources.Resources.Printer
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button1.Location = New System.Drawing.Point(856, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 26)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "&Print"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Cmb_SelectYear
        '
        Me.Cmb_SelectYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Cmb_SelectYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        CBalloonToolTip1.BackColor = 16761087
        CBalloonToolTip1.Centered = True
        CBalloonToolTip1.DelayTime = 1000
        CBalloonToolTip1.ForeColor = 8355584
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = True
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 5000
        Me.Cmb_SelectYear.BaloonToolTip = CBalloonToolTip1
        Me.Cmb_SelectYear.BaseCombo = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_SelectYear.EnterColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Cmb_SelectYear.EnterForeColor = System.Drawing.Color.Black
        Me.Cmb_SelectYear.ForeColor = System.Drawing.Color.Black
        Me.Cmb_SelectYear.ImeMode = System.Windows.Forms.ImeMode.On
        Me.Cmb_SelectYear.Items.AddRange(New Object() {"Current", "Previous"})
        Me.Cmb_SelectYear.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Cmb_SelectYear.LeaveForeColor = System.Drawing.Color.Black
        Me.Cmb_SelectYear.Location = New System.Drawing.Point(763, 0)
        Me.Cmb_SelectYear.Margin = New System.Windows.Forms.Padding(0)
        Me.Cmb_SelectYear.Name = "Cmb_SelectYear"
        Me.Cmb_SelectYear.Size = New System.Drawing.Size(93, 26)
        Me.Cmb_SelectYear.TabIndex = 10
        Me.Cmb_SelectYear.Text_Align = WebControl.WebCombo.MText_Align.Right
        Me.Cmb_SelectYear.Visible = False
        '
        'btn_Export
        '
        Me.btn_Export.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Export.Image = Global.BSXBRL.My.Resources.Resources.export
        Me.btn_Export.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_Export.Location = New System.Drawing.Point(65, 0)
        Me.btn_Export.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Size = New System.Drawing.Size(85, 26)
        Me.btn_Export.TabIndex = 2
        Me.btn_Export.Text = " &Export"
        Me.btn_Export.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Export.UseVisualStyleBackColor = True
        '
        'btn_Print
        '
        Me.btn_Print.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Print.Image = Global.BSXBRL.My.Resources.Resources.Printer
        Me.btn_Print.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_Print.Location = New System.Drawing.Point(150, 0)
        Me.btn_Print.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(85, 26)
        Me.btn_Print.TabIndex = 4
        Me.btn_Print.Text = "&Print"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'btn_Load
        '
        Me.btn_Load.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Load.Image = Global.BSXBRL.My.Resources.Resources.Import
        Me.btn_Load.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_Load.Location = New System.Drawing.Point(235, 0)
        Me.btn_Load.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(85, 26)
        Me.btn_Load.TabIndex = 6
        Me.btn_Load.Text = "&Import"
        Me.btn_Load.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Image = Global.BSXBRL.My.Resources.Resources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_Close.Location = New System.Drawing.Point(405, 0)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(85, 26)
        Me.btn_Close.TabIndex = 5
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_help
        '
        Me.btn_help.Image = Global.BSXBRL.My.Resources.Resources.help_contents
        Me.btn_help.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn_help.Location = New System.Drawing.Point(490, 0)
        Me.btn_help.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_help.Name = "btn_help"
        Me.btn_help.Size = New System.Drawing.Size(85, 26)
        Me.btn_help.TabIndex = 16
        Me.btn_help.Text = "&Help"
        Me.btn_help.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_help.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lbl_Message)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(320, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(83, 36)
        Me.Panel1.TabIndex = 19
        '
        'lbl_Message
        '
        Me.lbl_Message.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Message.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Message.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Message.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(83, 36)
        Me.lbl_Message.TabIndex = 6
        Me.lbl_Message.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_Reconcile
        '
        Me.btn_Reconcile.Enabled = False
        Me.btn_Reconcile.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Reconcile.Image = Global.BSXBRL.My.Resources.Resources.Printer
        Me.btn_Reconcile.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_Reconcile.Location = New System.Drawing.Point(575, 0)
        Me.btn_Reconcile.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_Reconcile.Name = "btn_Reconcile"
        Me.btn_Reconcile.Size = New System.Drawing.Size(85, 26)
        Me.btn_Reconcile.TabIndex = 17
        Me.btn_Reconcile.Text = "R&econcile"
        Me.btn_Reconcile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Reconcile.UseVisualStyleBackColor = True
        Me.btn_Reconcile.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 36)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0, 0, 10, 10)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.AxSpreadsheet1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1016, 684)
        Me.SplitContainer1.SplitterDistance = 346
        Me.SplitContainer1.TabIndex = 3
        '
        'AxSpreadsheet1
        '
        Me.AxSpreadsheet1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.AxSpreadsheet1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxSpreadsheet1.Enabled = True
        Me.AxSpreadsheet1.Location = New System.Drawing.Point(0, 0)
        Me.AxSpreadsheet1.Name = "AxSpreadsheet1"
        Me.AxSpreadsheet1.OcxState = CType(resources.GetObject("AxSpreadsheet1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSpreadsheet1.Size = New System.Drawing.Size(346, 684)
        Me.AxSpreadsheet1.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_Search)
        Me.SplitContainer2.Panel1.Controls.Add(Me.WebTextBox1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.WebCombo1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.WebTextBox2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer2.Size = New System.Drawing.Size(664, 684)
        Me.SplitContainer2.SplitterDistance = 26
        Me.SplitContainer2.TabIndex = 0
        '
        'btn_Search
        '
        Me.btn_Search.Location = New System.Drawing.Point(514, 1)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(75, 20)
        Me.btn_Search.TabIndex = 3
        Me.btn_Search.Text = "Search"
        Me.btn_Search.UseVisualStyleBackColor = True
        Me.btn_Search.Visible = False
        '
        'WebTextBox1
        '
        Me.WebTextBox1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.OFF
        Me.WebTextBox1.Backcolor1 = System.Drawing.Color.White
        Me.WebTextBox1.Backcolor2 = System.Drawing.Color.White
        Me.WebTextBox1.ConnectToListView = False
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = System.Drawing.Color.White
        Me.WebTextBox1.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.WebTextBox1.EnterForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.ForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.WebTextBox1.IsValidated = False
        Me.WebTextBox1.LeaveColor = System.Drawing.Color.White
        Me.WebTextBox1.LeaveFocusColor = System.Drawing.Color.White
        Me.WebTextBox1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(8, 1)
        Me.WebTextBox1.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WebTextBox1.MandatoryField = False
        Me.WebTextBox1.Max = CType(0, Long)
        Me.WebTextBox1.Min = CType(0, Long)
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = False
        Me.WebTextBox1.OnLeftRightMoveFocus = False
        Me.WebTextBox1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NA
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = 0
        Me.WebTextBox1.ShowHelp = False
        Me.WebTextBox1.ShowMessage = False
        Me.WebTextBox1.Size = New System.Drawing.Size(95, 23)
        Me.WebTextBox1.TabIndex = 5
        Me.WebTextBox1.Value = ""
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.Color.White
        CBalloonToolTip2.BackColor = 16761087
        CBalloonToolTip2.Centered = True
        CBalloonToolTip2.DelayTime = 1000
        CBalloonToolTip2.ForeColor = 8355584
        CBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip2.PopupOnDemand = True
        CBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 5000
        Me.WebCombo1.BaloonToolTip = CBalloonToolTip2
        Me.WebCombo1.BaseCombo = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.ConnectControlsArray = ""
        Me.WebCombo1.EnterColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Black
        Me.WebCombo1.ForeColor = System.Drawing.Color.Black
        Me.WebCombo1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.WebCombo1.Items.AddRange(New Object() {"Statement of Financial Position", "Statement of Profit or Loss", "Statement of Cash Flows"})
        Me.WebCombo1.LeaveColor = System.Drawing.Color.White
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Location = New System.Drawing.Point(102, 1)
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(241, 23)
        Me.WebCombo1.TabIndex = 3
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Left
        Me.WebCombo1.Visible = False
        '
        'WebTextBox2
        '
        Me.WebTextBox2.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.OFF
        Me.WebTextBox2.Backcolor1 = System.Drawing.Color.White
        Me.WebTextBox2.Backcolor2 = System.Drawing.Color.White
        Me.WebTextBox2.ConnectToListView = False
        Me.WebTextBox2.CustomInputTypeString = Nothing
        Me.WebTextBox2.EnterColor = System.Drawing.Color.White
        Me.WebTextBox2.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.WebTextBox2.EnterForeColor = System.Drawing.Color.Black
        Me.WebTextBox2.ForeColor = System.Drawing.Color.Black
        Me.WebTextBox2.HelpString = ""
        Me.WebTextBox2.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.WebTextBox2.IsValidated = False
        Me.WebTextBox2.LeaveColor = System.Drawing.Color.White
        Me.WebTextBox2.LeaveFocusColor = System.Drawing.Color.White
        Me.WebTextBox2.LeaveForeColor = System.Drawing.Color.Black
        Me.WebTextBox2.ListView = Nothing
        Me.WebTextBox2.Location = New System.Drawing.Point(109, 1)
        Me.WebTextBox2.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WebTextBox2.MandatoryField = False
        Me.WebTextBox2.Max = CType(0, Long)
        Me.WebTextBox2.Min = CType(0, Long)
        Me.WebTextBox2.Name = "WebTextBox2"
        Me.WebTextBox2.OnEnterBackMoveFocus = False
        Me.WebTextBox2.OnLeftRightMoveFocus = False
        Me.WebTextBox2.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NA
        Me.WebTextBox2.RegularExpression = Nothing
        Me.WebTextBox2.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox2.SearchColumnIndex = 0
        Me.WebTextBox2.ShowHelp = False
        Me.WebTextBox2.ShowMessage = False
        Me.WebTextBox2.Size = New System.Drawing.Size(152, 23)
        Me.WebTextBox2.TabIndex = 8
        Me.WebTextBox2.Value = ""
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(664, 650)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CalendarTree)
        Me.TabPage1.Controls.Add(Me.trv_Calculation)
        Me.TabPage1.Controls.Add(Me.btn_Act)
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(0)
        Me.TabPage1.Size = New System.Drawing.Size(664, 650)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Financial Positions"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CalendarTree
        '
        Me.CalendarTree.AllowUserToAddRows = False
        Me.CalendarTree.AllowUserToDeleteRows = False
        Me.CalendarTree.ChangeEscape = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CalendarTree.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CalendarTree.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.clm_Name})
        Me.CalendarTree.DataColumns = Nothing
        Me.CalendarTree.DataColumnsTable = Nothing
        Me.CalendarTree.DataConnection = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CalendarTree.DefaultCellStyle = DataGridViewCellStyle2
        Me.CalendarTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CalendarTree.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.CalendarTree.ImageList = Me.ImageList1
        Me.CalendarTree.Location = New System.Drawing.Point(0, 0)
        Me.CalendarTree.Name = "trv_Cal"
        Me.CalendarTree.ReadOnly = True
        Me.CalendarTree.RowHeadersVisible = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CalendarTree.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.CalendarTree.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.CalendarTree.Size = New System.Drawing.Size(664, 650)
        Me.CalendarTree.TabIndex = 5
        '
        'Column1
        '
        Me.Column1.DefaultNodeImage = Nothing
        Me.Column1.HeaderText = "AC-Taxonomy"
        Me.Column1.MinimumWidth = 6
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column1.Width = 200
        '
        'Column2
        '
        Me.Column2.HeaderText = "Link"
        Me.Column2.MinimumWidth = 6
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column2.Width = 50
        '
        'Column3
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column3.HeaderText = "BS-Tag Name"
        Me.Column3.MinimumWidth = 6
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column3.Width = 200
        '
        'Column4
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column4.HeaderText = "Link"
        Me.Column4.MinimumWidth = 6
        Me.Column4.Name = "Column4"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column4.Width = 50
        '
        'Column5
        '
        Me.Column5.HeaderText = "Cal"
        Me.Column5.MinimumWidth = 6
        Me.Column5.Name = "Column5"
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column5.Width = 35
        '
        'clm_Name
        '
        Me.clm_Name.HeaderText = "Full Name"
        Me.clm_Name.MinimumWidth = 6
        Me.clm_Name.Name = "clm_Name"
        Me.clm_Name.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clm_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.clm_Name.Visible = False
        Me.clm_Name.Width = 200
        '
        'trv_Calculation
        '
        Me.trv_Calculation.AllowUserToAddRows = False
        Me.trv_Calculation.AllowUserToDeleteRows = False
        Me.trv_Calculation.ChangeEscape = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.trv_Calculation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.trv_Calculation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11})
        Me.trv_Calculation.DataColumns = Nothing
        Me.trv_Calculation.DataColumnsTable = Nothing
        Me.trv_Calculation.DataConnection = Nothing
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.trv_Calculation.DefaultCellStyle = DataGridViewCellStyle7
        Me.trv_Calculation.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.trv_Calculation.ImageList = Me.ImageList1
        Me.trv_Calculation.Location = New System.Drawing.Point(220, 12)
        Me.trv_Calculation.Name = "trv_Calculation"
        Me.trv_Calculation.ReadOnly = True
        Me.trv_Calculation.RowHeadersVisible = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.trv_Calculation.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.trv_Calculation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.trv_Calculation.Size = New System.Drawing.Size(150, 385)
        Me.trv_Calculation.TabIndex = 6
        Me.trv_Calculation.Visible = False
        '
        'Column6
        '
        Me.Column6.DefaultNodeImage = Nothing
        Me.Column6.HeaderText = "AC-Taxonomy"
        Me.Column6.MinimumWidth = 6
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column6.Width = 200
        '
        'Column7
        '
        Me.Column7.HeaderText = "Link"
        Me.Column7.MinimumWidth = 6
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column7.Width = 50
        '
        'Column8
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column8.HeaderText = "BS-Tag Name"
        Me.Column8.MinimumWidth = 6
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column8.Width = 200
        '
        'Column9
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column9.HeaderText = "Link"
        Me.Column9.MinimumWidth = 6
        Me.Column9.Name = "Column9"
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column9.Width = 50
        '
        'Column10
        '
        Me.Column10.HeaderText = "Cal"
        Me.Column10.MinimumWidth = 6
        Me.Column10.Name = "Column10"
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column10.Width = 35
        '
        'Column11
        '
        Me.Column11.HeaderText = "S.No"
        Me.Column11.MinimumWidth = 6
        Me.Column11.Name = "Column11"
        Me.Column11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column11.Width = 35
        '
        'btn_Act
        '
        Me.btn_Act.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Act.Image = Global.BSXBRL.My.Resources.Resources.Login_new
        Me.btn_Act.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_Act.Location = New System.Drawing.Point(117, 34)
        Me.btn_Act.Name = "btn_Act"
        Me.btn_Act.Size = New System.Drawing.Size(119, 36)
        Me.btn_Act.TabIndex = 8
        Me.btn_Act.Text = "Expand"
        Me.btn_Act.UseVisualStyleBackColor = True
        Me.btn_Act.Visible = False
        '
        'TagTreeColumn
        '
        Me.TagTreeColumn.DefaultNodeImage = Nothing
        Me.TagTreeColumn.HeaderText = "Taggings"
        Me.TagTreeColumn.Name = "trv"
        Me.TagTreeColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TagTreeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TagTreeColumn.Width = 80
        '
        'clm_Schedule
        '
        Me.clm_Schedule.HeaderText = "Schedule"
        Me.clm_Schedule.Name = "clm_Schedule"
        Me.clm_Schedule.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clm_Schedule.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'clm_CurrAmnt
        '
        Me.clm_CurrAmnt.HeaderText = "Current Amount"
        Me.clm_CurrAmnt.Name = "clm_CurrAmnt"
        Me.clm_CurrAmnt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'clm_PreAmnt
        '
        Me.clm_PreAmnt.HeaderText = "Pre Amount"
        Me.clm_PreAmnt.Name = "clm_PreAmnt"
        Me.clm_PreAmnt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6, Me.ToolStripMenuItem9, Me.ToolStripMenuItem12})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(86, 70)
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem7, Me.ToolStripMenuItem8})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(85, 22)
        Me.ToolStripMenuItem6.Text = "View"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem7.Text = "Current Year"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem8.Text = "Previous Year"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem10, Me.ToolStripMenuItem11})
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(85, 22)
        Me.ToolStripMenuItem9.Text = "Style"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem10.Text = "Bold"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem11.Text = "Underline"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(85, 22)
        Me.ToolStripMenuItem12.Text = "Import"
        '
        'frm_TagNotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(5.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 720)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1024, 747)
        Me.MinimizeBox = False
        Me.Name = "frm_TagNotes"
        Me.Text = "Taggings Details"
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.GradientPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.CalendarTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trv_Calculation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
