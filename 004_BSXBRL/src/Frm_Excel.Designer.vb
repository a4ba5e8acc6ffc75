Partial Class Frm_Excel
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Excel))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chk_AutoTag = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Spreadsheet = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.ExcelControl = New AxOWC11.AxSpreadsheet()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_MemberSearch = New System.Windows.Forms.TextBox()
        Me.lbl_LineItm = New System.Windows.Forms.Label()
        Me.SecondaryTree = New AdvancedDataGridView.TreeGridView()
        Me.clm_eName = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_CY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_pprvYear1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.Clm_name = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Notes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_CurrentYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PrevYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_LabelName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_DisplayName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PPrvYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me._components)
        Me.lbl_Monetory = New System.Windows.Forms.Label()
        Me.Btn_LoadprevData = New System.Windows.Forms.Button()
        Me.Btn_listsofdoc = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_Switch = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.lbl_Message = New System.Windows.Forms.Label()
        Me.btn_Gen = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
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
        Me.PriorPreviousYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeSignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToParentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToNotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bkw_FillTree = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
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
        CType(Me.ExcelControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SecondaryTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chk_AutoTag)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.StatusLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button4)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1024, 730)
        Me.SplitContainer1.SplitterDistance = 99
        Me.SplitContainer1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(730, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Auto Tag Format"
        '
        'chk_AutoTag
        '
        Me.chk_AutoTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_AutoTag.AutoSize = True
        Me.chk_AutoTag.BackColor = System.Drawing.Color.Transparent
        Me.chk_AutoTag.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_AutoTag.ForeColor = System.Drawing.Color.Black
        Me.chk_AutoTag.Location = New System.Drawing.Point(866, 3)
        Me.chk_AutoTag.Margin = New System.Windows.Forms.Padding(0, 0, 12, 0)
        Me.chk_AutoTag.Name = "chk_AutoTag"
        Me.chk_AutoTag.Size = New System.Drawing.Size(142, 20)
        Me.chk_AutoTag.TabIndex = 8
        Me.chk_AutoTag.Text = "Auto Tab after Tagging"
        Me.chk_AutoTag.UseVisualStyleBackColor = False
        Me.chk_AutoTag.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.WebCombo1)
        Me.GroupBox1.Controls.Add(Me.btn_Search)
        Me.GroupBox1.Controls.Add(Me.WebTextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(318, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(407, 51)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'WebCombo1
        '
        Me.WebCombo1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebCombo1.BackColor = System.Drawing.Color.White
        Dim ttip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        ttip2.BackColor = CType(&HFFFFCC, Long)
        ttip2.Centered = False
        ttip2.DelayTime = -1
        ttip2.ForeColor = CType(&H80000008, Long)
        ttip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.ttNone
        ttip2.PopupOnDemand = False
        ttip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.ttBalloon
        ttip2.TipFont = Nothing
        ttip2.TipText = Nothing
        ttip2.Title = Nothing
        ttip2.VisibleTime = 5000
        Me.WebCombo1.BaloonToolTip = ttip2
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebCombo1.ForeColor = System.Drawing.Color.Black
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.Items.AddRange(New Object() {"Contains", "Equals", "Not Equals"})
        Me.WebCombo1.LeaveColor = System.Drawing.Color.White
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Location = New System.Drawing.Point(2, 5)
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(-11, 42)
        Me.WebCombo1.TabIndex = 9
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'btn_Search
        '
        Me.btn_Search.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Search.BackgroundImage = My.Resources.Resources.Btn3
        Me.btn_Search.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Search.Location = New System.Drawing.Point(331, 11)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(73, 32)
        Me.btn_Search.TabIndex = 2
        Me.btn_Search.Text = "Search"
        Me.btn_Search.UseVisualStyleBackColor = True
        '
        'WebTextBox1
        '
        Me.WebTextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebTextBox1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.DEFAULT_FORMAT
        Me.WebTextBox1.Backcolor = System.Drawing.Color.White
        Me.WebTextBox1.Backcolor1 = System.Drawing.Color.White
        Me.WebTextBox1.ConnectToListView = False
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = System.Drawing.Color.White
        Me.WebTextBox1.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.WebTextBox1.EnterForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebTextBox1.ForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Text
        Me.WebTextBox1.IsValidated = False
        Me.WebTextBox1.LeaveColor = System.Drawing.Color.White
        Me.WebTextBox1.LeaveFocusColor = System.Drawing.Color.White
        Me.WebTextBox1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(7, 11)
        Me.WebTextBox1.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.WebTextBox1.MandatoryField = False
        Me.WebTextBox1.Max = CType(2.146988E+09R, Double)
        Me.WebTextBox1.Min = CType(-2.146988E+09R, Double)
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = False
        Me.WebTextBox1.OnLeftRightMoveFocus = False
        Me.WebTextBox1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.DecimalPrecision4
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = 0
        Me.WebTextBox1.ShowHelp = False
        Me.WebTextBox1.ShowMessage = False
        Me.WebTextBox1.Size = New System.Drawing.Size(318, 30)
        Me.WebTextBox1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(1011, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 17)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "  "
        Me.Label4.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(246, 60)
        Me.StatusLabel.Name = "lbl"
        Me.StatusLabel.Size = New System.Drawing.Size(13, 17)
        Me.StatusLabel.TabIndex = 4
        Me.StatusLabel.Visible = False
        '
        'Button4
        '
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(508, 60)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(73, 32)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "CLEAR"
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
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_Monetory)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Btn_LoadprevData)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Btn_listsofdoc)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Switch)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Close)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_Message)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Gen)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_AutoTag)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_UpdteLblName)
        Me.SplitContainer2.Size = New System.Drawing.Size(1024, 627)
        Me.SplitContainer2.SplitterDistance = 578
        Me.SplitContainer2.TabIndex = 3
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
        Me.SplitContainer3.Panel1.Controls.Add(Me.ExcelControl)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer3.Panel2.Controls.Add(Me.tgv_Taxonomy)
        Me.SplitContainer3.Size = New System.Drawing.Size(1024, 578)
        Me.SplitContainer3.SplitterDistance = 509
        Me.SplitContainer3.TabIndex = 1
        '
        'Spreadsheet
        '
        Me.Spreadsheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Spreadsheet.Location = New System.Drawing.Point(0, 0)
        Me.Spreadsheet.Name = "exlnew"
        Me.Spreadsheet.Options.Import.Csv.Encoding = Nothing
        Me.Spreadsheet.Options.Import.Txt.Encoding = Nothing
        Me.Spreadsheet.Size = New System.Drawing.Size(509, 578)
        Me.Spreadsheet.TabIndex = 1
        '
        'ExcelControl
        '
        Me.ExcelControl.DataSource = Nothing
        Me.ExcelControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExcelControl.Enabled = True
        Me.ExcelControl.Location = New System.Drawing.Point(0, 0)
        Me.ExcelControl.OcxState = CType(resources.GetObject("exlCon.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ExcelControl.Size = New System.Drawing.Size(509, 578)
        Me.ExcelControl.TabIndex = 1
        Me.ExcelControl.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_MemberSearch)
        Me.Panel1.Controls.Add(Me.lbl_LineItm)
        Me.Panel1.Controls.Add(Me.SecondaryTree)
        Me.Panel1.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(8, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(499, 566)
        Me.Panel1.TabIndex = 4
        Me.Panel1.Visible = False
        '
        'txt_MemberSearch
        '
        Me.txt_MemberSearch.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txt_MemberSearch.Location = New System.Drawing.Point(103, 10)
        Me.txt_MemberSearch.Name = "txt_MemberSearch"
        Me.txt_MemberSearch.Size = New System.Drawing.Size(393, 25)
        Me.txt_MemberSearch.TabIndex = 93
        '
        'lbl_LineItm
        '
        Me.lbl_LineItm.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_LineItm.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LineItm.Location = New System.Drawing.Point(0, 0)
        Me.lbl_LineItm.Name = "lbl_LineItm"
        Me.lbl_LineItm.Size = New System.Drawing.Size(99, 37)
        Me.lbl_LineItm.TabIndex = 102
        Me.lbl_LineItm.Text = "Member Search"
        Me.lbl_LineItm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecondaryTree
        '
        Me.SecondaryTree.AllowUserToAddRows = False
        Me.SecondaryTree.AllowUserToDeleteRows = False
        Me.SecondaryTree.AllowUserToResizeColumns = False
        Me.SecondaryTree.AllowUserToResizeRows = False
        Me.SecondaryTree.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SecondaryTree.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_eName, Me.clm_CY, Me.clm_PY, Me.clm_pprvYear1})
        CType(Me.SecondaryTree, GenericDataGridView.GenericDataGridView).DataColumns = Nothing
        CType(Me.SecondaryTree, GenericDataGridView.GenericDataGridView).DataColumnsTable = Nothing
        CType(Me.SecondaryTree, GenericDataGridView.GenericDataGridView).DataConnection = Nothing
        Me.SecondaryTree.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SecondaryTree.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.SecondaryTree.ImageList = Nothing
        Me.SecondaryTree.Location = New System.Drawing.Point(0, 37)
        Me.SecondaryTree.MultiSelect = False
        Me.SecondaryTree.Name = "trv"
        Me.SecondaryTree.RowHeadersVisible = False
        Me.SecondaryTree.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.SecondaryTree.Size = New System.Drawing.Size(499, 529)
        Me.SecondaryTree.TabIndex = 101
        '
        'clm_eName
        '
        Me.clm_eName.DefaultNodeImage = Nothing
        Me.clm_eName.HeaderText = "Element Name"
        Me.clm_eName.Name = "clm_eName"
        Me.clm_eName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_eName.Width = 200
        '
        'clm_CY
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.clm_CY.DefaultCellStyle = DataGridViewCellStyle1
        Me.clm_CY.HeaderText = "Current Year"
        Me.clm_CY.Name = "clm_CY"
        Me.clm_CY.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_PY
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.clm_PY.DefaultCellStyle = DataGridViewCellStyle2
        Me.clm_PY.HeaderText = "Previous Year"
        Me.clm_PY.Name = "clm_PY"
        Me.clm_PY.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_pprvYear1
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.clm_pprvYear1.DefaultCellStyle = DataGridViewCellStyle3
        Me.clm_pprvYear1.HeaderText = "Prior Previous Year"
        Me.clm_pprvYear1.Name = "clm_pprvYear1"
        Me.clm_pprvYear1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToAddRows = False
        Me.tgv_Taxonomy.AllowUserToDeleteRows = False
        Me.tgv_Taxonomy.AllowUserToResizeColumns = False
        Me.tgv_Taxonomy.AllowUserToResizeRows = False
        Me.tgv_Taxonomy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Clm_name, Me.clm_Notes, Me.Clm_CurrentYear, Me.clm_PrevYear, Me.Clm_LabelName, Me.clm_DisplayName, Me.clm_PPrvYear})
        CType(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).DataColumns = Nothing
        CType(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).DataColumnsTable = Nothing
        CType(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).DataConnection = Nothing
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Taxonomy.ImageList = Me.ImageList1
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.MultiSelect = False
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        Me.tgv_Taxonomy.RowHeadersVisible = False
        Me.tgv_Taxonomy.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(511, 569)
        Me.tgv_Taxonomy.TabIndex = 90
        '
        'Clm_name
        '
        Me.Clm_name.DefaultNodeImage = Nothing
        Me.Clm_name.HeaderText = "Line Item"
        Me.Clm_name.Name = "Clm_name"
        Me.Clm_name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Clm_name.Width = 150
        '
        'clm_Notes
        '
        Me.clm_Notes.HeaderText = "Notes"
        Me.clm_Notes.Name = "clm_Notes"
        Me.clm_Notes.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Notes.Width = 50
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
        Me.Clm_LabelName.HeaderText = "Label"
        Me.Clm_LabelName.Name = "Clm_LabelName"
        Me.Clm_LabelName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Clm_LabelName.Visible = False
        '
        'clm_DisplayName
        '
        Me.clm_DisplayName.HeaderText = "Balance"
        Me.clm_DisplayName.Name = "clm_DisplayName"
        Me.clm_DisplayName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_DisplayName.Visible = False
        '
        'clm_PPrvYear
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.clm_PPrvYear.DefaultCellStyle = DataGridViewCellStyle6
        Me.clm_PPrvYear.HeaderText = "Prior Previous Year"
        Me.clm_PPrvYear.Name = "clm_PPrvYear"
        Me.clm_PPrvYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "comment.png")
        Me.ImageList1.Images.SetKeyName(1, "Errr.png")
        Me.ImageList1.Images.SetKeyName(2, "Red Arrow Down.ico")
        Me.ImageList1.Images.SetKeyName(3, "Future Yellow Arrow Down.ico")
        Me.ImageList1.Images.SetKeyName(4, "Yellow Arrow Down .ico")
        Me.ImageList1.Images.SetKeyName(5, "New.ico")
        Me.ImageList1.Images.SetKeyName(6, "14.ico")
        '
        'lbl_Monetory
        '
        Me.lbl_Monetory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Monetory.AutoSize = True
        Me.lbl_Monetory.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Monetory.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Monetory.ForeColor = System.Drawing.Color.Black
        Me.lbl_Monetory.Location = New System.Drawing.Point(380, 3)
        Me.lbl_Monetory.Name = "lbl_Monetory"
        Me.lbl_Monetory.Size = New System.Drawing.Size(122, 16)
        Me.lbl_Monetory.TabIndex = 113
        Me.lbl_Monetory.Text = "Select Monetory Unit"
        '
        'Btn_LoadprevData
        '
        Me.Btn_LoadprevData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_LoadprevData.BackgroundImage = CType(resources.GetObject("Btn_LoadprevData.BackgroundImage"), System.Drawing.Image)
        Me.Btn_LoadprevData.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_LoadprevData.Location = New System.Drawing.Point(735, -1)
        Me.Btn_LoadprevData.Name = "Btn_LoadprevData"
        Me.Btn_LoadprevData.Size = New System.Drawing.Size(139, 24)
        Me.Btn_LoadprevData.TabIndex = 111
        Me.Btn_LoadprevData.Text = "Load Prev. Year Data"
        Me.Btn_LoadprevData.UseVisualStyleBackColor = False
        Me.Btn_LoadprevData.Visible = False
        '
        'Btn_listsofdoc
        '
        Me.Btn_listsofdoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_listsofdoc.BackgroundImage = CType(resources.GetObject("Btn_listsofdoc.BackgroundImage"), System.Drawing.Image)
        Me.Btn_listsofdoc.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_listsofdoc.Location = New System.Drawing.Point(567, -1)
        Me.Btn_listsofdoc.Name = "Btn_listsofdoc"
        Me.Btn_listsofdoc.Size = New System.Drawing.Size(155, 24)
        Me.Btn_listsofdoc.TabIndex = 112
        Me.Btn_listsofdoc.Text = "List of Other Documents"
        Me.Btn_listsofdoc.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.PictureBox3)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Location = New System.Drawing.Point(5, 40)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(160, 99)
        Me.Panel2.TabIndex = 8
        Me.Panel2.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(45, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 16)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "VALIDATION"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Label7.Location = New System.Drawing.Point(102, 65)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 16)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "INVLD"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Location = New System.Drawing.Point(4, 65)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(91, 21)
        Me.PictureBox3.TabIndex = 24
        Me.PictureBox3.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Label6.Location = New System.Drawing.Point(102, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "NEW"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Location = New System.Drawing.Point(4, 41)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(91, 21)
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Label5.Location = New System.Drawing.Point(102, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "UPDTD"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(4, 15)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(91, 21)
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(877, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "(Press Ctrl + Q to tag)"
        Me.Label3.Visible = False
        '
        'btn_Switch
        '
        Me.btn_Switch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Switch.BackgroundImage = CType(resources.GetObject("btn_Switch.BackgroundImage"), System.Drawing.Image)
        Me.btn_Switch.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Switch.Location = New System.Drawing.Point(956, 19)
        Me.btn_Switch.Name = "btn_Switch"
        Me.btn_Switch.Size = New System.Drawing.Size(64, 64)
        Me.btn_Switch.TabIndex = 6
        Me.btn_Switch.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(887, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Switch to"
        Me.Label2.Visible = False
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.BackgroundImage"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(877, 11)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(73, 43)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'lbl_Message
        '
        Me.lbl_Message.AutoSize = True
        Me.lbl_Message.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Message.Location = New System.Drawing.Point(171, 30)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(13, 17)
        Me.lbl_Message.TabIndex = 2
        '
        'btn_Gen
        '
        Me.btn_Gen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Gen.BackgroundImage = CType(resources.GetObject("btn_Gen.BackgroundImage"), System.Drawing.Image)
        Me.btn_Gen.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Gen.Location = New System.Drawing.Point(806, 19)
        Me.btn_Gen.Name = "btn_Gen"
        Me.btn_Gen.Size = New System.Drawing.Size(64, 64)
        Me.btn_Gen.TabIndex = 2
        Me.btn_Gen.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(548, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(68, 69)
        Me.Button1.TabIndex = 114
        Me.Button1.Text = "CONT ext."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btn_AutoTag
        '
        Me.btn_AutoTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_AutoTag.BackgroundImage = CType(resources.GetObject("btn_AutoTag.BackgroundImage"), System.Drawing.Image)
        Me.btn_AutoTag.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_AutoTag.Location = New System.Drawing.Point(637, 18)
        Me.btn_AutoTag.Name = "btn_AutoTag"
        Me.btn_AutoTag.Size = New System.Drawing.Size(65, 65)
        Me.btn_AutoTag.TabIndex = 1
        Me.btn_AutoTag.UseVisualStyleBackColor = True
        Me.btn_AutoTag.Visible = False
        '
        'btn_UpdteLblName
        '
        Me.btn_UpdteLblName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_UpdteLblName.BackgroundImage = CType(resources.GetObject("btn_UpdteLblName.BackgroundImage"), System.Drawing.Image)
        Me.btn_UpdteLblName.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UpdteLblName.Location = New System.Drawing.Point(465, 24)
        Me.btn_UpdteLblName.Name = "btn_UpdteLblName"
        Me.btn_UpdteLblName.Size = New System.Drawing.Size(65, 65)
        Me.btn_UpdteLblName.TabIndex = 115
        Me.btn_UpdteLblName.UseVisualStyleBackColor = True
        Me.btn_UpdteLblName.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveTaggingToolStripMenuItem, Me.LinkScheduleToolStripMenuItem, Me.RemoveScheduleToolStripMenuItem, Me.AddNoteNoToolStripMenuItem, Me.RemoveNoteNoToolStripMenuItem, Me.GoToLinkedCellToolStripMenuItem, Me.AddFootNoteToolStripMenuItem, Me.EditFootNoteToolStripMenuItem, Me.ChangeSignToolStripMenuItem, Me.RemoveFootNoteToolStripMenuItem, Me.GoToNoteToolStripMenuItem, Me.GoToParentToolStripMenuItem, Me.ViewDetailsToolStripMenuItem, Me.PropertiesToolStripMenuItem, Me.ExpandAllToolStripMenuItem, Me.GoToTableToolStripMenuItem, Me.GoToNotesToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(167, 356)
        '
        'RemoveTaggingToolStripMenuItem
        '
        Me.RemoveTaggingToolStripMenuItem.Name = "RemoveTaggingToolStripMenuItem"
        Me.RemoveTaggingToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.RemoveTaggingToolStripMenuItem.Text = "Remove Tagging"
        '
        'LinkScheduleToolStripMenuItem
        '
        Me.LinkScheduleToolStripMenuItem.Name = "LinkScheduleToolStripMenuItem"
        Me.LinkScheduleToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.LinkScheduleToolStripMenuItem.Text = "Link Schedule"
        Me.LinkScheduleToolStripMenuItem.Visible = False
        '
        'RemoveScheduleToolStripMenuItem
        '
        Me.RemoveScheduleToolStripMenuItem.Name = "RemoveScheduleToolStripMenuItem"
        Me.RemoveScheduleToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.RemoveScheduleToolStripMenuItem.Text = "Remove Schedule"
        Me.RemoveScheduleToolStripMenuItem.Visible = False
        '
        'AddNoteNoToolStripMenuItem
        '
        Me.AddNoteNoToolStripMenuItem.Name = "AddNoteNoToolStripMenuItem"
        Me.AddNoteNoToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.AddNoteNoToolStripMenuItem.Text = "Add Note No."
        '
        'RemoveNoteNoToolStripMenuItem
        '
        Me.RemoveNoteNoToolStripMenuItem.Name = "RemoveNoteNoToolStripMenuItem"
        Me.RemoveNoteNoToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.RemoveNoteNoToolStripMenuItem.Text = "Remove Note No."
        '
        'GoToLinkedCellToolStripMenuItem
        '
        Me.GoToLinkedCellToolStripMenuItem.Name = "GoToLinkedCellToolStripMenuItem"
        Me.GoToLinkedCellToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.GoToLinkedCellToolStripMenuItem.Text = "Go To Linked Cell"
        '
        'AddFootNoteToolStripMenuItem
        '
        Me.AddFootNoteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentYearToolStripMenuItem, Me.PreviousYearToolStripMenuItem})
        Me.AddFootNoteToolStripMenuItem.Name = "AddFootNoteToolStripMenuItem"
        Me.AddFootNoteToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.AddFootNoteToolStripMenuItem.Text = "Add Footnote"
        '
        'CurrentYearToolStripMenuItem
        '
        Me.CurrentYearToolStripMenuItem.Name = "CurrentYearToolStripMenuItem"
        Me.CurrentYearToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.CurrentYearToolStripMenuItem.Text = "Current Year"
        '
        'PreviousYearToolStripMenuItem
        '
        Me.PreviousYearToolStripMenuItem.Name = "PreviousYearToolStripMenuItem"
        Me.PreviousYearToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.PreviousYearToolStripMenuItem.Text = "Previous Year"
        '
        'EditFootNoteToolStripMenuItem
        '
        Me.EditFootNoteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentYearToolStripMenuItem1, Me.PreviousYearToolStripMenuItem1, Me.PriorPreviousYearToolStripMenuItem})
        Me.EditFootNoteToolStripMenuItem.Name = "EditFootNoteToolStripMenuItem"
        Me.EditFootNoteToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.EditFootNoteToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.EditFootNoteToolStripMenuItem.Text = "Edit Footnote"
        '
        'CurrentYearToolStripMenuItem1
        '
        Me.CurrentYearToolStripMenuItem1.Name = "CurrentYearToolStripMenuItem1"
        Me.CurrentYearToolStripMenuItem1.Size = New System.Drawing.Size(173, 22)
        Me.CurrentYearToolStripMenuItem1.Text = "Current Year"
        '
        'PreviousYearToolStripMenuItem1
        '
        Me.PreviousYearToolStripMenuItem1.Name = "PreviousYearToolStripMenuItem1"
        Me.PreviousYearToolStripMenuItem1.Size = New System.Drawing.Size(173, 22)
        Me.PreviousYearToolStripMenuItem1.Text = "Previous Year"
        '
        'PriorPreviousYearToolStripMenuItem
        '
        Me.PriorPreviousYearToolStripMenuItem.Name = "PriorPreviousYearToolStripMenuItem"
        Me.PriorPreviousYearToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.PriorPreviousYearToolStripMenuItem.Text = "Prior Previous Year"
        '
        'ChangeSignToolStripMenuItem
        '
        Me.ChangeSignToolStripMenuItem.Name = "ChangeSignToolStripMenuItem"
        Me.ChangeSignToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ChangeSignToolStripMenuItem.Text = "Add Accounting Sign"
        '
        'RemoveFootNoteToolStripMenuItem
        '
        Me.RemoveFootNoteToolStripMenuItem.Name = "RemoveFootNoteToolStripMenuItem"
        Me.RemoveFootNoteToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.RemoveFootNoteToolStripMenuItem.Text = "Remove Footnote"
        '
        'GoToNoteToolStripMenuItem
        '
        Me.GoToNoteToolStripMenuItem.Name = "GoToNoteToolStripMenuItem"
        Me.GoToNoteToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.GoToNoteToolStripMenuItem.Text = "Go To Note"
        '
        'GoToParentToolStripMenuItem
        '
        Me.GoToParentToolStripMenuItem.Name = "GoToParentToolStripMenuItem"
        Me.GoToParentToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.GoToParentToolStripMenuItem.Text = "Go To Parent"
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "View Details"
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand All"
        '
        'GoToTableToolStripMenuItem
        '
        Me.GoToTableToolStripMenuItem.Name = "GoToTableToolStripMenuItem"
        Me.GoToTableToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.GoToTableToolStripMenuItem.Text = "Go To Table "
        '
        'GoToNotesToolStripMenuItem
        '
        Me.GoToNotesToolStripMenuItem.Name = "GoToNotesToolStripMenuItem"
        Me.GoToNotesToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.GoToNotesToolStripMenuItem.Text = "Go To Note "
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(119, 48)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.AddToolStripMenuItem.Text = "Allow"
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.ReplaceToolStripMenuItem.Text = "Disallow"
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 200
        '
        'Frm_Excel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 730)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Frm_Excel"
        Me.Text = "XBRL Tagging"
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
        CType(Me.ExcelControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.SecondaryTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
