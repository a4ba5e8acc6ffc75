Imports AdvancedDataGridView
Imports FormContCS
Imports WebControlCS.RegionControl
Partial Class BalanceSheetForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BalanceSheetForm))
        Me.ContextMenuStrip_ForGrid = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ModifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddAccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.lbl_Balance_sheet = New System.Windows.Forms.Label()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lbl_Liabilities = New System.Windows.Forms.Label()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.TreeGridView2 = New AdvancedDataGridView.TreeGridView()
        Me.clm_Right1 = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Right2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_liblities_Amount_sum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grp_List_text = New System.Windows.Forms.GroupBox()
        Me.txt_Ledger = New System.Windows.Forms.TextBox()
        Me.lst_ledger = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.txt_Liabilities = New System.Windows.Forms.TextBox()
        Me.lbl_Total_Liabilities = New System.Windows.Forms.Label()
        Me.lbl_Assets = New System.Windows.Forms.Label()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.TreeGridView1 = New AdvancedDataGridView.TreeGridView()
        Me.clm_Left1 = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Left2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Amount_Sum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txt_Assets = New System.Windows.Forms.TextBox()
        Me.lbl_Total_Assets = New System.Windows.Forms.Label()
        Me.btn_Export_To_Excel = New FormContCS.FormContButton()
        Me.btn_FormChange = New FormContCS.FormContButton()
        Me.btn_GroupMaster = New FormContCS.FormContButton()
        Me.btn_LedgerMaster = New FormContCS.FormContButton()
        Me.lbl_Final_Total_Status = New System.Windows.Forms.Label()
        Me.btn_close = New FormContCS.FormContButton()
        Me.btn_Save = New FormContCS.FormContButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip_ForGrid.SuspendLayout
        Me.GradientPanel1.SuspendLayout
        CType(Me.SplitContainer2,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer2.Panel1.SuspendLayout
        Me.SplitContainer2.Panel2.SuspendLayout
        Me.SplitContainer2.SuspendLayout
        CType(Me.SplitContainer3,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer3.Panel1.SuspendLayout
        Me.SplitContainer3.Panel2.SuspendLayout
        Me.SplitContainer3.SuspendLayout
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer1.Panel1.SuspendLayout
        Me.SplitContainer1.Panel2.SuspendLayout
        Me.SplitContainer1.SuspendLayout
        CType(Me.SplitContainer4,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer4.Panel1.SuspendLayout
        Me.SplitContainer4.Panel2.SuspendLayout
        Me.SplitContainer4.SuspendLayout
        CType(Me.TreeGridView2,System.ComponentModel.ISupportInitialize).BeginInit
        Me.grp_List_text.SuspendLayout
        CType(Me.SplitContainer5,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer5.Panel1.SuspendLayout
        Me.SplitContainer5.Panel2.SuspendLayout
        Me.SplitContainer5.SuspendLayout
        CType(Me.TreeGridView1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'ContextMenuStrip_ForGrid
        '
        Me.ContextMenuStrip_ForGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModifyToolStripMenuItem, Me.AddAccountToolStripMenuItem})
        Me.ContextMenuStrip_ForGrid.Name = "ContextMenuStrip_ForGrid"
        Me.ContextMenuStrip_ForGrid.Size = New System.Drawing.Size(109, 48)
        '
        'ModifyToolStripMenuItem
        '
        Me.ModifyToolStripMenuItem.Name = "ModifyToolStripMenuItem"
        Me.ModifyToolStripMenuItem.Size = New System.Drawing.Size(108, 22)
        Me.ModifyToolStripMenuItem.Text = "Modify"
        '
        'AddAccountToolStripMenuItem
        '
        Me.AddAccountToolStripMenuItem.Name = "AddAccountToolStripMenuItem"
        Me.AddAccountToolStripMenuItem.Size = New System.Drawing.Size(108, 22)
        Me.AddAccountToolStripMenuItem.Text = "Add"
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.White
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.SplitContainer2)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Rounded
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.Lavender
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.LightSkyBlue
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(851, 473)
        Me.GradientPanel1.TabIndex = 22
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_Balance_sheet)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(851, 473)
        Me.SplitContainer2.SplitterDistance = 39
        Me.SplitContainer2.TabIndex = 1
        '
        'lbl_Balance_sheet
        '
        Me.lbl_Balance_sheet.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_Balance_sheet.AutoSize = true
        Me.lbl_Balance_sheet.Font = New System.Drawing.Font("Segoe UI", 14!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Balance_sheet.Location = New System.Drawing.Point(263, 5)
        Me.lbl_Balance_sheet.Name = "lbl_Balance_sheet"
        Me.lbl_Balance_sheet.Size = New System.Drawing.Size(141, 25)
        Me.lbl_Balance_sheet.TabIndex = 5
        Me.lbl_Balance_sheet.Text = "Balance sheet"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Vertical
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.btn_Export_To_Excel)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btn_FormChange)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btn_GroupMaster)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btn_LedgerMaster)
        Me.SplitContainer3.Panel2.Controls.Add(Me.lbl_Final_Total_Status)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btn_close)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btn_Save)
        Me.SplitContainer3.Size = New System.Drawing.Size(851, 430)
        Me.SplitContainer3.SplitterDistance = 788
        Me.SplitContainer3.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl_Liabilities)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_Assets)
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer1.Size = New System.Drawing.Size(788, 430)
        Me.SplitContainer1.SplitterDistance = 381
        Me.SplitContainer1.TabIndex = 0
        '
        'lbl_Liabilities
        '
        Me.lbl_Liabilities.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbl_Liabilities.AutoSize = true
        Me.lbl_Liabilities.Font = New System.Drawing.Font("Segoe UI", 14!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Liabilities.Location = New System.Drawing.Point(1, 5)
        Me.lbl_Liabilities.Name = "lbl_Liabilities"
        Me.lbl_Liabilities.Size = New System.Drawing.Size(174, 25)
        Me.lbl_Liabilities.TabIndex = 8
        Me.lbl_Liabilities.Text = "Liabilities and equity"
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.SplitContainer4.Location = New System.Drawing.Point(3, 38)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.TreeGridView2)
        Me.SplitContainer4.Panel1.Controls.Add(Me.grp_List_text)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.txt_Liabilities)
        Me.SplitContainer4.Panel2.Controls.Add(Me.lbl_Total_Liabilities)
        Me.SplitContainer4.Size = New System.Drawing.Size(375, 387)
        Me.SplitContainer4.SplitterDistance = 329
        Me.SplitContainer4.TabIndex = 0
        '
        'TreeGridView2
        '
        Me.TreeGridView2.AllowUserToAddRows = false
        Me.TreeGridView2.AllowUserToDeleteRows = false
        Me.TreeGridView2.AllowUserToResizeColumns = false
        Me.TreeGridView2.ChangeEscape = false
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 13!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TreeGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.TreeGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Right1, Me.clm_Right2, Me.clm_liblities_Amount_sum})
        Me.TreeGridView2.DataColumns = Nothing
        Me.TreeGridView2.DataColumnsTable = Nothing
        Me.TreeGridView2.DataConnection = Nothing
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.LightYellow
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Segoe UI", 13!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DarkGreen
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TreeGridView2.DefaultCellStyle = DataGridViewCellStyle5
        Me.TreeGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystrokeOrF2
        Me.TreeGridView2.ImageList = Nothing
        Me.TreeGridView2.Location = New System.Drawing.Point(0, 0)
        Me.TreeGridView2.MultiSelect = false
        Me.TreeGridView2.Name = "TreeGridView2"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Segoe UI", 13!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TreeGridView2.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.TreeGridView2.RowHeadersVisible = false
        Me.TreeGridView2.Size = New System.Drawing.Size(222, 329)
        Me.TreeGridView2.TabIndex = 4
        '
        'clm_Right1
        '
        Me.clm_Right1.DefaultNodeImage = Nothing
        Me.clm_Right1.HeaderText = "Description"
        Me.clm_Right1.Name = "clm_Right1"
        Me.clm_Right1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Right1.Width = 185
        '
        'clm_Right2
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.clm_Right2.DefaultCellStyle = DataGridViewCellStyle1
        Me.clm_Right2.HeaderText = "Schedule"
        Me.clm_Right2.Name = "clm_Right2"
        Me.clm_Right2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_liblities_Amount_sum
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.clm_liblities_Amount_sum.DefaultCellStyle = DataGridViewCellStyle2
        Me.clm_liblities_Amount_sum.HeaderText = "Schedule"
        Me.clm_liblities_Amount_sum.Name = "clm_liblities_Amount_sum"
        Me.clm_liblities_Amount_sum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'grp_List_text
        '
        Me.grp_List_text.Controls.Add(Me.txt_Ledger)
        Me.grp_List_text.Controls.Add(Me.lst_ledger)
        Me.grp_List_text.Location = New System.Drawing.Point(36, 1)
        Me.grp_List_text.Name = "grp_List_text"
        Me.grp_List_text.Size = New System.Drawing.Size(221, 328)
        Me.grp_List_text.TabIndex = 1
        Me.grp_List_text.TabStop = false
        Me.grp_List_text.Visible = false
        '
        'txt_Ledger
        '
        Me.txt_Ledger.BackColor = System.Drawing.Color.Lavender
        Me.txt_Ledger.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Ledger.Location = New System.Drawing.Point(5, 7)
        Me.txt_Ledger.Name = "txt_Ledger"
        Me.txt_Ledger.Size = New System.Drawing.Size(212, 16)
        Me.txt_Ledger.TabIndex = 1
        '
        'lst_ledger
        '
        Me.lst_ledger.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lst_ledger.FullRowSelect = true
        Me.lst_ledger.Location = New System.Drawing.Point(7, 24)
        Me.lst_ledger.MultiSelect = false
        Me.lst_ledger.Name = "lst_ledger"
        Me.lst_ledger.Size = New System.Drawing.Size(210, 300)
        Me.lst_ledger.TabIndex = 2
        Me.lst_ledger.UseCompatibleStateImageBehavior = false
        Me.lst_ledger.View = System.Windows.Forms.View.Details
        Me.lst_ledger.Visible = false
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 200
        '
        'txt_Liabilities
        '
        Me.txt_Liabilities.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txt_Liabilities.Font = New System.Drawing.Font("Segoe UI", 13!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_Liabilities.Location = New System.Drawing.Point(4, 3)
        Me.txt_Liabilities.Name = "txt_Liabilities"
        Me.txt_Liabilities.ReadOnly = true
        Me.txt_Liabilities.Size = New System.Drawing.Size(219, 47)
        Me.txt_Liabilities.TabIndex = 2
        Me.txt_Liabilities.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Total_Liabilities
        '
        Me.lbl_Total_Liabilities.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lbl_Total_Liabilities.AutoSize = true
        Me.lbl_Total_Liabilities.Font = New System.Drawing.Font("Segoe UI", 16!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Total_Liabilities.Location = New System.Drawing.Point(2, 41)
        Me.lbl_Total_Liabilities.Name = "lbl_Total_Liabilities"
        Me.lbl_Total_Liabilities.Size = New System.Drawing.Size(224, 25)
        Me.lbl_Total_Liabilities.TabIndex = 7
        Me.lbl_Total_Liabilities.Text = "Total liabilities and equity"
        '
        'lbl_Assets
        '
        Me.lbl_Assets.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbl_Assets.AutoSize = true
        Me.lbl_Assets.Font = New System.Drawing.Font("Segoe UI", 14!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Assets.Location = New System.Drawing.Point(3, 5)
        Me.lbl_Assets.Name = "lbl_Assets"
        Me.lbl_Assets.Size = New System.Drawing.Size(69, 25)
        Me.lbl_Assets.TabIndex = 6
        Me.lbl_Assets.Text = "Assets"
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.SplitContainer5.Location = New System.Drawing.Point(3, 38)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.TreeGridView1)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.txt_Assets)
        Me.SplitContainer5.Panel2.Controls.Add(Me.lbl_Total_Assets)
        Me.SplitContainer5.Size = New System.Drawing.Size(386, 387)
        Me.SplitContainer5.SplitterDistance = 329
        Me.SplitContainer5.TabIndex = 6
        '
        'TreeGridView1
        '
        Me.TreeGridView1.AllowUserToAddRows = false
        Me.TreeGridView1.AllowUserToDeleteRows = false
        Me.TreeGridView1.AllowUserToResizeColumns = false
        Me.TreeGridView1.ChangeEscape = false
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Segoe UI", 13!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TreeGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.TreeGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Left1, Me.clm_Left2, Me.clm_Amount_Sum})
        Me.TreeGridView1.DataColumns = Nothing
        Me.TreeGridView1.DataColumnsTable = Nothing
        Me.TreeGridView1.DataConnection = Nothing
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.LightYellow
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Segoe UI", 13!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.DarkGreen
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TreeGridView1.DefaultCellStyle = DataGridViewCellStyle8
        Me.TreeGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystrokeOrF2
        Me.TreeGridView1.ImageList = Nothing
        Me.TreeGridView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeGridView1.MultiSelect = false
        Me.TreeGridView1.Name = "TreeGridView1"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Segoe UI", 13!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TreeGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.TreeGridView1.RowHeadersVisible = false
        Me.TreeGridView1.Size = New System.Drawing.Size(386, 329)
        Me.TreeGridView1.TabIndex = 2
        '
        'clm_Left1
        '
        Me.clm_Left1.DefaultNodeImage = Nothing
        Me.clm_Left1.HeaderText = "Description"
        Me.clm_Left1.Name = "clm_Left1"
        Me.clm_Left1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Left1.Width = 200
        '
        'clm_Left2
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.clm_Left2.DefaultCellStyle = DataGridViewCellStyle16
        Me.clm_Left2.HeaderText = "Schedule"
        Me.clm_Left2.Name = "clm_Left2"
        Me.clm_Left2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_Amount_Sum
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 13!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.clm_Amount_Sum.DefaultCellStyle = DataGridViewCellStyle3
        Me.clm_Amount_Sum.HeaderText = "Schedule"
        Me.clm_Amount_Sum.Name = "clm_Amount_Sum"
        Me.clm_Amount_Sum.ReadOnly = true
        Me.clm_Amount_Sum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'txt_Assets
        '
        Me.txt_Assets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txt_Assets.Font = New System.Drawing.Font("Segoe UI", 13!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_Assets.Location = New System.Drawing.Point(5, 2)
        Me.txt_Assets.Name = "txt_Assets"
        Me.txt_Assets.ReadOnly = true
        Me.txt_Assets.Size = New System.Drawing.Size(376, 46)
        Me.txt_Assets.TabIndex = 4
        Me.txt_Assets.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Total_Assets
        '
        Me.lbl_Total_Assets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lbl_Total_Assets.AutoSize = true
        Me.lbl_Total_Assets.Font = New System.Drawing.Font("Segoe UI", 16!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Total_Assets.Location = New System.Drawing.Point(4, 41)
        Me.lbl_Total_Assets.Name = "lbl_Total_Assets"
        Me.lbl_Total_Assets.Size = New System.Drawing.Size(104, 25)
        Me.lbl_Total_Assets.TabIndex = 1
        Me.lbl_Total_Assets.Text = "Total assets"
        '
        'btn_Export_To_Excel
        '
        Me.btn_Export_To_Excel.Appearance_Style = true
        Me.btn_Export_To_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btn_Export_To_Excel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Export_To_Excel.ControlTheme = FormContCS.CONTROLS_THEME.ColorFul
        Me.btn_Export_To_Excel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Export_To_Excel.Image_Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Export_To_Excel.Location = New System.Drawing.Point(777, 0)
        Me.btn_Export_To_Excel.Name = "btn_Export_To_Excel"
        Me.btn_Export_To_Excel.Size = New System.Drawing.Size(30, 29)
        Me.btn_Export_To_Excel.TabIndex = 131
        Me.btn_Export_To_Excel.ToolTip = "Export To Excel"
        Me.btn_Export_To_Excel.Tab_stop = true
        '
        'btn_FormChange
        '
        Me.btn_FormChange.Appearance_Style = true
        Me.btn_FormChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btn_FormChange.BackColor = System.Drawing.Color.Transparent
        Me.btn_FormChange.ControlTheme = FormContCS.CONTROLS_THEME.ColorFul
        Me.btn_FormChange.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_FormChange.Image_Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_FormChange.Location = New System.Drawing.Point(746, 0)
        Me.btn_FormChange.Name = "btn_FormChange"
        Me.btn_FormChange.Size = New System.Drawing.Size(30, 29)
        Me.btn_FormChange.TabIndex = 130
        Me.btn_FormChange.Tab_stop = true
        '
        'btn_GroupMaster
        '
        Me.btn_GroupMaster.Appearance_Style = true
        Me.btn_GroupMaster.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btn_GroupMaster.BackColor = System.Drawing.Color.Transparent
        Me.btn_GroupMaster.ControlTheme = FormContCS.CONTROLS_THEME.ColorFul
        Me.btn_GroupMaster.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_GroupMaster.Image_Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_GroupMaster.Location = New System.Drawing.Point(715, 0)
        Me.btn_GroupMaster.Name = "btn_GroupMaster"
        Me.btn_GroupMaster.Size = New System.Drawing.Size(30, 29)
        Me.btn_GroupMaster.TabIndex = 129
        Me.btn_GroupMaster.ToolTip = "Add Group"
        Me.btn_GroupMaster.Tab_stop = true
        Me.btn_GroupMaster.Visible = false
        '
        'btn_LedgerMaster
        '
        Me.btn_LedgerMaster.Appearance_Style = true
        Me.btn_LedgerMaster.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btn_LedgerMaster.BackColor = System.Drawing.Color.Transparent
        Me.btn_LedgerMaster.ControlTheme = FormContCS.CONTROLS_THEME.ColorFul
        Me.btn_LedgerMaster.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_LedgerMaster.Image_Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_LedgerMaster.Location = New System.Drawing.Point(684, 0)
        Me.btn_LedgerMaster.Name = "btn_LedgerMaster"
        Me.btn_LedgerMaster.Size = New System.Drawing.Size(30, 29)
        Me.btn_LedgerMaster.TabIndex = 127
        Me.btn_LedgerMaster.ToolTip = "Add Ledger"
        Me.btn_LedgerMaster.Tab_stop = true
        '
        'lbl_Final_Total_Status
        '
        Me.lbl_Final_Total_Status.AutoSize = true
        Me.lbl_Final_Total_Status.Font = New System.Drawing.Font("Segoe UI", 15!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Final_Total_Status.Location = New System.Drawing.Point(2, 3)
        Me.lbl_Final_Total_Status.Name = "lbl_Final_Total_Status"
        Me.lbl_Final_Total_Status.Size = New System.Drawing.Size(19, 25)
        Me.lbl_Final_Total_Status.TabIndex = 10
        '
        'btn_close
        '
        Me.btn_close.Appearance_Style = true
        Me.btn_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btn_close.BackColor = System.Drawing.Color.Transparent
        Me.btn_close.ControlTheme = FormContCS.CONTROLS_THEME.ColorFul
        Me.btn_close.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_close.ButtonImage = CType(resources.GetObject("btn_close.ButtonImage"),System.Drawing.Image)
        Me.btn_close.Image_Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(0, 290)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(55, 36)
        Me.btn_close.TabIndex = 8
        Me.btn_close.ToolTip = "F8"
        Me.btn_close.Tab_stop = true
        '
        'btn_Save
        '
        Me.btn_Save.Appearance_Style = true
        Me.btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btn_Save.BackColor = System.Drawing.Color.Transparent
        Me.btn_Save.ControlTheme = FormContCS.CONTROLS_THEME.ColorFul
        Me.btn_Save.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Save.ButtonImage = CType(resources.GetObject("btn_Save.ButtonImage"),System.Drawing.Image)
        Me.btn_Save.Image_Align = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.Location = New System.Drawing.Point(0, 246)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(55, 36)
        Me.btn_Save.TabIndex = 7
        Me.btn_Save.ToolTip = "F7"
        Me.btn_Save.Tab_stop = true
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("DejaVu Sans", 14!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label1.Location = New System.Drawing.Point(436, 217)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 29)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "គោង"
        '
        'BalanceSheetForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(851, 473)
        Me.Controls.Add(Me.GradientPanel1)
        Me.DoubleBuffered = true
        Me.Name = "frm_Bs"
        Me.ContextMenuStrip_ForGrid.ResumeLayout(false)
        Me.GradientPanel1.ResumeLayout(false)
        Me.GradientPanel1.PerformLayout
        Me.SplitContainer2.Panel1.ResumeLayout(false)
        Me.SplitContainer2.Panel1.PerformLayout
        Me.SplitContainer2.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer2,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer2.ResumeLayout(false)
        Me.SplitContainer3.Panel1.ResumeLayout(false)
        Me.SplitContainer3.Panel2.ResumeLayout(false)
        Me.SplitContainer3.Panel2.PerformLayout
        CType(Me.SplitContainer3,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer3.ResumeLayout(false)
        Me.SplitContainer1.Panel1.ResumeLayout(false)
        Me.SplitContainer1.Panel1.PerformLayout
        Me.SplitContainer1.Panel2.ResumeLayout(false)
        Me.SplitContainer1.Panel2.PerformLayout
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer1.ResumeLayout(false)
        Me.SplitContainer4.Panel1.ResumeLayout(false)
        Me.SplitContainer4.Panel2.ResumeLayout(false)
        Me.SplitContainer4.Panel2.PerformLayout
        CType(Me.SplitContainer4,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer4.ResumeLayout(false)
        CType(Me.TreeGridView2,System.ComponentModel.ISupportInitialize).EndInit
        Me.grp_List_text.ResumeLayout(false)
        Me.grp_List_text.PerformLayout
        Me.SplitContainer5.Panel1.ResumeLayout(false)
        Me.SplitContainer5.Panel2.ResumeLayout(false)
        Me.SplitContainer5.Panel2.PerformLayout
        CType(Me.SplitContainer5,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer5.ResumeLayout(false)
        CType(Me.TreeGridView1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub

End Class
