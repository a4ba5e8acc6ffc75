Partial Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_cstmTagging))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chk_AutoTag = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmb_Name = New WebControl.WebCombo()
        Me.btn_Add = New System.Windows.Forms.Button()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Spreadsheet = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.exl = New AxOWC11.AxSpreadsheet()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.Clm_name = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Notes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_CurrentYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PrevYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_LabelName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_DisplayName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_NTag = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.lbl_Message = New System.Windows.Forms.Label()
        Me.btn_Gen = New System.Windows.Forms.Button()
        Me.btn_AutoTag = New System.Windows.Forms.Button()
        Me.btn_UpdteLblName = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.RemoveTaggingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNoteNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveNoteNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToLinkedCellToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrentYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrentYearToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousYearToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeSignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToParentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bkw_FillTree = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.exl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chk_AutoTag)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.StatusLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button4)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1086, 431)
        Me.SplitContainer1.SplitterDistance = 154
        Me.SplitContainer1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(315, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Concept - Label Name"
        '
        'chk_AutoTag
        '
        Me.chk_AutoTag.Checked = True
        Me.chk_AutoTag.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_AutoTag.Location = New System.Drawing.Point(467, -1)
        Me.chk_AutoTag.Name = "chk_AutoTag"
        Me.chk_AutoTag.Size = New System.Drawing.Size(105, 23)
        Me.chk_AutoTag.TabIndex = 40
        Me.chk_AutoTag.Text = "Auto Tagging"
        Me.chk_AutoTag.UseVisualStyleBackColor = True
        Me.chk_AutoTag.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cmb_Name)
        Me.GroupBox1.Controls.Add(Me.btn_Add)
        Me.GroupBox1.Controls.Add(Me.btn_Search)
        Me.GroupBox1.Controls.Add(Me.WebTextBox1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(319, 23)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(752, 45)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        '
        'cmb_Name
        '
        Me.cmb_Name.BackColor = System.Drawing.Color.White
        CBalloonToolTip1.BackColor = &HFFFFFFL
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 100
        CBalloonToolTip1.ForeColor = &H0L
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.InfoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Balloon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 800
        Me.cmb_Name.BaloonToolTip = CBalloonToolTip1
        Me.cmb_Name.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmb_Name.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmb_Name.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Name.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Name.ForeColor = System.Drawing.Color.Black
        Me.cmb_Name.FormattingEnabled = True
        Me.cmb_Name.LeaveColor = System.Drawing.Color.White
        Me.cmb_Name.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Name.Location = New System.Drawing.Point(6, 16)
        Me.cmb_Name.Name = "cmb_Name"
        Me.cmb_Name.Size = New System.Drawing.Size(580, 22)
        Me.cmb_Name.TabIndex = 0
        Me.cmb_Name.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'btn_Add
        '
        Me.btn_Add.BackgroundImage = Global.App.ImageResources.Btn3
        Me.btn_Add.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Add.Location = New System.Drawing.Point(592, 14)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(79, 25)
        Me.btn_Add.TabIndex = 1
        Me.btn_Add.Text = "Unmap"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'btn_Search
        '
        Me.btn_Search.BackgroundImage = Global.App.ImageResources.Btn3
        Me.btn_Search.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Search.Location = New System.Drawing.Point(671, 14)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(74, 25)
        Me.btn_Search.TabIndex = 2
        Me.btn_Search.Text = "Search "
        Me.btn_Search.UseVisualStyleBackColor = True
        '
        'WebTextBox1
        '
        Me.WebTextBox1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTO
        Me.WebTextBox1.BackColor = System.Drawing.Color.White
        Me.WebTextBox1.Backcolor1 = System.Drawing.Color.White
        Me.WebTextBox1.ConnectToListView = False
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = System.Drawing.Color.White
        Me.WebTextBox1.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.WebTextBox1.EnterForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebTextBox1.ForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.ALPHANUMERIC
        Me.WebTextBox1.IsValidated = False
        Me.WebTextBox1.LeaveColor = System.Drawing.Color.White
        Me.WebTextBox1.LeaveFocusColor = System.Drawing.Color.White
        Me.WebTextBox1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(758, 15)
        Me.WebTextBox1.MandatoryColor = System.Drawing.Color.LightPink
        Me.WebTextBox1.MandatoryField = False
        Me.WebTextBox1.Max = CType(0, Long)
        Me.WebTextBox1.Min = CType(0, Long)
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = False
        Me.WebTextBox1.OnLeftRightMoveFocus = False
        Me.WebTextBox1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.Nil
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = 0
        Me.WebTextBox1.ShowHelp = False
        Me.WebTextBox1.ShowMessage = False
        Me.WebTextBox1.Size = New System.Drawing.Size(357, 22)
        Me.WebTextBox1.TabIndex = 27
        Me.WebTextBox1.ToolTip = "This is the HELP String for this Particular Control" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(600, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(157, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Concept - Display Name"
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(13, 12)
        Me.StatusLabel.Name = "lbl"
        Me.StatusLabel.Size = New System.Drawing.Size(150, 13)
        Me.StatusLabel.TabIndex = 37
        Me.StatusLabel.Visible = False
        '
        'Button4
        '
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(13, 30)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(119, 31)
        Me.Button4.TabIndex = 36
        Me.Button4.Text = "Select Unselect"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_NTag)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Close)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_Message)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Gen)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_AutoTag)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_UpdteLblName)
        Me.SplitContainer2.Size = New System.Drawing.Size(1086, 273)
        Me.SplitContainer2.SplitterDistance = 218
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Spreadsheet)
        Me.SplitContainer3.Panel1.Controls.Add(Me.exl)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.tgv_Taxonomy)
        Me.SplitContainer3.Size = New System.Drawing.Size(1086, 218)
        Me.SplitContainer3.SplitterDistance = 360
        Me.SplitContainer3.TabIndex = 0
        '
        'Spreadsheet
        '
        Me.Spreadsheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Spreadsheet.Location = New System.Drawing.Point(0, 0)
        Me.Spreadsheet.Name = "exlnew"
        Me.Spreadsheet.Options.Import.Csv.Encoding = CType(resources.GetObject("exlnew.Options.Import.Csv.Encoding"), System.Text.Encoding)
        Me.Spreadsheet.Options.Import.Txt.Encoding = CType(resources.GetObject("exlnew.Options.Import.Txt.Encoding"), System.Text.Encoding)
        Me.Spreadsheet.ReadOnly = True
        Me.Spreadsheet.Size = New System.Drawing.Size(360, 218)
        Me.Spreadsheet.TabIndex = 34
        Me.Spreadsheet.Text = "SpreadsheetControl1"
        '
        'exl
        '
        Me.exl.DataSource = Nothing
        Me.exl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.exl.Enabled = True
        Me.exl.Location = New System.Drawing.Point(0, 0)
        Me.exl.Name = "exl"
        Me.exl.OcxState = CType(resources.GetObject("exl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.exl.Size = New System.Drawing.Size(360, 218)
        Me.exl.TabIndex = 32
        Me.exl.Visible = False
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToAddRows = False
        Me.tgv_Taxonomy.AllowUserToDeleteRows = False
        Me.tgv_Taxonomy.AllowUserToResizeColumns = False
        Me.tgv_Taxonomy.AllowUserToResizeRows = False
        Me.tgv_Taxonomy.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        CType(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).ChangeEscape = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.tgv_Taxonomy.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.tgv_Taxonomy.ColumnHeadersHeight = 21
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Clm_name, Me.clm_Notes, Me.Clm_CurrentYear, Me.clm_PrevYear, Me.Clm_LabelName, Me.clm_DisplayName})
        CType(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).DataColumns = Nothing
        CType(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).DataColumnsTable = Nothing
        CType(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).DataConnection = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.tgv_Taxonomy.DefaultCellStyle = DataGridViewCellStyle2
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Taxonomy.ImageList = Nothing
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.MultiSelect = False
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.tgv_Taxonomy.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.tgv_Taxonomy.RowHeadersVisible = False
        Me.tgv_Taxonomy.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(722, 218)
        Me.tgv_Taxonomy.TabIndex = 31
        '
        'Clm_name
        '
        Me.Clm_name.DefaultNodeImage = Nothing
        Me.Clm_name.HeaderText = "Concept Name"
        Me.Clm_name.Name = "Clm_name"
        Me.Clm_name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Clm_name.Width = 300
        '
        'clm_Notes
        '
        Me.clm_Notes.HeaderText = "Notes"
        Me.clm_Notes.Name = "clm_Notes"
        Me.clm_Notes.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Notes.Width = 60
        '
        'Clm_CurrentYear
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Clm_CurrentYear.DefaultCellStyle = DataGridViewCellStyle4
        Me.Clm_CurrentYear.HeaderText = "Current Year"
        Me.Clm_CurrentYear.Name = "Clm_CurrentYear"
        Me.Clm_CurrentYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_PrevYear
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.clm_PrevYear.DefaultCellStyle = DataGridViewCellStyle5
        Me.clm_PrevYear.HeaderText = "Previous Year"
        Me.clm_PrevYear.Name = "clm_PrevYear"
        Me.clm_PrevYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Clm_LabelName
        '
        Me.Clm_LabelName.HeaderText = "Label Name"
        Me.Clm_LabelName.Name = "Clm_LabelName"
        Me.Clm_LabelName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Clm_LabelName.Visible = False
        '
        'clm_DisplayName
        '
        Me.clm_DisplayName.HeaderText = "Display Name"
        Me.clm_DisplayName.Name = "clm_DisplayName"
        Me.clm_DisplayName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_DisplayName.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(7, 25)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(65, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Tag"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btn_NTag
        '
        Me.btn_NTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_NTag.BackgroundImage = CType(resources.GetObject("btn_NTag.BackgroundImage"), System.Drawing.Image)
        Me.btn_NTag.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NTag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_NTag.Location = New System.Drawing.Point(114, 25)
        Me.btn_NTag.Name = "btn_NTag"
        Me.btn_NTag.Size = New System.Drawing.Size(110, 24)
        Me.btn_NTag.TabIndex = 4
        Me.btn_NTag.Text = "Note Tagging"
        Me.btn_NTag.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(307, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Message"
        Me.Label2.Visible = False
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.BackgroundImage"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(657, 25)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(89, 24)
        Me.btn_Close.TabIndex = 37
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'lbl_Message
        '
        Me.lbl_Message.AutoSize = True
        Me.lbl_Message.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Message.Location = New System.Drawing.Point(371, 11)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(16, 13)
        Me.lbl_Message.TabIndex = 36
        '
        'btn_Gen
        '
        Me.btn_Gen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Gen.BackgroundImage = CType(resources.GetObject("btn_Gen.BackgroundImage"), System.Drawing.Image)
        Me.btn_Gen.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Gen.Location = New System.Drawing.Point(485, 25)
        Me.btn_Gen.Name = "btn_Gen"
        Me.btn_Gen.Size = New System.Drawing.Size(102, 24)
        Me.btn_Gen.TabIndex = 35
        Me.btn_Gen.Text = "XBRL View"
        Me.btn_Gen.UseVisualStyleBackColor = True
        '
        'btn_AutoTag
        '
        Me.btn_AutoTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_AutoTag.BackgroundImage = CType(resources.GetObject("btn_AutoTag.BackgroundImage"), System.Drawing.Image)
        Me.btn_AutoTag.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_AutoTag.Location = New System.Drawing.Point(230, 25)
        Me.btn_AutoTag.Name = "btn_AutoTag"
        Me.btn_AutoTag.Size = New System.Drawing.Size(102, 24)
        Me.btn_AutoTag.TabIndex = 34
        Me.btn_AutoTag.Text = "Auto Tag"
        Me.btn_AutoTag.UseVisualStyleBackColor = True
        Me.btn_AutoTag.Visible = False
        '
        'btn_UpdteLblName
        '
        Me.btn_UpdteLblName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_UpdteLblName.BackgroundImage = CType(resources.GetObject("btn_UpdteLblName.BackgroundImage"), System.Drawing.Image)
        Me.btn_UpdteLblName.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UpdteLblName.Location = New System.Drawing.Point(357, 25)
        Me.btn_UpdteLblName.Name = "btn_UpdteLblName"
        Me.btn_UpdteLblName.Size = New System.Drawing.Size(122, 24)
        Me.btn_UpdteLblName.TabIndex = 33
        Me.btn_UpdteLblName.Text = "Update Label"
        Me.btn_UpdteLblName.UseVisualStyleBackColor = True
        Me.btn_UpdteLblName.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveTaggingToolStripMenuItem, Me.LinkScheduleToolStripMenuItem, Me.RemoveScheduleToolStripMenuItem, Me.AddNoteNoToolStripMenuItem, Me.RemoveNoteNoToolStripMenuItem, Me.GoToLinkedCellToolStripMenuItem, Me.AddFootNoteToolStripMenuItem, Me.EditFootNoteToolStripMenuItem, Me.ChangeSignToolStripMenuItem, Me.RemoveFootNoteToolStripMenuItem, Me.GoToNoteToolStripMenuItem, Me.GoToParentToolStripMenuItem, Me.ViewDetailsToolStripMenuItem, Me.PropertiesToolStripMenuItem, Me.ExpandAllToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(197, 334)
        '
        'RemoveTaggingToolStripMenuItem
        '
        Me.RemoveTaggingToolStripMenuItem.Name = "RemoveTaggingToolStripMenuItem"
        Me.RemoveTaggingToolStripMenuItem.ShortcutKeyDisplayString = "Del"
        Me.RemoveTaggingToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.RemoveTaggingToolStripMenuItem.Text = "Remove Tagging"
        '
        'LinkScheduleToolStripMenuItem
        '
        Me.LinkScheduleToolStripMenuItem.Name = "LinkScheduleToolStripMenuItem"
        Me.LinkScheduleToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.LinkScheduleToolStripMenuItem.Text = "Link Schedule Header"
        Me.LinkScheduleToolStripMenuItem.Visible = False
        '
        'RemoveScheduleToolStripMenuItem
        '
        Me.RemoveScheduleToolStripMenuItem.Name = "RemoveScheduleToolStripMenuItem"
        Me.RemoveScheduleToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.RemoveScheduleToolStripMenuItem.Text = "Remove Schedule"
        Me.RemoveScheduleToolStripMenuItem.Visible = False
        '
        'AddNoteNoToolStripMenuItem
        '
        Me.AddNoteNoToolStripMenuItem.Name = "AddNoteNoToolStripMenuItem"
        Me.AddNoteNoToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+N"
        Me.AddNoteNoToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.AddNoteNoToolStripMenuItem.Text = "Add Note No"
        '
        'RemoveNoteNoToolStripMenuItem
        '
        Me.RemoveNoteNoToolStripMenuItem.Name = "RemoveNoteNoToolStripMenuItem"
        Me.RemoveNoteNoToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.RemoveNoteNoToolStripMenuItem.Text = "Remove Note No"
        '
        'GoToLinkedCellToolStripMenuItem
        '
        Me.GoToLinkedCellToolStripMenuItem.Name = "GoToLinkedCellToolStripMenuItem"
        Me.GoToLinkedCellToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+L"
        Me.GoToLinkedCellToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.GoToLinkedCellToolStripMenuItem.Text = "Goto Linked Cell"
        '
        'AddFootNoteToolStripMenuItem
        '
        Me.AddFootNoteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentYearToolStripMenuItem, Me.PreviousYearToolStripMenuItem})
        Me.AddFootNoteToolStripMenuItem.Name = "AddFootNoteToolStripMenuItem"
        Me.AddFootNoteToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.AddFootNoteToolStripMenuItem.Text = "Add Foot Note"
        '
        'CurrentYearToolStripMenuItem
        '
        Me.CurrentYearToolStripMenuItem.Name = "CurrentYearToolStripMenuItem"
        Me.CurrentYearToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.CurrentYearToolStripMenuItem.Text = "Current Year"
        '
        'PreviousYearToolStripMenuItem
        '
        Me.PreviousYearToolStripMenuItem.Name = "PreviousYearToolStripMenuItem"
        Me.PreviousYearToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.PreviousYearToolStripMenuItem.Text = "Previous Year"
        '
        'EditFootNoteToolStripMenuItem
        '
        Me.EditFootNoteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentYearToolStripMenuItem1, Me.PreviousYearToolStripMenuItem1})
        Me.EditFootNoteToolStripMenuItem.Name = "EditFootNoteToolStripMenuItem"
        Me.EditFootNoteToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.EditFootNoteToolStripMenuItem.Text = "Edit FootNote"
        '
        'CurrentYearToolStripMenuItem1
        '
        Me.CurrentYearToolStripMenuItem1.Name = "CurrentYearToolStripMenuItem1"
        Me.CurrentYearToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
        Me.CurrentYearToolStripMenuItem1.Text = "Current Year"
        '
        'PreviousYearToolStripMenuItem1
        '
        Me.PreviousYearToolStripMenuItem1.Name = "PreviousYearToolStripMenuItem1"
        Me.PreviousYearToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
        Me.PreviousYearToolStripMenuItem1.Text = "Previous Year"
        '
        'ChangeSignToolStripMenuItem
        '
        Me.ChangeSignToolStripMenuItem.Name = "ChangeSignToolStripMenuItem"
        Me.ChangeSignToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+M"
        Me.ChangeSignToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ChangeSignToolStripMenuItem.Text = "Change Sign"
        '
        'RemoveFootNoteToolStripMenuItem
        '
        Me.RemoveFootNoteToolStripMenuItem.Name = "RemoveFootNoteToolStripMenuItem"
        Me.RemoveFootNoteToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.RemoveFootNoteToolStripMenuItem.Text = "Remove Footnote"
        '
        'GoToNoteToolStripMenuItem
        '
        Me.GoToNoteToolStripMenuItem.Name = "GoToNoteToolStripMenuItem"
        Me.GoToNoteToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+G"
        Me.GoToNoteToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.GoToNoteToolStripMenuItem.Text = "Goto Note"
        '
        'GoToParentToolStripMenuItem
        '
        Me.GoToParentToolStripMenuItem.Name = "GoToParentToolStripMenuItem"
        Me.GoToParentToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+G"
        Me.GoToParentToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.GoToParentToolStripMenuItem.Text = "Go to Parent"
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "Tagged Element List"
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.ShortcutKeyDisplayString = "Alt+Enter"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand / Collapse"
        '
        'bkw_FillTree
        '
        '
        'BackgroundWorker1
        '
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(197, 70)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace"
        '
        'frm_cstmTagging
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1086, 431)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frm_cstmTagging"
        Me.Text = "Notes to Accounts Tagging & Review"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.exl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
