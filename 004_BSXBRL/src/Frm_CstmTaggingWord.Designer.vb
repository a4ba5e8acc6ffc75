Partial Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_CstmTaggingWord))
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SpreadsheetView = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.WordEditor = New DevExpress.XtraRichEdit.RichEditControl()
        Me.ExcelViewer = New AxOWC11.AxSpreadsheet()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.SpreadsheetControl1 = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.tgv_Financial = New AdvancedDataGridView.TreeGridView()
        Me.clm_Name = New AdvancedDataGridView.TreeGridColumn()
        Me.WordDocumentControl = New AxDSOFramer.AxFramerControl()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.TitleColumn = New AdvancedDataGridView.TreeGridColumn()
        Me.DataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.year1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PrvYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HtmlEditor1 = New SpiceLogic.WinHTMLEditor.htmleditor()
        Me.btn_preview = New System.Windows.Forms.Button()
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btn_SaveData = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_FTag = New System.Windows.Forms.Button()
        Me.btn_Sync = New System.Windows.Forms.Button()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmb_Name = New WebControl.WebCombo()
        Me.btn_Add = New System.Windows.Forms.Button()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.ExcelViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.tgv_Financial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WordDocumentControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HtmlEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HtmlEditor1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.SpreadsheetView)
        Me.SplitContainer1.Panel1.Controls.Add(Me.WordEditor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ExcelViewer)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.WordDocumentControl)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Size = New System.Drawing.Size(1312, 679)
        Me.SplitContainer1.SplitterDistance = 364
        Me.SplitContainer1.TabIndex = 0
        '
        'SpreadsheetView
        '
        Me.SpreadsheetView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpreadsheetView.Location = New System.Drawing.Point(0, 0)
        Me.SpreadsheetView.Name = "exlnew"
        Me.SpreadsheetView.Options.Import.Csv.Encoding = CType(resources.GetObject("exlnew.Options.Import.Csv.Encoding"), System.Text.Encoding)
        Me.SpreadsheetView.Options.Import.Txt.Encoding = CType(resources.GetObject("exlnew.Options.Import.Txt.Encoding"), System.Text.Encoding)
        Me.SpreadsheetView.ReadOnly = True
        Me.SpreadsheetView.Size = New System.Drawing.Size(364, 679)
        Me.SpreadsheetView.TabIndex = 8
        Me.SpreadsheetView.Text = "SpreadsheetControl2"
        '
        'WordEditor
        '
        Me.WordEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WordEditor.Location = New System.Drawing.Point(0, 0)
        Me.WordEditor.Name = "wrd1"
        Me.WordEditor.ReadOnly = True
        Me.WordEditor.Size = New System.Drawing.Size(364, 679)
        Me.WordEditor.TabIndex = 6
        '
        'ExcelViewer
        '
        Me.ExcelViewer.DataSource = Nothing
        Me.ExcelViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExcelViewer.Enabled = True
        Me.ExcelViewer.Location = New System.Drawing.Point(0, 0)
        Me.ExcelViewer.Name = "exl"
        Me.ExcelViewer.OcxState = CType(resources.GetObject("exl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ExcelViewer.Size = New System.Drawing.Size(364, 679)
        Me.ExcelViewer.TabIndex = 5
        Me.ExcelViewer.Visible = False
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Location = New System.Drawing.Point(48, 85)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.SpreadsheetControl1)
        Me.SplitContainer4.Panel1.Controls.Add(Me.tgv_Financial)
        Me.SplitContainer4.Size = New System.Drawing.Size(200, 172)
        Me.SplitContainer4.SplitterDistance = 66
        Me.SplitContainer4.TabIndex = 2
        Me.SplitContainer4.Visible = False
        '
        'SpreadsheetControl1
        '
        Me.SpreadsheetControl1.Location = New System.Drawing.Point(15, 22)
        Me.SpreadsheetControl1.Name = "SpreadsheetControl1"
        Me.SpreadsheetControl1.Options.Import.Csv.Encoding = CType(resources.GetObject("SpreadsheetControl1.Options.Import.Csv.Encoding"), System.Text.Encoding)
        Me.SpreadsheetControl1.Options.Import.Txt.Encoding = CType(resources.GetObject("SpreadsheetControl1.Options.Import.Txt.Encoding"), System.Text.Encoding)
        Me.SpreadsheetControl1.Size = New System.Drawing.Size(21, 20)
        Me.SpreadsheetControl1.TabIndex = 14
        Me.SpreadsheetControl1.Text = "SpreadsheetControl1"
        '
        'tgv_Financial
        '
        Me.tgv_Financial.AllowUserToAddRows = False
        Me.tgv_Financial.AllowUserToDeleteRows = False
        Me.tgv_Financial.AllowUserToResizeColumns = False
        Me.tgv_Financial.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.tgv_Financial.ChangeEscape = True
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
        Me.tgv_Financial.Size = New System.Drawing.Size(131, 172)
        Me.tgv_Financial.TabIndex = 14
        '
        'clm_Name
        '
        Me.clm_Name.DefaultNodeImage = Nothing
        Me.clm_Name.HeaderText = "Name"
        Me.clm_Name.Name = "clm_Name"
        Me.clm_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.clm_Name.Width = 200
        '
        'WordDocumentControl
        '
        Me.WordDocumentControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WordDocumentControl.Enabled = True
        Me.WordDocumentControl.Location = New System.Drawing.Point(0, 0)
        Me.WordDocumentControl.Name = "wrd"
        Me.WordDocumentControl.OcxState = CType(resources.GetObject("wrd.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WordDocumentControl.Size = New System.Drawing.Size(364, 679)
        Me.WordDocumentControl.TabIndex = 1
        Me.WordDocumentControl.Visible = False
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
        Me.SplitContainer3.Size = New System.Drawing.Size(944, 679)
        Me.SplitContainer3.SplitterDistance = 263
        Me.SplitContainer3.TabIndex = 0
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToDeleteRows = False
        Me.tgv_Taxonomy.AllowUserToResizeColumns = False
        Me.tgv_Taxonomy.AllowUserToResizeRows = False
        Me.tgv_Taxonomy.ChangeEscape = True
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TitleColumn, Me.DataType, Me.year1, Me.clm_PrvYear})
        Me.tgv_Taxonomy.DataColumns = Nothing
        Me.tgv_Taxonomy.DataColumnsTable = Nothing
        Me.tgv_Taxonomy.DataConnection = Nothing
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Taxonomy.ImageList = Nothing
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        Me.tgv_Taxonomy.ReadOnly = True
        Me.tgv_Taxonomy.RowHeadersVisible = False
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(944, 263)
        Me.tgv_Taxonomy.TabIndex = 20
        '
        'TitleColumn
        '
        Me.TitleColumn.DefaultNodeImage = Nothing
        Me.TitleColumn.HeaderText = "Name"
        Me.TitleColumn.Name = "Nme"
        Me.TitleColumn.ReadOnly = True
        Me.TitleColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.TitleColumn.Width = 400
        '
        'DataType
        '
        Me.DataType.HeaderText = "Data_Type"
        Me.DataType.Name = "DataType"
        Me.DataType.ReadOnly = True
        Me.DataType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataType.Visible = False
        Me.DataType.Width = 80
        '
        'year1
        '
        Me.year1.HeaderText = "Year"
        Me.year1.Name = "year1"
        Me.year1.ReadOnly = True
        Me.year1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'clm_PrvYear
        '
        Me.clm_PrvYear.HeaderText = "Year1"
        Me.clm_PrvYear.Name = "clm_PrvYear"
        Me.clm_PrvYear.ReadOnly = True
        Me.clm_PrvYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'HtmlEditor1
        '
        Me.HtmlEditor1.MinimumSize = New System.Drawing.Size(50, 50)
        Me.HtmlEditor1.MaximumSize = New System.Drawing.Size(2000, 2000)
        Me.HtmlEditor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HtmlEditor1.BaseUrl = ""
        Me.HtmlEditor1.BodyBackgroundImagePath = ""
        Me.HtmlEditor1.BodyColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.HtmlEditor1.BodyHtml = Nothing
        Me.HtmlEditor1.BodyStyle = Nothing
        Me.HtmlEditor1.Charset = "unicode"
        Me.HtmlEditor1.DefaultForeColor = System.Drawing.Color.Black
        Me.HtmlEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HtmlEditor1.DocumentHtml = resources.GetString("HtmlEditor1.DocumentHtml")
        Me.HtmlEditor1.DocumentTitle = ""
        Me.HtmlEditor1.EditorContextMenuStrip = Nothing
        Me.HtmlEditor1.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor1.Name = "HtmlEditor1"
        Me.HtmlEditor1.ScrollBars = SpiceLogic.WinHTMLEditor.ScrollBarVisibility.[Default]
        Me.HtmlEditor1.Size = New System.Drawing.Size(944, 412)
        Me.HtmlEditor1.SpellCheckOptions.DictionaryFile = "en-US.dic"
        Me.HtmlEditor1.TabIndex = 0
        '
        'HtmlEditor1.Toolbar1
        '
        Me.HtmlEditor1.Toolbar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor1.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor1.Toolbar1.Name = "HtmlEditorToolbar1"
        Me.HtmlEditor1.Toolbar1.Size = New System.Drawing.Size(944, 25)
        Me.HtmlEditor1.Toolbar1.TabIndex = 0
        Me.HtmlEditor1.Toolbar1.Text = "ToolStrip1"
        Me.HtmlEditor1.Toolbar1.Visible = False
        '
        'HtmlEditor1.Toolbar2
        '
        Me.HtmlEditor1.Toolbar2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor1.Toolbar2.Location = New System.Drawing.Point(0, 25)
        Me.HtmlEditor1.Toolbar2.Name = "HtmlEditorToolbar2"
        Me.HtmlEditor1.Toolbar2.Size = New System.Drawing.Size(944, 25)
        Me.HtmlEditor1.Toolbar2.TabIndex = 1
        Me.HtmlEditor1.Toolbar2.Text = "ToolStrip2"
        Me.HtmlEditor1.Toolbar2.Visible = False
        Me.HtmlEditor1.ToolbarContextMenuStrip = Nothing
        '
        'btn_preview
        '
        Me.btn_preview.BackgroundImage = CType(resources.GetObject("btn_preview.BackgroundImage"), System.Drawing.Image)
        Me.btn_preview.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_preview.Location = New System.Drawing.Point(140, 60)
        Me.btn_preview.Name = "btn_preview"
        Me.btn_preview.Size = New System.Drawing.Size(139, 58)
        Me.btn_preview.TabIndex = 24
        Me.btn_preview.Text = "Pre&view"
        Me.btn_preview.UseVisualStyleBackColor = True
        Me.btn_preview.Visible = False
        '
        'btn_Load
        '
        Me.btn_Load.BackgroundImage = CType(resources.GetObject("btn_Load.BackgroundImage"), System.Drawing.Image)
        Me.btn_Load.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Load.Location = New System.Drawing.Point(278, 6)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(111, 58)
        Me.btn_Load.TabIndex = 23
        Me.btn_Load.Text = "Import Template"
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
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_SaveData)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_close)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Save)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_FTag)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Sync)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Load)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_preview)
        Me.SplitContainer2.Size = New System.Drawing.Size(1312, 732)
        Me.SplitContainer2.SplitterDistance = 679
        Me.SplitContainer2.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(1005, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(76, 52)
        Me.Button2.TabIndex = 26
        Me.Button2.Text = "_Add"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'btn_SaveData
        '
        Me.btn_SaveData.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_SaveData.BackgroundImage = CType(resources.GetObject("btn_SaveData.BackgroundImage"), System.Drawing.Image)
        Me.btn_SaveData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SaveData.Location = New System.Drawing.Point(414, 6)
        Me.btn_SaveData.Name = "btn_SaveData"
        Me.btn_SaveData.Size = New System.Drawing.Size(145, 58)
        Me.btn_SaveData.TabIndex = 25
        Me.btn_SaveData.Text = "Save"
        Me.btn_SaveData.UseVisualStyleBackColor = True
        Me.btn_SaveData.Visible = False
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(9, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(130, 58)
        Me.Button1.TabIndex = 28
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btn_close
        '
        Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_close.BackgroundImage = CType(resources.GetObject("btn_close.BackgroundImage"), System.Drawing.Image)
        Me.btn_close.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.Image = Global.BSXBRL.My.Resources.Resources.close_2
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(1202, 6)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(100, 58)
        Me.btn_close.TabIndex = 18
        Me.btn_close.Text = "_Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.BackgroundImage = Global.BSXBRL.My.Resources.Resources.Btn3
        Me.btn_Save.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Location = New System.Drawing.Point(556, 6)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(111, 58)
        Me.btn_Save.TabIndex = 2
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        Me.btn_Save.Visible = False
        '
        'btn_FTag
        '
        Me.btn_FTag.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_FTag.BackgroundImage = CType(resources.GetObject("btn_FTag.BackgroundImage"), System.Drawing.Image)
        Me.btn_FTag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FTag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_FTag.Location = New System.Drawing.Point(675, 5)
        Me.btn_FTag.Name = "btn_FTag"
        Me.btn_FTag.Size = New System.Drawing.Size(111, 58)
        Me.btn_FTag.TabIndex = 9
        Me.btn_FTag.Text = "_Tag"
        Me.btn_FTag.UseVisualStyleBackColor = True
        '
        'btn_Sync
        '
        Me.btn_Sync.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_Sync.BackgroundImage = CType(resources.GetObject("btn_Sync.BackgroundImage"), System.Drawing.Image)
        Me.btn_Sync.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Sync.Image = Global.BSXBRL.My.Resources.Resources.Import
        Me.btn_Sync.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Sync.Location = New System.Drawing.Point(790, 5)
        Me.btn_Sync.Name = "btn_Sync"
        Me.btn_Sync.Size = New System.Drawing.Size(199, 58)
        Me.btn_Sync.TabIndex = 27
        Me.btn_Sync.Text = "Ta&g on FS"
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
        Me.SplitContainer5.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Button5)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Button4)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer5.Size = New System.Drawing.Size(1312, 824)
        Me.SplitContainer5.SplitterDistance = 88
        Me.SplitContainer5.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(521, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Add Custom Tag"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.cmb_Name)
        Me.GroupBox1.Controls.Add(Me.btn_Add)
        Me.GroupBox1.Controls.Add(Me.StatusLabel)
        Me.GroupBox1.Controls.Add(Me.btn_Search)
        Me.GroupBox1.Controls.Add(Me.WebTextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(488, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(366, 73)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'cmb_Name
        '
        Me.cmb_Name.BackColor = System.Drawing.SystemColors.Window
        CBalloonToolTip1.BackColor = CType(-2147483624, Long)
        CBalloonToolTip1.Centered = True
        CBalloonToolTip1.DelayTime = 50
        CBalloonToolTip1.ForeColor = CType(-2147483625, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.ttIconNone
        CBalloonToolTip1.PopupOnDemand = True
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.ttBallon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 0
        Me.cmb_Name.BaloonToolTip = CBalloonToolTip1
        Me.cmb_Name.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Name.EnterColor = System.Drawing.Color.Red
        Me.cmb_Name.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Name.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Name.ForeColorComboBox = System.Drawing.Color.Black
        Me.cmb_Name.IsGridColor_Changed = False
        Me.cmb_Name.LeaveColor = System.Drawing.SystemColors.Window
        Me.cmb_Name.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Name.Location = New System.Drawing.Point(0, 10)
        Me.cmb_Name.Name = "cmb_Name"
        Me.cmb_Name.Size = New System.Drawing.Size(285, 20)
        Me.cmb_Name.TabIndex = 0
        Me.cmb_Name.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'btn_Add
        '
        Me.btn_Add.BackgroundImage = CType(resources.GetObject("btn_Add.BackgroundImage"), System.Drawing.Image)
        Me.btn_Add.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Add.Location = New System.Drawing.Point(301, 10)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(111, 58)
        Me.btn_Add.TabIndex = 1
        Me.btn_Add.Text = "_Add"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.Black
        Me.StatusLabel.Location = New System.Drawing.Point(19, 1)
        Me.StatusLabel.Name = "lbl"
        Me.StatusLabel.Size = New System.Drawing.Size(172, 13)
        Me.StatusLabel.TabIndex = 9
        Me.StatusLabel.Text = "Search on Financial Statement"
        '
        'btn_Search
        '
        Me.btn_Search.BackgroundImage = CType(resources.GetObject("btn_Search.BackgroundImage"), System.Drawing.Image)
        Me.btn_Search.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Search.Location = New System.Drawing.Point(125, 31)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(111, 46)
        Me.btn_Search.TabIndex = 2
        Me.btn_Search.Text = "Search"
        Me.btn_Search.UseVisualStyleBackColor = True
        '
        'WebTextBox1
        '
        Me.WebTextBox1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.WebTextBox1.Backcolor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.Backcolor1 = System.Drawing.SystemColors.Window
        Me.WebTextBox1.ConnectToListView = False
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.EnterFocusColor = System.Drawing.Color.Red
        Me.WebTextBox1.EnterForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebTextBox1.ForeColorTextBox = System.Drawing.Color.Black
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.None
        Me.WebTextBox1.IsValidated = False
        Me.WebTextBox1.LeaveColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(6, 25)
        Me.WebTextBox1.MandatoryColor = System.Drawing.Color.LightYellow
        Me.WebTextBox1.MandatoryField = False
        Me.WebTextBox1.Max = CType(0, Long)
        Me.WebTextBox1.Min = CType(0, Long)
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = False
        Me.WebTextBox1.OnLeftRightMoveFocus = False
        Me.WebTextBox1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.All_Precision
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = 0
        Me.WebTextBox1.ShowHelp = False
        Me.WebTextBox1.ShowMessage = False
        Me.WebTextBox1.Size = New System.Drawing.Size(260, 46)
        Me.WebTextBox1.TabIndex = 1
        Me.WebTextBox1.Tag = "Search_data"
        '
        'Button5
        '
        Me.Button5.BackgroundImage = CType(resources.GetObject("Button5.BackgroundImage"), System.Drawing.Image)
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(859, 19)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(447, 50)
        Me.Button5.TabIndex = 28
        Me.Button5.Text = "برای استفاده از عکس زیر ابتدا بایستی نرم افزار وورد انتخاب شود سپس برای تگ گذاری " &
    "دکمه راست موس در محل تگ کلیک شود"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button4
        '
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(1312, 19)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(131, 42)
        Me.Button4.TabIndex = 27
        Me.Button4.Text = ""
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Frm_CstmTaggingWord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1650, 824)
        Me.Controls.Add(Me.SplitContainer5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_CstmTaggingWord"
        Me.Text = "Add Custom Tag"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.ExcelViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.tgv_Financial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WordDocumentControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HtmlEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HtmlEditor1.ResumeLayout(False)
        Me.HtmlEditor1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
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
