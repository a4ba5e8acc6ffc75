Imports WebControlCS

Partial Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_WordRev))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.WordControl = New WebControlCS.WordControl.WinWordControlDesign()
        Me.exl = New AxOWC11.AxSpreadsheet()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.tgv_Financial = New AdvancedDataGridView.TreeGridView()
        Me.clm_Name = New AdvancedDataGridView.TreeGridColumn()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.Nme = New AdvancedDataGridView.TreeGridColumn()
        Me.DataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.year1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PrvYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HtmlEditor1 = New MstHtmlEditor.HtmlEditor()
        Me.htm_View = New Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl()
        Me.btn_SaveData = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_Sync = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_preview = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me._components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.exl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.tgv_Financial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HtmlEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HtmlEditor1.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(1, 60)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.WordControl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.exl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(952, 500)
        Me.SplitContainer1.SplitterDistance = 244
        Me.SplitContainer1.TabIndex = 6
        '
        'wrd
        '
        Me.WordControl.BackColor = System.Drawing.Color.White
        Me.WordControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WordControl.Location = New System.Drawing.Point(0, 0)
        Me.WordControl.Name = "wrd"
        Me.WordControl.Size = New System.Drawing.Size(244, 500)
        Me.WordControl.TabIndex = 1
        '
        'exl
        '
        Me.exl.DataSource = Nothing
        Me.exl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.exl.Enabled = True
        Me.exl.Location = New System.Drawing.Point(0, 0)
        Me.exl.Name = "exl"
        Me.exl.OcxState = CType(resources.GetObject("exl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.exl.Size = New System.Drawing.Size(244, 500)
        Me.exl.TabIndex = 3
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.tgv_Financial)
        Me.SplitContainer4.Size = New System.Drawing.Size(244, 500)
        Me.SplitContainer4.SplitterDistance = 31
        Me.SplitContainer4.TabIndex = 0
        Me.SplitContainer4.Visible = False
        '
        'tgv_Financial
        '
        Me.tgv_Financial.AllowUserToAddRows = False
        Me.tgv_Financial.AllowUserToDeleteRows = False
        Me.tgv_Financial.AllowUserToResizeRows = False
        Me.tgv_Financial.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.tgv_Financial.ChangeEscape = False
        Me.tgv_Financial.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Name})
        Me.tgv_Financial.DataColumns = Nothing
        Me.tgv_Financial.DataColumnsTable = Nothing
        Me.tgv_Financial.DataConnection = Nothing
        Me.tgv_Financial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Financial.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Financial.ImageList = Nothing
        Me.tgv_Financial.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Financial.MultiSelect = False
        Me.tgv_Financial.Name = "tgv_Financial"
        Me.tgv_Financial.RowHeadersVisible = True
        Me.tgv_Financial.Size = New System.Drawing.Size(244, 500)
        Me.tgv_Financial.TabIndex = 0
        '
        'clm_Name
        '
        Me.clm_Name.DefaultNodeImage = Nothing
        Me.clm_Name.HeaderText = "Name"
        Me.clm_Name.Name = "clm_Name"
        Me.clm_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.clm_Name.Width = 200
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
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_SaveData)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_close)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Sync)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_preview)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Save)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Load)
        Me.SplitContainer2.Size = New System.Drawing.Size(704, 500)
        Me.SplitContainer2.SplitterDistance = 457
        Me.SplitContainer2.TabIndex = 2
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
        Me.SplitContainer3.Panel1.Controls.Add(Me.tgv_Taxonomy)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.HtmlEditor1)
        Me.SplitContainer3.Panel2.Controls.Add(Me.htm_View)
        Me.SplitContainer3.Size = New System.Drawing.Size(704, 457)
        Me.SplitContainer3.SplitterDistance = 369
        Me.SplitContainer3.TabIndex = 0
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToAddRows = False
        Me.tgv_Taxonomy.AllowUserToDeleteRows = False
        Me.tgv_Taxonomy.AllowUserToResizeRows = False
        Me.tgv_Taxonomy.ChangeEscape = False
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nme, Me.DataType, Me.year1, Me.clm_PrvYear, Me.LabelName})
        Me.tgv_Taxonomy.DataColumns = Nothing
        Me.tgv_Taxonomy.DataColumnsTable = Nothing
        Me.tgv_Taxonomy.DataConnection = Nothing
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Taxonomy.ImageList = Nothing
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        Me.tgv_Taxonomy.ReadOnly = True
        Me.tgv_Taxonomy.RowHeadersVisible = True
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(704, 369)
        Me.tgv_Taxonomy.TabIndex = 0
        '
        'Nme
        '
        Me.Nme.DefaultNodeImage = Nothing
        Me.Nme.HeaderText = "Name"
        Me.Nme.Name = "Nme"
        Me.Nme.ReadOnly = True
        Me.Nme.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Nme.Width = 200
        '
        'DataType
        '
        Me.DataType.HeaderText = "DataType"
        Me.DataType.Name = "DataType"
        Me.DataType.ReadOnly = True
        Me.DataType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataType.Visible = False
        Me.DataType.Width = 80
        '
        'year1
        '
        Me.year1.HeaderText = "year1"
        Me.year1.Name = "year1"
        Me.year1.ReadOnly = True
        Me.year1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.year1.Visible = False
        '
        'clm_PrvYear
        '
        Me.clm_PrvYear.HeaderText = "Preious Year"
        Me.clm_PrvYear.Name = "clm_PrvYear"
        Me.clm_PrvYear.ReadOnly = True
        Me.clm_PrvYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_PrvYear.Visible = False
        '
        'LabelName
        '
        Me.LabelName.HeaderText = "Label"
        Me.LabelName.Name = "LabelName"
        Me.LabelName.ReadOnly = True
        Me.LabelName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LabelName.Visible = False
        '
        'HtmlEditor1
        '
        Me.HtmlEditor1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.HtmlEditor1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.HtmlEditor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.HtmlEditor1.BaseUrl = ""
        Me.HtmlEditor1.BodyHtml = ""
        Me.HtmlEditor1.BodyColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.HtmlEditor1.BodyBackgroundImage = Nothing
        Me.HtmlEditor1.BodyStyle = Nothing
        Me.HtmlEditor1.Charset = "unicode"
        Me.HtmlEditor1.EditorBackColor = System.Drawing.Color.White
        Me.HtmlEditor1.EditorForeColor = System.Drawing.Color.Black
        Me.HtmlEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HtmlEditor1.DocumentHtml = resources.GetString("HtmlEditor1.DocumentHtml")
        Me.HtmlEditor1.DocumentTitle = ""
        Me.HtmlEditor1.EditorContextMenuStrip = Nothing
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Main_Toolbar", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Main_Toolbar", CType(resources.GetObject("HtmlEditor1.Item1.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Main_Toolbar", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Format_Toolbar", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Format_Toolbar", CType(resources.GetObject("HtmlEditor1.Item2.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Format_Toolbar", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Editing_Toolbar", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Save", CType(resources.GetObject("HtmlEditor1.Item3.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Save", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Spelling_Toolbar", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Security_Toolbar", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Security_Toolbar", Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Web_Toolbar", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Web_Toolbar", Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item7", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item8", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item8", CType(resources.GetObject("HtmlEditor1.Item8.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item8", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item9", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item9", CType(resources.GetObject("HtmlEditor1.Item9.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item9", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item10", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item10", CType(resources.GetObject("HtmlEditor1.Item10.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item10", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item11", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item12", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item12", CType(resources.GetObject("HtmlEditor1.Item12.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item12", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item13", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item13", CType(resources.GetObject("HtmlEditor1.Item13.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item13", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item14", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item14", CType(resources.GetObject("HtmlEditor1.Item14.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item14", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item15", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item15", CType(resources.GetObject("HtmlEditor1.Item15.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item15", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item16", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item16", CType(resources.GetObject("HtmlEditor1.Item16.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item16", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item17", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item17", CType(resources.GetObject("HtmlEditor1.Item17.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item17", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item18", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item18", CType(resources.GetObject("HtmlEditor1.Item18.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item18", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item19", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item19", CType(resources.GetObject("HtmlEditor1.Item19.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item19", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item20", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item20", CType(resources.GetObject("HtmlEditor1.Item20.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item20", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item21", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item21", Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item22", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item22", CType(resources.GetObject("HtmlEditor1.Item22.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item22", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item23", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item23", CType(resources.GetObject("HtmlEditor1.Item23.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item23", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item24", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item25", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item25", CType(resources.GetObject("HtmlEditor1.Item25.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item25", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item26", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item26", CType(resources.GetObject("HtmlEditor1.Item26.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item26", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item27", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item28", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item28", CType(resources.GetObject("HtmlEditor1.Item28.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item28", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item29", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item29", CType(resources.GetObject("HtmlEditor1.Item29.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item29", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item30", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item31", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item31", CType(resources.GetObject("HtmlEditor1.Item31.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item31", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item32", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item32", CType(resources.GetObject("HtmlEditor1.Item32.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item32", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item33", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item33", CType(resources.GetObject("HtmlEditor1.Item33.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item33", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item34", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item35", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item35", CType(resources.GetObject("HtmlEditor1.Item35.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item35", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item36", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item37", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item37", CType(resources.GetObject("HtmlEditor1.Item37.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item37", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item38", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item38", CType(resources.GetObject("HtmlEditor1.Item38.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item38", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item39", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item40", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item40", CType(resources.GetObject("HtmlEditor1.Item40.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item40", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item41", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item41", CType(resources.GetObject("HtmlEditor1.Item41.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item41", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item42", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item42", CType(resources.GetObject("HtmlEditor1.Item42.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item42", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item43", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item43", CType(resources.GetObject("HtmlEditor1.Item43.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item43", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Toolbars.Add2(New MstHtmlEditor.NewToolbarControl("Vis_Item44", SpiceLogic.WinHTMLEditor.ToolStripHosts.Top, True, True, True, True, "Vis_Item44", CType(resources.GetObject("HtmlEditor1.Item44.Image"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.None, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.ContentAlignment.MiddleLeft, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Vis_Item44", System.Drawing.ContentAlignment.MiddleRight, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.Overlay, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(672, 26)))
        Me.HtmlEditor1.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor1.Name = "HtmlEditor1"
        Me.HtmlEditor1.ScrollBars = SpiceLogic.WinHTMLEditor.ScrollBarVisibility.Default
        Me.HtmlEditor1.Size = New System.Drawing.Size(440, 84)
        Me.HtmlEditor1.SpellCheckOptions.DictionaryFile = "en-US.dic"
        Me.HtmlEditor1.SpellChecker.Options = Me.HtmlEditor1.SpellCheckOptions
        Me.HtmlEditor1.TabIndex = 0
        '
        'HtmlEditor1.Toolbar1
        '
        Me.HtmlEditor1.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor1.Toolbar1.Name = "HtmlEditor1_Toolbar1"
        Me.HtmlEditor1.Toolbar1.Size = New System.Drawing.Size(440, 25)
        Me.HtmlEditor1.Toolbar1.TabIndex = 0
        Me.HtmlEditor1.Toolbar1.Text = "Toolbar1"
        Me.HtmlEditor1.Toolbar1.Visible = True
        '
        'HtmlEditor1.Toolbar2
        '
        Me.HtmlEditor1.Toolbar2.Location = New System.Drawing.Point(0, 25)
        Me.HtmlEditor1.Toolbar2.Name = "HtmlEditor1_Toolbar2"
        Me.HtmlEditor1.Toolbar2.Size = New System.Drawing.Size(440, 25)
        Me.HtmlEditor1.Toolbar2.TabIndex = 0
        Me.HtmlEditor1.Toolbar2.Text = "Toolbar2"
        Me.HtmlEditor1.Toolbar2.Visible = True
        Me.HtmlEditor1.ToolbarContextMenuStrip = Nothing
        Me.HtmlEditor1.WebBrowserBackColor = System.Drawing.Color.White
        '
        'htm_View
        '
        Me.htm_View.Dock = System.Windows.Forms.DockStyle.Fill
        Me.htm_View.Html = Nothing
        Me.htm_View.Location = New System.Drawing.Point(0, 0)
        Me.htm_View.Name = "htm_View"
        Me.htm_View.Size = New System.Drawing.Size(704, 84)
        Me.htm_View.TabIndex = 2
        Me.htm_View.ToolbarDock = System.Windows.Forms.DockStyle.Top
        '
        'btn_SaveData
        '
        Me.btn_SaveData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_SaveData.Location = New System.Drawing.Point(605, 13)
        Me.btn_SaveData.Name = "btn_SaveData"
        Me.btn_SaveData.Size = New System.Drawing.Size(87, 25)
        Me.btn_SaveData.TabIndex = 6
        Me.btn_SaveData.Text = "Save"
        Me.btn_SaveData.UseVisualStyleBackColor = True
        Me.btn_SaveData.Visible = False
        '
        'btn_close
        '
        Me.btn_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_close.Image = Global.App.ImageResources.close_2
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(83, 13)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(36, 25)
        Me.btn_close.TabIndex = 5
        Me.btn_close.Text = "(&X)"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Sync
        '
        Me.btn_Sync.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Sync.Image = Global.App.ImageResources.Import
        Me.btn_Sync.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Sync.Location = New System.Drawing.Point(438, 13)
        Me.btn_Sync.Name = "btn_Sync"
        Me.btn_Sync.Size = New System.Drawing.Size(52, 25)
        Me.btn_Sync.TabIndex = 2
        Me.btn_Sync.Text = "Sync"
        Me.btn_Sync.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1802, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btn_preview
        '
        Me.btn_preview.Location = New System.Drawing.Point(2, 13)
        Me.btn_preview.Name = "btn_preview"
        Me.btn_preview.Size = New System.Drawing.Size(75, 25)
        Me.btn_preview.TabIndex = 0
        Me.btn_preview.Text = "Preview"
        Me.btn_preview.UseVisualStyleBackColor = True
        Me.btn_preview.Visible = False
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(496, 13)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(52, 25)
        Me.btn_Save.TabIndex = 1
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        Me.btn_Save.Visible = False
        '
        'btn_Load
        '
        Me.btn_Load.Location = New System.Drawing.Point(123, 13)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(46, 25)
        Me.btn_Load.TabIndex = 3
        Me.btn_Load.Text = "Load"
        Me.btn_Load.UseVisualStyleBackColor = True
        Me.btn_Load.Visible = False
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(1, 1)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer5.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Button5)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Button4)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer5.Size = New System.Drawing.Size(952, 559)
        Me.SplitContainer5.SplitterDistance = 55
        Me.SplitContainer5.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(691, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 11)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btn_Search)
        Me.GroupBox1.Controls.Add(Me.WebTextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(508, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(167, 47)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'btn_Search
        '
        Me.btn_Search.Location = New System.Drawing.Point(124, 17)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(31, 24)
        Me.btn_Search.TabIndex = 0
        Me.btn_Search.Text = "GO"
        Me.btn_Search.UseVisualStyleBackColor = True
        '
        'WebTextBox1
        '
        Me.WebTextBox1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.WebTextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.Backcolor1 = System.Drawing.SystemColors.Window
        Me.WebTextBox1.ConnectToListView = False
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.EnterFocusColor = System.Drawing.Color.LightCyan
        Me.WebTextBox1.EnterForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.ForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Any
        Me.WebTextBox1.IsValidated = False
        Me.WebTextBox1.LeaveColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(5, 17)
        Me.WebTextBox1.MandatoryColor = System.Drawing.Color.Navy
        Me.WebTextBox1.MandatoryField = False
        Me.WebTextBox1.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.WebTextBox1.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = False
        Me.WebTextBox1.OnLeftRightMoveFocus = False
        Me.WebTextBox1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = 0
        Me.WebTextBox1.ShowHelp = False
        Me.WebTextBox1.ShowMessage = False
        Me.WebTextBox1.Size = New System.Drawing.Size(115, 21)
        Me.WebTextBox1.TabIndex = 0
        Me.WebTextBox1.ToolTipText = "SearchBox"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(439, 17)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(31, 24)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "GO"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(406, 17)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(31, 24)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Go"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'Frm_WordRev
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(954, 561)
        Me.Controls.Add(Me.SplitContainer5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_WordRev"
        Me.Text = "Form1"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.exl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.tgv_Financial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HtmlEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HtmlEditor1.ResumeLayout(False)
        Me.HtmlEditor1.PerformLayout()
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.PerformLayout()
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
