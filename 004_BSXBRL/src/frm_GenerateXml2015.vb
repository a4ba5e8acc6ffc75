Partial Public Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_GenerateXml2015))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim Clm_CurrentYear_DefaultCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim Clm_PrevYear_DefaultCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim CBalloonToolTip3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.txt_Prec = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Chk_YrOfOp = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chk_srn = New System.Windows.Forms.CheckBox()
        Me.txt_Srn1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txt_Py = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dte_PMeetng = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dte_PEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dte_PStart = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dte_OEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dte_OStart = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txt_period = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dte_CClosureEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.dte_CClosureStart = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dte_CEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dte_CStart = New System.Windows.Forms.DateTimePicker()
        Me.dte_CMeetng = New System.Windows.Forms.DateTimePicker()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.Clm_name = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Notes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_CurrentYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PrevYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_LabelName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_DisplayName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurrentYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrentYearToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousYearToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToLinkedCellToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNoteNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveNoteNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeSignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bkw_FillTree = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFootNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToParentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveTaggingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.lbl_Monetory = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_Switch = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.lbl_Message = New System.Windows.Forms.Label()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me._components)
        Me.bkw_load = New System.ComponentModel.BackgroundWorker()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.txt_Prec)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Chk_YrOfOp)
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBox5)
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBox3)
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBox4)
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBox2)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.tgv_Taxonomy)
        Me.SplitContainer3.Size = New System.Drawing.Size(1344, 521)
        Me.SplitContainer3.SplitterDistance = 448
        Me.SplitContainer3.TabIndex = 0
        '
        'txt_Prec
        '
        Me.txt_Prec.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.INT64
        Me.txt_Prec.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Prec.Backcolor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Prec.ConnectToListView = False
        Me.txt_Prec.CustomInputTypeString = Nothing
        Me.txt_Prec.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Prec.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_Prec.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Prec.ForeColor = System.Drawing.Color.Black
        Me.txt_Prec.HelpString = ""
        Me.txt_Prec.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.AllCharacterKeys
        Me.txt_Prec.IsValidated = False
        Me.txt_Prec.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Prec.LeaveFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Prec.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Prec.ListView = Nothing
        Me.txt_Prec.Location = New System.Drawing.Point(267, 178)
        Me.txt_Prec.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_Prec.MandatoryField = False
        Me.txt_Prec.Max = CType(10000, Long)
        Me.txt_Prec.Min = CType(-10000, Long)
        Me.txt_Prec.Name = "txt_Prec"
        Me.txt_Prec.OnEnterBackMoveFocus = False
        Me.txt_Prec.OnLeftRightMoveFocus = False
        Me.txt_Prec.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZERO
        Me.txt_Prec.RegularExpression = Nothing
        Me.txt_Prec.RegularExpressionErrorMessage = Nothing
        Me.txt_Prec.SearchColumnIndex = 0
        Me.txt_Prec.ShowHelp = False
        Me.txt_Prec.ShowMessage = False
        Me.txt_Prec.Size = New System.Drawing.Size(65, 20)
        Me.txt_Prec.TabIndex = 122
        Me.txt_Prec.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_Prec.Visible = False
        '
        'Chk_YrOfOp
        '
        Me.Chk_YrOfOp.Checked = True
        Me.Chk_YrOfOp.Location = New System.Drawing.Point(7, 184)
        Me.Chk_YrOfOp.Name = "Chk_YrOfOp"
        Me.Chk_YrOfOp.Size = New System.Drawing.Size(130, 24)
        Me.Chk_YrOfOp.TabIndex = 399
        Me.Chk_YrOfOp.Text = "Year operations ceased"
        Me.Chk_YrOfOp.UseVisualStyleBackColor = True
        Me.Chk_YrOfOp.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.chk_srn)
        Me.GroupBox5.Controls.Add(Me.txt_Srn1)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 430)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(436, 85)
        Me.GroupBox5.TabIndex = 260
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Labels"
        Me.GroupBox5.Visible = False
        '
        'chk_srn
        '
        Me.chk_srn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_srn.Checked = True
        Me.chk_srn.Location = New System.Drawing.Point(5, 16)
        Me.chk_srn.Name = "chk_srn"
        Me.chk_srn.Size = New System.Drawing.Size(140, 21)
        Me.chk_srn.TabIndex = 51
        Me.chk_srn.Text = "Same Label in Every Year"
        Me.chk_srn.UseVisualStyleBackColor = True
        '
        'txt_Srn1
        '
        Me.txt_Srn1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Srn1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.INT64
        Me.txt_Srn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Srn1.Backcolor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Srn1.ConnectToListView = False
        Me.txt_Srn1.CustomInputTypeString = Nothing
        Me.txt_Srn1.Enabled = False
        Me.txt_Srn1.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Srn1.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_Srn1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Srn1.ForeColor = System.Drawing.Color.Black
        Me.txt_Srn1.HelpString = ""
        Me.txt_Srn1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.AllCharacterKeys
        Me.txt_Srn1.IsValidated = False
        Me.txt_Srn1.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Srn1.LeaveFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Srn1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Srn1.ListView = Nothing
        Me.txt_Srn1.Location = New System.Drawing.Point(161, 14)
        Me.txt_Srn1.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_Srn1.MandatoryField = False
        Me.txt_Srn1.Max = CType(10000, Long)
        Me.txt_Srn1.MaxLength = 50
        Me.txt_Srn1.Min = CType(-10000, Long)
        Me.txt_Srn1.Name = "txt_Srn1"
        Me.txt_Srn1.OnEnterBackMoveFocus = False
        Me.txt_Srn1.OnLeftRightMoveFocus = False
        Me.txt_Srn1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZERO
        Me.txt_Srn1.RegularExpression = Nothing
        Me.txt_Srn1.RegularExpressionErrorMessage = Nothing
        Me.txt_Srn1.SearchColumnIndex = 0
        Me.txt_Srn1.ShowHelp = False
        Me.txt_Srn1.ShowMessage = False
        Me.txt_Srn1.Size = New System.Drawing.Size(269, 20)
        Me.txt_Srn1.TabIndex = 4
        Me.txt_Srn1.Tag = "LabelText"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(2, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 49
        Me.Label15.Text = "Label Text"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.txt_Py)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.dte_PMeetng)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.dte_PEnd)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.dte_PStart)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 256)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(435, 168)
        Me.GroupBox3.TabIndex = 258
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Previous Year"
        '
        'txt_Py
        '
        Me.txt_Py.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Py.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.INT64
        Me.txt_Py.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Py.Backcolor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Py.ConnectToListView = False
        Me.txt_Py.CustomInputTypeString = Nothing
        Me.txt_Py.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Py.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_Py.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Py.ForeColor = System.Drawing.Color.Black
        Me.txt_Py.HelpString = ""
        Me.txt_Py.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.AllCharacterKeys
        Me.txt_Py.IsValidated = False
        Me.txt_Py.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Py.LeaveFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Py.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Py.ListView = Nothing
        Me.txt_Py.Location = New System.Drawing.Point(161, 14)
        Me.txt_Py.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_Py.MandatoryField = False
        Me.txt_Py.Max = CType(10000, Long)
        Me.txt_Py.MaxLength = 4
        Me.txt_Py.Min = CType(-10000, Long)
        Me.txt_Py.Name = "txt_Py"
        Me.txt_Py.OnEnterBackMoveFocus = False
        Me.txt_Py.OnLeftRightMoveFocus = False
        Me.txt_Py.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZERO
        Me.txt_Py.RegularExpression = Nothing
        Me.txt_Py.RegularExpressionErrorMessage = Nothing
        Me.txt_Py.SearchColumnIndex = 0
        Me.txt_Py.ShowHelp = False
        Me.txt_Py.ShowMessage = False
        Me.txt_Py.Size = New System.Drawing.Size(269, 20)
        Me.txt_Py.TabIndex = 52
        Me.txt_Py.Tag = resources.GetString("txt_Py.Tag")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(4, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 13)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "Year"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Meeting of Members"
        '
        'dte_PMeetng
        '
        Me.dte_PMeetng.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dte_PMeetng.Checked = False
        Me.dte_PMeetng.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_PMeetng.Location = New System.Drawing.Point(161, 77)
        Me.dte_PMeetng.Name = "dte_PMeetng"
        Me.dte_PMeetng.ShowCheckBox = True
        Me.dte_PMeetng.Size = New System.Drawing.Size(100, 20)
        Me.dte_PMeetng.TabIndex = 55
        Me.dte_PMeetng.Tag = resources.GetString("dte_PMeetng.Tag")
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 104)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 13)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "Period End Date"
        '
        'dte_PEnd
        '
        Me.dte_PEnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dte_PEnd.Checked = False
        Me.dte_PEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_PEnd.Location = New System.Drawing.Point(161, 98)
        Me.dte_PEnd.Name = "dte_PEnd"
        Me.dte_PEnd.ShowCheckBox = True
        Me.dte_PEnd.Size = New System.Drawing.Size(100, 20)
        Me.dte_PEnd.TabIndex = 56
        Me.dte_PEnd.Tag = "EndDate"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 62)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "Period Start date"
        '
        'dte_PStart
        '
        Me.dte_PStart.Checked = False
        Me.dte_PStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_PStart.Location = New System.Drawing.Point(161, 56)
        Me.dte_PStart.Name = "dte_PStart"
        Me.dte_PStart.ShowCheckBox = True
        Me.dte_PStart.Size = New System.Drawing.Size(100, 20)
        Me.dte_PStart.TabIndex = 54
        Me.dte_PStart.Tag = "StartDate"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.dte_OEnd)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.dte_OStart)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 101)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(435, 155)
        Me.GroupBox4.TabIndex = 257
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Operating period"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 95)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 13)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "Period End Date"
        '
        'dte_OEnd
        '
        Me.dte_OEnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dte_OEnd.Checked = False
        Me.dte_OEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_OEnd.Location = New System.Drawing.Point(160, 89)
        Me.dte_OEnd.Name = "dte_OEnd"
        Me.dte_OEnd.ShowCheckBox = True
        Me.dte_OEnd.Size = New System.Drawing.Size(100, 20)
        Me.dte_OEnd.TabIndex = 56
        Me.dte_OEnd.Tag = "OpEndDate"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(2, 54)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 13)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = "Period Start date"
        '
        'dte_OStart
        '
        Me.dte_OStart.Checked = False
        Me.dte_OStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_OStart.Location = New System.Drawing.Point(160, 48)
        Me.dte_OStart.Name = "dte_OStart"
        Me.dte_OStart.ShowCheckBox = True
        Me.dte_OStart.Size = New System.Drawing.Size(100, 20)
        Me.dte_OStart.TabIndex = 54
        Me.dte_OStart.Tag = "OpStartDate"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txt_period)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.dte_CClosureEnd)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.dte_CClosureStart)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.dte_CEnd)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.dte_CStart)
        Me.GroupBox2.Controls.Add(Me.dte_CMeetng)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(436, 253)
        Me.GroupBox2.TabIndex = 256
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Current Year"
        '
        'txt_period
        '
        Me.txt_period.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_period.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.INT64
        Me.txt_period.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_period.Backcolor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_period.ConnectToListView = False
        Me.txt_period.CustomInputTypeString = Nothing
        Me.txt_period.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_period.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_period.EnterForeColor = System.Drawing.Color.Black
        Me.txt_period.ForeColor = System.Drawing.Color.Black
        Me.txt_period.HelpString = ""
        Me.txt_period.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.AllCharacterKeys
        Me.txt_period.IsValidated = False
        Me.txt_period.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_period.LeaveFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_period.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_period.ListView = Nothing
        Me.txt_period.Location = New System.Drawing.Point(161, 13)
        Me.txt_period.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_period.MandatoryField = False
        Me.txt_period.Max = CType(10000, Long)
        Me.txt_period.MaxLength = 4
        Me.txt_period.Min = CType(-10000, Long)
        Me.txt_period.Name = "txt_period"
        Me.txt_period.OnEnterBackMoveFocus = False
        Me.txt_period.OnLeftRightMoveFocus = False
        Me.txt_period.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZERO
        Me.txt_period.RegularExpression = Nothing
        Me.txt_period.RegularExpressionErrorMessage = Nothing
        Me.txt_period.SearchColumnIndex = 0
        Me.txt_period.ShowHelp = False
        Me.txt_period.ShowMessage = False
        Me.txt_period.Size = New System.Drawing.Size(268, 20)
        Me.txt_period.TabIndex = 52
        Me.txt_period.Tag = resources.GetString("txt_period.Tag")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 51
        Me.Label7.Text = "Year"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 214)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 16)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Period End Date"
        '
        'dte_CClosureEnd
        '
        Me.dte_CClosureEnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dte_CClosureEnd.Checked = False
        Me.dte_CClosureEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CClosureEnd.Location = New System.Drawing.Point(161, 204)
        Me.dte_CClosureEnd.Name = "dte_CClosureEnd"
        Me.dte_CClosureEnd.ShowCheckBox = True
        Me.dte_CClosureEnd.Size = New System.Drawing.Size(100, 20)
        Me.dte_CClosureEnd.TabIndex = 59
        Me.dte_CClosureEnd.Tag = resources.GetString("dte_CClosureEnd.Tag")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 162)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 47
        Me.Label12.Text = "Period Start date"
        '
        'dte_CClosureStart
        '
        Me.dte_CClosureStart.Checked = False
        Me.dte_CClosureStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CClosureStart.Location = New System.Drawing.Point(161, 154)
        Me.dte_CClosureStart.Name = "dte_CClosureStart"
        Me.dte_CClosureStart.ShowCheckBox = True
        Me.dte_CClosureStart.Size = New System.Drawing.Size(100, 20)
        Me.dte_CClosureStart.TabIndex = 57
        Me.dte_CClosureStart.Tag = resources.GetString("dte_CClosureStart.Tag")
        '
        'Label5
        '
        Me.Label5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(1, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 16)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "Period End Date"
        '
        'dte_CEnd
        '
        Me.dte_CEnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dte_CEnd.Checked = False
        Me.dte_CEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CEnd.Location = New System.Drawing.Point(161, 91)
        Me.dte_CEnd.Name = "dte_CEnd"
        Me.dte_CEnd.ShowCheckBox = True
        Me.dte_CEnd.Size = New System.Drawing.Size(100, 20)
        Me.dte_CEnd.TabIndex = 56
        Me.dte_CEnd.Tag = "EndDate"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "(Structure Sections)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "Period Start date"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 82)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 13)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Meeting of Members"
        '
        'dte_CStart
        '
        Me.dte_CStart.Checked = False
        Me.dte_CStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CStart.Location = New System.Drawing.Point(161, 134)
        Me.dte_CStart.Name = "dte_CStart"
        Me.dte_CStart.ShowCheckBox = True
        Me.dte_CStart.Size = New System.Drawing.Size(100, 20)
        Me.dte_CStart.TabIndex = 55
        Me.dte_CStart.Tag = "StartDate"
        '
        'dte_CMeetng
        '
        Me.dte_CMeetng.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dte_CMeetng.Checked = False
        Me.dte_CMeetng.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CMeetng.Location = New System.Drawing.Point(161, 33)
        Me.dte_CMeetng.Name = "dte_CMeetng"
        Me.dte_CMeetng.ShowCheckBox = True
        Me.dte_CMeetng.Size = New System.Drawing.Size(98, 20)
        Me.dte_CMeetng.TabIndex = 54
        Me.dte_CMeetng.Tag = resources.GetString("dte_CMeetng.Tag")
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToAddRows = False
        Me.tgv_Taxonomy.AllowUserToDeleteRows = False
        Me.tgv_Taxonomy.AllowUserToOrderColumns = False
        Me.tgv_Taxonomy.AllowUserToResizeRows = False
        Me.tgv_Taxonomy.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.tgv_Taxonomy.ChangeEscape = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgv_Taxonomy.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.tgv_Taxonomy.ColumnHeadersHeight = 40
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Clm_name, Me.clm_Notes, Me.Clm_CurrentYear, Me.clm_PrevYear, Me.Clm_LabelName, Me.clm_DisplayName})
        Me.tgv_Taxonomy.DataColumns = Nothing
        Me.tgv_Taxonomy.DataColumnsTable = Nothing
        Me.tgv_Taxonomy.DataConnection = Nothing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgv_Taxonomy.DefaultCellStyle = DataGridViewCellStyle3
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.tgv_Taxonomy.ImageList = Nothing
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.MultiSelect = False
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgv_Taxonomy.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.tgv_Taxonomy.RowHeadersVisible = False
        Me.tgv_Taxonomy.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(891, 521)
        Me.tgv_Taxonomy.TabIndex = 0
        '
        'Clm_name
        '
        Me.Clm_name.DefaultNodeImage = Nothing
        Me.Clm_name.HeaderText = "Taxonomy Elements"
        Me.Clm_name.Name = "Clm_name"
        Me.Clm_name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Clm_name.Width = 300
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
        Clm_CurrentYear_DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Clm_CurrentYear.DefaultCellStyle = Clm_CurrentYear_DefaultCellStyle
        Me.Clm_CurrentYear.HeaderText = "Current Year"
        Me.Clm_CurrentYear.Name = "Clm_CurrentYear"
        Me.Clm_CurrentYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_PrevYear
        '
        Clm_PrevYear_DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.clm_PrevYear.DefaultCellStyle = Clm_PrevYear_DefaultCellStyle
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
        Me.clm_DisplayName.HeaderText = "Display Name(Stext)"
        Me.clm_DisplayName.Name = "clm_DisplayName"
        Me.clm_DisplayName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_DisplayName.Visible = False
        '
        'CurrentYearToolStripMenuItem
        '
        Me.CurrentYearToolStripMenuItem.Name = "CurrentYearToolStripMenuItem"
        Me.CurrentYearToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CurrentYearToolStripMenuItem.Text = "Current Year"
        '
        'PreviousYearToolStripMenuItem
        '
        Me.PreviousYearToolStripMenuItem.Name = "PreviousYearToolStripMenuItem"
        Me.PreviousYearToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.PreviousYearToolStripMenuItem.Text = "Previous Year"
        '
        'EditFootNoteToolStripMenuItem
        '
        Me.EditFootNoteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentYearToolStripMenuItem1, Me.PreviousYearToolStripMenuItem1})
        Me.EditFootNoteToolStripMenuItem.Name = "EditFootNoteToolStripMenuItem"
        Me.EditFootNoteToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.EditFootNoteToolStripMenuItem.Text = "Edit FootNote"
        '
        'CurrentYearToolStripMenuItem1
        '
        Me.CurrentYearToolStripMenuItem1.Name = "CurrentYearToolStripMenuItem1"
        Me.CurrentYearToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.CurrentYearToolStripMenuItem1.Text = "Current Year"
        '
        'PreviousYearToolStripMenuItem1
        '
        Me.PreviousYearToolStripMenuItem1.Name = "PreviousYearToolStripMenuItem1"
        Me.PreviousYearToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.PreviousYearToolStripMenuItem1.Text = "Previous Year"
        '
        'AddFootNoteToolStripMenuItem
        '
        Me.AddFootNoteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentYearToolStripMenuItem, Me.PreviousYearToolStripMenuItem})
        Me.AddFootNoteToolStripMenuItem.Name = "AddFootNoteToolStripMenuItem"
        Me.AddFootNoteToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.AddFootNoteToolStripMenuItem.Text = "Add FootNote"
        '
        'GoToLinkedCellToolStripMenuItem
        '
        Me.GoToLinkedCellToolStripMenuItem.Name = "GoToLinkedCellToolStripMenuItem"
        Me.GoToLinkedCellToolStripMenuItem.ShortcutKeyDisplayString = "F3"
        Me.GoToLinkedCellToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.GoToLinkedCellToolStripMenuItem.Text = "Go to Linked Cell"
        '
        'LinkScheduleToolStripMenuItem
        '
        Me.LinkScheduleToolStripMenuItem.Name = "LinkScheduleToolStripMenuItem"
        Me.LinkScheduleToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.LinkScheduleToolStripMenuItem.Text = "Link Schedule"
        Me.LinkScheduleToolStripMenuItem.Visible = False
        '
        'RemoveScheduleToolStripMenuItem
        '
        Me.RemoveScheduleToolStripMenuItem.Name = "RemoveScheduleToolStripMenuItem"
        Me.RemoveScheduleToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.RemoveScheduleToolStripMenuItem.Text = "Remove Schedule"
        Me.RemoveScheduleToolStripMenuItem.Visible = False
        '
        'AddNoteNoToolStripMenuItem
        '
        Me.AddNoteNoToolStripMenuItem.Name = "AddNoteNoToolStripMenuItem"
        Me.AddNoteNoToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+N"
        Me.AddNoteNoToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.AddNoteNoToolStripMenuItem.Text = "Add Note No"
        '
        'RemoveNoteNoToolStripMenuItem
        '
        Me.RemoveNoteNoToolStripMenuItem.Name = "RemoveNoteNoToolStripMenuItem"
        Me.RemoveNoteNoToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.RemoveNoteNoToolStripMenuItem.Text = "Remove Note No"
        '
        'ChangeSignToolStripMenuItem
        '
        Me.ChangeSignToolStripMenuItem.Name = "ChangeSignToolStripMenuItem"
        Me.ChangeSignToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+-"
        Me.ChangeSignToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ChangeSignToolStripMenuItem.Text = "Change Sign"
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
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(113, 48)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.AddToolStripMenuItem.Text = "Add..."
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace..."
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand All"
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.ShortcutKeyDisplayString = "F4"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties ..."
        '
        'RemoveFootNoteToolStripMenuItem
        '
        Me.RemoveFootNoteToolStripMenuItem.Name = "RemoveFootNoteToolStripMenuItem"
        Me.RemoveFootNoteToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.RemoveFootNoteToolStripMenuItem.Text = "Remove FootNote"
        '
        'GoToNoteToolStripMenuItem
        '
        Me.GoToNoteToolStripMenuItem.Name = "GoToNoteToolStripMenuItem"
        Me.GoToNoteToolStripMenuItem.ShortcutKeyDisplayString = "F12"
        Me.GoToNoteToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.GoToNoteToolStripMenuItem.Text = "Go to Note"
        '
        'GoToParentToolStripMenuItem
        '
        Me.GoToParentToolStripMenuItem.Name = "GoToParentToolStripMenuItem"
        Me.GoToParentToolStripMenuItem.ShortcutKeyDisplayString = "F12"
        Me.GoToParentToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.GoToParentToolStripMenuItem.Text = "Go to Parent"
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "View Details"
        '
        'RemoveTaggingToolStripMenuItem
        '
        Me.RemoveTaggingToolStripMenuItem.Name = "RemoveTaggingToolStripMenuItem"
        Me.RemoveTaggingToolStripMenuItem.ShortcutKeyDisplayString = "Del"
        Me.RemoveTaggingToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.RemoveTaggingToolStripMenuItem.Text = "Remove Schedule..."
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveTaggingToolStripMenuItem, Me.LinkScheduleToolStripMenuItem, Me.RemoveScheduleToolStripMenuItem, Me.AddNoteNoToolStripMenuItem, Me.RemoveNoteNoToolStripMenuItem, Me.GoToLinkedCellToolStripMenuItem, Me.AddFootNoteToolStripMenuItem, Me.EditFootNoteToolStripMenuItem, Me.ChangeSignToolStripMenuItem, Me.RemoveFootNoteToolStripMenuItem, Me.GoToNoteToolStripMenuItem, Me.GoToParentToolStripMenuItem, Me.ViewDetailsToolStripMenuItem, Me.PropertiesToolStripMenuItem, Me.ExpandAllToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(186, 290)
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
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Switch)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Close)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_Message)
        Me.SplitContainer2.Size = New System.Drawing.Size(1344, 606)
        Me.SplitContainer2.SplitterDistance = 521
        Me.SplitContainer2.TabIndex = 124
        '
        'lbl_Monetory
        '
        Me.lbl_Monetory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_Monetory.AutoSize = True
        Me.lbl_Monetory.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Monetory.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Monetory.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lbl_Monetory.Location = New System.Drawing.Point(619, 13)
        Me.lbl_Monetory.Name = "lbl_Monetory"
        Me.lbl_Monetory.Size = New System.Drawing.Size(280, 24)
        Me.lbl_Monetory.TabIndex = 125
        Me.lbl_Monetory.Text = "Label"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(4, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(28, 25)
        Me.Button1.TabIndex = 36
        Me.Button1.Text = "Expand"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btn_Switch
        '
        Me.btn_Switch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Switch.BackgroundImage = CType(resources.GetObject("btn_Switch.BackgroundImage"), System.Drawing.Image)
        Me.btn_Switch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Switch.Location = New System.Drawing.Point(38, 12)
        Me.btn_Switch.Name = "btn_Switch"
        Me.btn_Switch.Size = New System.Drawing.Size(29, 25)
        Me.btn_Switch.TabIndex = 11
        Me.btn_Switch.Text = "Switch"
        Me.btn_Switch.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(73, 12)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(28, 25)
        Me.Button3.TabIndex = 41
        Me.Button3.Text = "Collapse"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.BackgroundImage"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(136, 11)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(126, 26)
        Me.btn_Close.TabIndex = 8
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'lbl_Message
        '
        Me.lbl_Message.AutoSize = True
        Me.lbl_Message.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Message.Location = New System.Drawing.Point(4, 15)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(732, 22)
        Me.lbl_Message.TabIndex = 123
        '
        'btn_Search
        '
        Me.btn_Search.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Search.BackgroundImage = CType(resources.GetObject("btn_Search.BackgroundImage"), System.Drawing.Image)
        Me.btn_Search.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Search.Location = New System.Drawing.Point(259, 19)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(122, 22)
        Me.btn_Search.TabIndex = 2
        Me.btn_Search.Text = "Find"
        Me.btn_Search.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.WebCombo1)
        Me.GroupBox1.Controls.Add(Me.btn_Search)
        Me.GroupBox1.Controls.Add(Me.WebTextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(498, 50)
        Me.GroupBox1.TabIndex = 255
        Me.GroupBox1.TabStop = False
        '
        'WebCombo1
        '
        Me.WebCombo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebCombo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        CBalloonToolTip3.BackColor = CType(-2147483624, Long)
        CBalloonToolTip3.Centered = False
        CBalloonToolTip3.DelayTime = 500
        CBalloonToolTip3.ForeColor = CType(-2147483625, Long)
        CBalloonToolTip3.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip3.PopupOnDemand = False
        CBalloonToolTip3.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip3.TipFont = Nothing
        CBalloonToolTip3.TipText = Nothing
        CBalloonToolTip3.Title = Nothing
        CBalloonToolTip3.VisibleTime = 5000
        Me.WebCombo1.BaloonToolTip = CBalloonToolTip3
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.WebCombo1.EnterColor = System.Drawing.Color.Empty
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Black
        Me.WebCombo1.ForeColor = System.Drawing.Color.Black
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.Items.AddRange(New Object() {"Search in Labels", "Search in Names"})
        Me.WebCombo1.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Location = New System.Drawing.Point(7, 19)
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(246, 21)
        Me.WebCombo1.TabIndex = 0
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.RightAlign
        Me.WebCombo1.Visible = False
        '
        'WebTextBox1
        '
        Me.WebTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebTextBox1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.INT64
        Me.WebTextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WebTextBox1.Backcolor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WebTextBox1.ConnectToListView = False
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WebTextBox1.EnterFocusColor = System.Drawing.Color.Empty
        Me.WebTextBox1.EnterForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.ForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.AllCharacterKeys
        Me.WebTextBox1.IsValidated = False
        Me.WebTextBox1.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WebTextBox1.LeaveFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WebTextBox1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(7, 0)
        Me.WebTextBox1.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.WebTextBox1.MandatoryField = False
        Me.WebTextBox1.Max = CType(10000, Long)
        Me.WebTextBox1.Min = CType(-10000, Long)
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = False
        Me.WebTextBox1.OnLeftRightMoveFocus = False
        Me.WebTextBox1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZERO
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = 0
        Me.WebTextBox1.ShowHelp = False
        Me.WebTextBox1.ShowMessage = False
        Me.WebTextBox1.Size = New System.Drawing.Size(242, 16)
        Me.WebTextBox1.TabIndex = 1
        Me.WebTextBox1.Text = "Search"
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1344, 659)
        Me.SplitContainer1.SplitterDistance = 50
        Me.SplitContainer1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(828, -16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 122
        Me.Label1.Text = "Taxonomy"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'frm_GenerateXml2015
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1344, 659)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frm_GenerateXml2015"
        Me.Text = "XBRL Taxonomy"
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
