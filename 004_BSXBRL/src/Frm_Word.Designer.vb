Partial Class Frm_Word
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Word))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SpreadsheetEditor = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.WordEditor = New DevExpress.XtraRichEdit.RichEditControl()
        Me.ExcelSpreadsheet = New AxOWC11.AxSpreadsheet()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.tgv_Financial = New AdvancedDataGridView.TreeGridView()
        Me.clm_Name = New AdvancedDataGridView.TreeGridColumn()
        Me.wrd = New AxDSOFramer.AxFramerControl()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Lst_LinkTbLists = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.Nme = New AdvancedDataGridView.TreeGridColumn()
        Me.DataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.year1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PrvYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_priorPrvYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_linktable = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me._components)
        Me.HtmlEditor1 = New SpiceLogic.WinHTMLEditor.HtmlEditor()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioBothTags = New System.Windows.Forms.RadioButton()
        Me.BtnCancelPrev = New System.Windows.Forms.Button()
        Me.BtnLoadPrev = New System.Windows.Forms.Button()
        Me.RadioOthersTags = New System.Windows.Forms.RadioButton()
        Me.RadioWhetherTags = New System.Windows.Forms.RadioButton()
        Me.btn_preview = New System.Windows.Forms.Button()
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_mandatoryelement = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_SaveData = New System.Windows.Forms.Button()
        Me.Btn_listsofdoc = New System.Windows.Forms.Button()
        Me.Btn_Whether = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btn_Switch = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Sync = New System.Windows.Forms.Button()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateFlash1 = New UpdateFlash()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.ExcelSpreadsheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.tgv_Financial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wrd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HtmlEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HtmlEditor1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SpreadsheetEditor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.WordEditor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ExcelSpreadsheet)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.wrd)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Size = New System.Drawing.Size(1200, 505)
        Me.SplitContainer1.SplitterDistance = 29
        Me.SplitContainer1.TabIndex = 0
        '
        'SpreadsheetEditor
        '
        Me.SpreadsheetEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpreadsheetEditor.Location = New System.Drawing.Point(221, 0)
        Me.SpreadsheetEditor.Name = "exlnew"
        Me.SpreadsheetEditor.Options.Import.Csv.Encoding = Nothing
        Me.SpreadsheetEditor.Options.Import.Txt.Encoding = Nothing
        Me.SpreadsheetEditor.ReadOnly = True
        Me.SpreadsheetEditor.Size = New System.Drawing.Size(30, 28)
        Me.SpreadsheetEditor.TabIndex = 3
        Me.SpreadsheetEditor.Text = ""
        '
        'WordEditor
        '
        Me.WordEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WordEditor.Location = New System.Drawing.Point(251, 0)
        Me.WordEditor.LookAndFeel.SkinName = ""
        Me.WordEditor.Name = "wrd1"
        Me.WordEditor.Options.HorizontalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
        Me.WordEditor.Options.Printing.PrintPreviewFormKind = DevExpress.XtraRichEdit.PrintPreviewFormKind.Bars
        Me.WordEditor.Options.VerticalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
        Me.WordEditor.ReadOnly = True
        Me.WordEditor.Size = New System.Drawing.Size(30, 28)
        Me.WordEditor.TabIndex = 2
        '
        'ExcelSpreadsheet
        '
        Me.ExcelSpreadsheet.DataSource = Nothing
        Me.ExcelSpreadsheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExcelSpreadsheet.Enabled = True
        Me.ExcelSpreadsheet.Location = New System.Drawing.Point(221, 0)
        Me.ExcelSpreadsheet.Name = "exl"
        Me.ExcelSpreadsheet.OcxState = CType(resources.GetObject("exl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ExcelSpreadsheet.Size = New System.Drawing.Size(30, 28)
        Me.ExcelSpreadsheet.TabIndex = 1
        Me.ExcelSpreadsheet.Visible = False
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 238)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.tgv_Financial)
        Me.SplitContainer4.Size = New System.Drawing.Size(200, 100)
        Me.SplitContainer4.SplitterDistance = 97
        Me.SplitContainer4.TabIndex = 10
        Me.SplitContainer4.Visible = False
        '
        'tgv_Financial
        '
        Me.tgv_Financial.AllowUserToAddRows = False
        Me.tgv_Financial.AllowUserToDeleteRows = False
        Me.tgv_Financial.AllowUserToResizeColumns = False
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
        Me.tgv_Financial.RowHeadersVisible = False
        Me.tgv_Financial.Size = New System.Drawing.Size(97, 100)
        Me.tgv_Financial.TabIndex = 8
        '
        'clm_Name
        '
        Me.clm_Name.DefaultNodeImage = Nothing
        Me.clm_Name.HeaderText = "Name"
        Me.clm_Name.Name = "clm_Name"
        Me.clm_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Name.Width = 300
        '
        'wrd
        '
        Me.wrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wrd.Enabled = True
        Me.wrd.Location = New System.Drawing.Point(221, 0)
        Me.wrd.Name = "wrd"
        Me.wrd.OcxState = CType(resources.GetObject("wrd.OcxState"), System.Windows.Forms.AxHost.State)
        Me.wrd.Size = New System.Drawing.Size(30, 28)
        Me.wrd.TabIndex = 0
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
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBox3)
        Me.SplitContainer3.Panel1.Controls.Add(Me.tgv_Taxonomy)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.HtmlEditor1)
        Me.SplitContainer3.Size = New System.Drawing.Size(1200, 472)
        Me.SplitContainer3.SplitterDistance = 315
        Me.SplitContainer3.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.PictureBox2)
        Me.GroupBox3.Controls.Add(Me.Lst_LinkTbLists)
        Me.GroupBox3.Font = New System.Drawing.Font("Calibri", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(458, 315)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Hover Preview"
        Me.GroupBox3.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackColor = System.Drawing.Color.PaleTurquoise
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = Global.BSXBRL.My.Resources.Resources.close_1
        Me.PictureBox2.Location = New System.Drawing.Point(432, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(23, 20)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabStop = False
        '
        'Lst_LinkTbLists
        '
        Me.Lst_LinkTbLists.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.Lst_LinkTbLists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lst_LinkTbLists.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Lst_LinkTbLists.FullRowSelect = True
        Me.Lst_LinkTbLists.Location = New System.Drawing.Point(3, 16)
        Me.Lst_LinkTbLists.Name = "Lst_LinkTbLists"
        Me.Lst_LinkTbLists.Size = New System.Drawing.Size(452, 296)
        Me.Lst_LinkTbLists.TabIndex = 0
        Me.Lst_LinkTbLists.UseCompatibleStateImageBehavior = False
        Me.Lst_LinkTbLists.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Text"
        Me.ColumnHeader1.Width = 300
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Version"
        Me.ColumnHeader2.Width = 100
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToDeleteRows = False
        Me.tgv_Taxonomy.AllowUserToResizeColumns = False
        Me.tgv_Taxonomy.AllowUserToResizeRows = False
        Me.tgv_Taxonomy.ChangeEscape = False
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nme, Me.DataType, Me.year1, Me.clm_PrvYear, Me.clm_priorPrvYear, Me.clm_linktable})
        Me.tgv_Taxonomy.DataColumns = Nothing
        Me.tgv_Taxonomy.DataColumnsTable = Nothing
        Me.tgv_Taxonomy.DataConnection = Nothing
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Taxonomy.ImageList = Me.ImageList1
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        Me.tgv_Taxonomy.ReadOnly = True
        Me.tgv_Taxonomy.RowHeadersVisible = False
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(594, 315)
        Me.tgv_Taxonomy.TabIndex = 0
        '
        'Nme
        '
        Me.Nme.DefaultNodeImage = Nothing
        Me.Nme.HeaderText = "Name"
        Me.Nme.Name = "Nme"
        Me.Nme.ReadOnly = True
        Me.Nme.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nme.Width = 350
        '
        'DataType
        '
        Me.DataType.HeaderText = "DataType"
        Me.DataType.Name = "DataType"
        Me.DataType.ReadOnly = True
        Me.DataType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataType.Visible = False
        Me.DataType.Width = 100
        '
        'year1
        '
        Me.year1.HeaderText = "MVDD"
        Me.year1.Name = "year1"
        Me.year1.ReadOnly = True
        Me.year1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_PrvYear
        '
        Me.clm_PrvYear.HeaderText = "Period"
        Me.clm_PrvYear.Name = "clm_PrvYear"
        Me.clm_PrvYear.ReadOnly = True
        Me.clm_PrvYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_priorPrvYear
        '
        Me.clm_priorPrvYear.HeaderText = "NICR"
        Me.clm_priorPrvYear.Name = "clm_priorPrvYear"
        Me.clm_priorPrvYear.ReadOnly = True
        Me.clm_priorPrvYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_linktable
        '
        Me.clm_linktable.HeaderText = "MoneyLess"
        Me.clm_linktable.Name = "clm_linktable"
        Me.clm_linktable.ReadOnly = True
        Me.clm_linktable.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_linktable.Width = 100
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "styled-image_1.gif")
        '
        'HtmlEditor1
        '
        Me.HtmlEditor1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.HtmlEditor1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.HtmlEditor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HtmlEditor1.BaseUrl = ""
        Me.HtmlEditor1.BodyBackgroundImagePath = ""
        Me.HtmlEditor1.BodyColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.HtmlEditor1.BodyHtml = Nothing
        Me.HtmlEditor1.BodyStyle = Nothing
        Me.HtmlEditor1.Charset = "unicode"
        Me.HtmlEditor1.Controls.Add(Me.UpdateFlash1)
        Me.HtmlEditor1.Controls.Add(Me.GroupBox2)
        Me.HtmlEditor1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HtmlEditor1.DefaultForeColor = System.Drawing.SystemColors.WindowText
        Me.HtmlEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HtmlEditor1.DocumentHtml = resources.GetString("HtmlEditor1.DocumentHtml")
        Me.HtmlEditor1.DocumentTitle = ""
        Me.HtmlEditor1.EditorContextMenuStrip = Nothing
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource1"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "Save", CType(resources.GetObject("resource2"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "Save", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.None, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(6, 25)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Text, New System.Drawing.Font("Arial", 8.25!), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(100, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Text, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(100, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.None, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(6, 25)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource3"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource4"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource5"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.None, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(6, 25)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource6"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource7"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource8"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource9"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource10"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource11"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource12"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource13"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource14"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Text, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(100, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource15"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource16"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.None, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(6, 25)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource17"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource18"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.None, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(6, 25)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource19"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource20"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.None, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(6, 25)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource21"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource22"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource23"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.None, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(6, 25)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource24"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.None, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(6, 25)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource25"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource26"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, Nothing, Nothing, System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.None, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Empty, System.Windows.Forms.RightToLeft.No, Nothing, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(6, 25)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource27"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource28"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource29"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource30"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.EditorToolStripItems.Add(New SpiceLogic.WinHTMLEditor.ToolStripOverrideItem("", SpiceLogic.WinHTMLEditor.ToolStripHosts.Toolbar1, True, True, False, False, "", CType(resources.GetObject("resource31"), System.Drawing.Image), System.Drawing.Color.Empty, Nothing, System.Windows.Forms.ImageLayout.Tile, System.Windows.Forms.ToolStripItemDisplayStyle.Image, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.SystemColors.WindowText, System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripItemImageScaling.SizeToFit, System.Drawing.Color.Magenta, System.Windows.Forms.RightToLeft.No, "", System.Drawing.ContentAlignment.MiddleCenter, System.Windows.Forms.ToolStripTextDirection.Horizontal, System.Windows.Forms.TextImageRelation.ImageBeforeText, System.Windows.Forms.ToolStripItemAlignment.Left, New System.Drawing.Size(23, 22)))
        Me.HtmlEditor1.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor1.Name = "HtmlEditor1"
        Me.HtmlEditor1.ScrollBarStyle = SpiceLogic.WinHTMLEditor.ScrollBarVisibility.Auto
        Me.HtmlEditor1.Size = New System.Drawing.Size(1200, 152)
        Me.HtmlEditor1.SpellChecker.DictionaryFile = ""
        Me.HtmlEditor1.SpellCheckerOptions.SpellChecker = Me.HtmlEditor1.SpellChecker
        Me.HtmlEditor1.TabIndex = 0
        '
        'HtmlEditor1.Toolbar1
        '
        Me.HtmlEditor1.Toolbar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor1.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor1.Toolbar1.Name = ""
        Me.HtmlEditor1.Toolbar1.Size = New System.Drawing.Size(1200, 25)
        Me.HtmlEditor1.Toolbar1.TabIndex = 1
        Me.HtmlEditor1.Toolbar1.Text = ""
        Me.HtmlEditor1.Toolbar1.Visible = False
        '
        'HtmlEditor1.ToolbarFooter
        '
        Me.HtmlEditor1.ToolbarFooter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor1.ToolbarFooter.Location = New System.Drawing.Point(0, 127)
        Me.HtmlEditor1.ToolbarFooter.Name = ""
        Me.HtmlEditor1.ToolbarFooter.Size = New System.Drawing.Size(1200, 25)
        Me.HtmlEditor1.ToolbarFooter.TabIndex = 2
        Me.HtmlEditor1.ToolbarFooter.Text = ""
        Me.HtmlEditor1.ToolbarFooter.Visible = False
        Me.HtmlEditor1.ToolbarItemOverrider = Nothing
        Me.HtmlEditor1.WaitCursor = System.Windows.Forms.Cursors.Default
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioBothTags)
        Me.GroupBox2.Controls.Add(Me.BtnCancelPrev)
        Me.GroupBox2.Controls.Add(Me.BtnLoadPrev)
        Me.GroupBox2.Controls.Add(Me.RadioOthersTags)
        Me.GroupBox2.Controls.Add(Me.RadioWhetherTags)
        Me.GroupBox2.Font = New System.Drawing.Font("Calibri", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(5, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(364, 131)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Load preview"
        '
        'RadioBothTags
        '
        Me.RadioBothTags.AutoSize = True
        Me.RadioBothTags.Location = New System.Drawing.Point(19, 13)
        Me.RadioBothTags.Name = "RadioBothTags"
        Me.RadioBothTags.Size = New System.Drawing.Size(104, 24)
        Me.RadioBothTags.TabIndex = 3
        Me.RadioBothTags.TabStop = True
        Me.RadioBothTags.Text = "All Tags"
        Me.RadioBothTags.UseVisualStyleBackColor = True
        '
        'BtnCancelPrev
        '
        Me.BtnCancelPrev.BackgroundImage = CType(resources.GetObject("BtnCancelPrev.BackgroundImage"), System.Drawing.Image)
        Me.BtnCancelPrev.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancelPrev.Location = New System.Drawing.Point(298, 95)
        Me.BtnCancelPrev.Name = "BtnCancelPrev"
        Me.BtnCancelPrev.Size = New System.Drawing.Size(59, 30)
        Me.BtnCancelPrev.TabIndex = 4
        Me.BtnCancelPrev.Text = "Cancel"
        Me.BtnCancelPrev.UseVisualStyleBackColor = True
        '
        'BtnLoadPrev
        '
        Me.BtnLoadPrev.BackgroundImage = CType(resources.GetObject("BtnLoadPrev.BackgroundImage"), System.Drawing.Image)
        Me.BtnLoadPrev.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnLoadPrev.Location = New System.Drawing.Point(19, 95)
        Me.BtnLoadPrev.Name = "BtnLoadPrev"
        Me.BtnLoadPrev.Size = New System.Drawing.Size(111, 32)
        Me.BtnLoadPrev.TabIndex = 4
        Me.BtnLoadPrev.Text = "Load Preview"
        Me.BtnLoadPrev.UseVisualStyleBackColor = True
        '
        'RadioOthersTags
        '
        Me.RadioOthersTags.AutoSize = True
        Me.RadioOthersTags.Location = New System.Drawing.Point(130, 44)
        Me.RadioOthersTags.Name = "RadioOthersTags"
        Me.RadioOthersTags.Size = New System.Drawing.Size(169, 27)
        Me.RadioOthersTags.TabIndex = 3
        Me.RadioOthersTags.TabStop = True
        Me.RadioOthersTags.Text = "All but whether"
        Me.RadioOthersTags.UseVisualStyleBackColor = True
        '
        'RadioWhetherTags
        '
        Me.RadioWhetherTags.AutoSize = True
        Me.RadioWhetherTags.Location = New System.Drawing.Point(130, 13)
        Me.RadioWhetherTags.Name = "RadioWhetherTags"
        Me.RadioWhetherTags.Size = New System.Drawing.Size(169, 25)
        Me.RadioWhetherTags.TabIndex = 2
        Me.RadioWhetherTags.TabStop = True
        Me.RadioWhetherTags.Text = "Only Whether tags"
        Me.RadioWhetherTags.UseVisualStyleBackColor = True
        '
        'btn_preview
        '
        Me.btn_preview.BackgroundImage = CType(resources.GetObject("btn_preview.BackgroundImage"), System.Drawing.Image)
        Me.btn_preview.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_preview.Location = New System.Drawing.Point(146, 3)
        Me.btn_preview.Name = "btn_preview"
        Me.btn_preview.Size = New System.Drawing.Size(49, 57)
        Me.btn_preview.TabIndex = 76
        Me.btn_preview.Text = "Preview"
        Me.btn_preview.UseVisualStyleBackColor = True
        Me.btn_preview.Visible = False
        '
        'btn_Load
        '
        Me.btn_Load.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_Load.BackgroundImage = CType(resources.GetObject("btn_Load.BackgroundImage"), System.Drawing.Image)
        Me.btn_Load.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Load.Location = New System.Drawing.Point(300, 3)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(78, 57)
        Me.btn_Load.TabIndex = 61
        Me.btn_Load.Text = "Load"
        Me.btn_Load.UseVisualStyleBackColor = True
        Me.btn_Load.Visible = False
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
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_SaveData)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Btn_listsofdoc)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Btn_Whether)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Switch)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_close)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Save)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Sync)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Load)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_preview)
        Me.SplitContainer2.Size = New System.Drawing.Size(1200, 557)
        Me.SplitContainer2.SplitterDistance = 505
        Me.SplitContainer2.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btn_mandatoryelement)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(138, 49)
        Me.Panel1.TabIndex = 104
        Me.Panel1.Visible = False
        '
        'btn_mandatoryelement
        '
        Me.btn_mandatoryelement.BackgroundImage = CType(resources.GetObject("btn_mandatoryelement.BackgroundImage"), System.Drawing.Image)
        Me.btn_mandatoryelement.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_mandatoryelement.Location = New System.Drawing.Point(69, 1)
        Me.btn_mandatoryelement.Name = "btn_mandatoryelement"
        Me.btn_mandatoryelement.Size = New System.Drawing.Size(61, 45)
        Me.btn_mandatoryelement.TabIndex = 32
        Me.btn_mandatoryelement.Text = "Add"
        Me.btn_mandatoryelement.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(21, 46)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoEllipsis = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(25, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 43)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Search "
        '
        'btn_SaveData
        '
        Me.btn_SaveData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btn_SaveData.BackgroundImage = CType(resources.GetObject("btn_SaveData.BackgroundImage"), System.Drawing.Image)
        Me.btn_SaveData.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SaveData.Location = New System.Drawing.Point(381, 3)
        Me.btn_SaveData.Name = "btn_SaveData"
        Me.btn_SaveData.Size = New System.Drawing.Size(76, 57)
        Me.btn_SaveData.TabIndex = 34
        Me.btn_SaveData.Text = "Save"
        Me.btn_SaveData.UseVisualStyleBackColor = True
        Me.btn_SaveData.Visible = False
        '
        'Btn_listsofdoc
        '
        Me.Btn_listsofdoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Btn_listsofdoc.BackgroundImage = CType(resources.GetObject("Btn_listsofdoc.BackgroundImage"), System.Drawing.Image)
        Me.Btn_listsofdoc.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_listsofdoc.Location = New System.Drawing.Point(540, 3)
        Me.Btn_listsofdoc.Name = "Btn_listsofdoc"
        Me.Btn_listsofdoc.Size = New System.Drawing.Size(67, 57)
        Me.Btn_listsofdoc.TabIndex = 90
        Me.Btn_listsofdoc.Text = "Docs"
        Me.Btn_listsofdoc.UseVisualStyleBackColor = True
        '
        'Btn_Whether
        '
        Me.Btn_Whether.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Btn_Whether.BackgroundImage = CType(resources.GetObject("Btn_Whether.BackgroundImage"), System.Drawing.Image)
        Me.Btn_Whether.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Whether.Location = New System.Drawing.Point(613, 3)
        Me.Btn_Whether.Name = "Btn_Whether"
        Me.Btn_Whether.Size = New System.Drawing.Size(87, 57)
        Me.Btn_Whether.TabIndex = 2
        Me.Btn_Whether.Text = "Load Preview"
        Me.Btn_Whether.UseVisualStyleBackColor = True
        Me.Btn_Whether.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(925, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(44, 57)
        Me.Button2.TabIndex = 93
        Me.Button2.Text = "Create"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'btn_Switch
        '
        Me.btn_Switch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btn_Switch.BackgroundImage = CType(resources.GetObject("btn_Switch.BackgroundImage"), System.Drawing.Image)
        Me.btn_Switch.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Switch.Location = New System.Drawing.Point(704, 3)
        Me.btn_Switch.Name = "btn_Switch"
        Me.btn_Switch.Size = New System.Drawing.Size(85, 57)
        Me.btn_Switch.TabIndex = 100
        Me.btn_Switch.Text = "Switch"
        Me.btn_Switch.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(805, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(38, 57)
        Me.Button1.TabIndex = 83
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btn_close
        '
        Me.btn_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btn_close.BackgroundImage = CType(resources.GetObject("btn_close.BackgroundImage"), System.Drawing.Image)
        Me.btn_close.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.Image = Global.BSXBRL.My.Resources.Resources.close_2
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(1105, 3)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(79, 57)
        Me.btn_close.TabIndex = 60
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.BackgroundImage = Global.BSXBRL.My.Resources.Resources.Btn3
        Me.btn_Save.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Location = New System.Drawing.Point(230, 3)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(63, 57)
        Me.btn_Save.TabIndex = 59
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        Me.btn_Save.Visible = False
        '
        'btn_Sync
        '
        Me.btn_Sync.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btn_Sync.BackgroundImage = CType(resources.GetObject("btn_Sync.BackgroundImage"), System.Drawing.Image)
        Me.btn_Sync.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Sync.Image = Global.BSXBRL.My.Resources.Resources.Import
        Me.btn_Sync.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Sync.Location = New System.Drawing.Point(1016, 3)
        Me.btn_Sync.Name = "btn_Sync"
        Me.btn_Sync.Size = New System.Drawing.Size(83, 57)
        Me.btn_Sync.TabIndex = 62
        Me.btn_Sync.Text = "Sync"
        Me.btn_Sync.UseVisualStyleBackColor = True
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer5.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Button5)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Button4)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer5.Size = New System.Drawing.Size(1200, 604)
        Me.SplitContainer5.SplitterDistance = 43
        Me.SplitContainer5.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoEllipsis = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(488, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 32)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Edit"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.AutoEllipsis = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(587, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 32)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Data"
        Me.Label3.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.btn_Search)
        Me.GroupBox1.Controls.Add(Me.WebTextBox1)
        Me.GroupBox1.Font = New System.Drawing.Font("Calibri", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(694, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(364, 41)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'btn_Search
        '
        Me.btn_Search.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_Search.BackgroundImage = Global.BSXBRL.My.Resources.Resources.Btn3
        Me.btn_Search.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Search.Location = New System.Drawing.Point(249, 7)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(105, 32)
        Me.btn_Search.TabIndex = 3
        Me.btn_Search.Text = "Search All"
        Me.btn_Search.UseVisualStyleBackColor = True
        '
        'WebTextBox1
        '
        Me.WebTextBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.WebTextBox1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.WebTextBox1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.WebTextBox1.Backcolor1 = System.Drawing.Color.PaleTurquoise
        Me.WebTextBox1.ConnectToListView = False
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = System.Drawing.Color.PaleTurquoise
        Me.WebTextBox1.EnterFocusColor = System.Drawing.SystemColors.Info
        Me.WebTextBox1.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.STRING
        Me.WebTextBox1.IsValidated = False
        Me.WebTextBox1.LeaveColor = System.Drawing.Color.PaleTurquoise
        Me.WebTextBox1.LeaveFocusColor = System.Drawing.Color.PaleTurquoise
        Me.WebTextBox1.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(3, 11)
        Me.WebTextBox1.MandatoryColor = System.Drawing.Color.PapayaWhip
        Me.WebTextBox1.MandatoryField = False
        Me.WebTextBox1.Max = CType(9.9999900445669094E+23R, Decimal)
        Me.WebTextBox1.Min = CType(-9.9999900445669094E+23R, Decimal)
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = False
        Me.WebTextBox1.OnLeftRightMoveFocus = False
        Me.WebTextBox1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NONE
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = 0
        Me.WebTextBox1.ShowHelp = False
        Me.WebTextBox1.ShowMessage = False
        Me.WebTextBox1.Size = New System.Drawing.Size(245, 22)
        Me.WebTextBox1.TabIndex = 2
        Me.WebTextBox1.Text = "WebTextBox1"
        '
        'Button5
        '
        Me.Button5.BackgroundImage = CType(resources.GetObject("Button5.BackgroundImage"), System.Drawing.Image)
        Me.Button5.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(3, 9)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(73, 27)
        Me.Button5.TabIndex = 2
        Me.Button5.Text = "Export"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button4
        '
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.Font = New System.Drawing.Font("Calibri", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(82, 8)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(49, 29)
        Me.Button4.TabIndex = 98
        Me.Button4.Text = "Clear"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem3.Text = ""
        '
        'UpdateFlash1
        '
        Me.UpdateFlash1.BackColor = System.Drawing.Color.Transparent
        Me.UpdateFlash1.BackgroundImage = CType(resources.GetObject("UpdateFlash1.BackgroundImage"), System.Drawing.Image)
        Me.UpdateFlash1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UpdateFlash1.Location = New System.Drawing.Point(885, 14)
        Me.UpdateFlash1.Name = "UpdateFlash1"
        Me.UpdateFlash1.Size = New System.Drawing.Size(31, 30)
        Me.UpdateFlash1.TabIndex = 7
        '
        'Frm_Word
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 604)
        Me.Controls.Add(Me.SplitContainer5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_Word"
        Me.Text = ""
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.ExcelSpreadsheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.tgv_Financial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HtmlEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HtmlEditor1.ResumeLayout(False)
        Me.HtmlEditor1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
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
