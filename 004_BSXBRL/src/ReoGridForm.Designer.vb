Imports WeifenLuo.WinFormsUI.Docking
Partial Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Private _components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReoGridForm))
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ReoGridControl1 = New unvell.ReoGrid.ReoGridControl()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.txtsearechcontents = New System.Windows.Forms.TextBox()
        Me.lbl_Title = New System.Windows.Forms.Label()
        Me.AxWebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Btn_LinkTable = New System.Windows.Forms.Button()
        Me.Btn_listsofdoc = New System.Windows.Forms.Button()
        Me.Btn_DinDetails = New System.Windows.Forms.Button()
        Me.Btn_DelRow = New System.Windows.Forms.Button()
        Me.btn_View = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btn_Export = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btn_Sync = New System.Windows.Forms.Button()
        Me.btn_FillDetails = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btn_Shw = New System.Windows.Forms.Button()
        Me.btn_Definition = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btn_hidevalidate = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.FlagLabel1 = New System.Windows.Forms.Label()
        Me.SecondTotalLabel = New System.Windows.Forms.Label()
        Me.SecondPaidLabel = New System.Windows.Forms.Label()
        Me.SecondBalanceLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.PaidLabel = New System.Windows.Forms.Label()
        Me.BalanceLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.FlagLabel2 = New System.Windows.Forms.Label()
        Me.lbl_Monetory = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboBox2 = New WebControl.WebCombo()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_FootNotes = New System.Windows.Forms.Label()
        Me.lbl_Notall = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_Year = New System.Windows.Forms.ComboBox()
        Me.lbl_Amount = New System.Windows.Forms.Label()
        Me.lblVal = New System.Windows.Forms.Label()
        Me.cmb_Round = New WebControl.WebCombo()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_mandatory = New System.Windows.Forms.Label()
        Me.lbl_Auto = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me._dataGrid = New System.Windows.Forms.DataGridView()
        Me.Clm1Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm2Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm1SecondColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm2SecondColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm3Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FreezeColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bkw_promptMsg = New System.ComponentModel.BackgroundWorker()
        Me.SearchPanel = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me._dataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ReoGridControl1
        '
        Me.ReoGridControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ReoGridControl1.ColumnHeaderContextMenuStrip = Nothing
        Me.ReoGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReoGridControl1.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReoGridControl1.LeadHeaderContextMenuStrip = Nothing
        Me.ReoGridControl1.Location = New System.Drawing.Point(0, 0)
        Me.ReoGridControl1.Name = "ReoGridControl1"
        Me.ReoGridControl1.RowHeaderContextMenuStrip = Nothing
        Me.ReoGridControl1.Script = Nothing
        Me.ReoGridControl1.SheetTabContextMenuStrip = Nothing
        Me.ReoGridControl1.SheetTabNewButtonVisible = True
        Me.ReoGridControl1.SheetTabVisible = True
        Me.ReoGridControl1.SheetTabWidth = 60
        Me.ReoGridControl1.ShowScrollEndSpacing = True
        Me.ReoGridControl1.Size = New System.Drawing.Size(1014, 495)
        Me.ReoGridControl1.TabIndex = 16
        Me.ReoGridControl1.Text = "ReoGridControl1"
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Btn_LinkTable)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Btn_listsofdoc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Btn_DinDetails)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Btn_DelRow)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_View)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Export)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Sync)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_FillDetails)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Shw)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Definition)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Save)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Close)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Load)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_Monetory)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_FootNotes)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_Notall)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmb_Year)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_Amount)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblVal)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmb_Round)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_mandatory)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_Auto)
        Me.SplitContainer1.Size = New System.Drawing.Size(1022, 662)
        Me.SplitContainer1.SplitterDistance = 495
        Me.SplitContainer1.TabIndex = 18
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.SearchPanel)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_Title)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.ReoGridControl1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.AxWebBrowser1)
        Me.SplitContainer2.Size = New System.Drawing.Size(1022, 495)
        Me.SplitContainer2.SplitterDistance = 24
        Me.SplitContainer2.TabIndex = 0
        '
        'txtsearechcontents
        '
        Me.txtsearechcontents.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtsearechcontents.Location = New System.Drawing.Point(173, 4)
        Me.txtsearechcontents.Name = "txtsearechcontents"
        Me.txtsearechcontents.Size = New System.Drawing.Size(255, 20)
        Me.txtsearechcontents.TabIndex = 49
        '
        'lbl_Title
        '
        Me.lbl_Title.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Title.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Title.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(108, 24)
        Me.lbl_Title.TabIndex = 29
        Me.lbl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AxWebBrowser1
        '
        Me.AxWebBrowser1.Location = New System.Drawing.Point(812, 284)
        Me.AxWebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.AxWebBrowser1.Name = "AxWebBrowser1"
        Me.AxWebBrowser1.Size = New System.Drawing.Size(154, 150)
        Me.AxWebBrowser1.TabIndex = 8
        Me.AxWebBrowser1.Visible = False
        '
        'Btn_LinkTable
        '
        Me.Btn_LinkTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn_LinkTable.BackgroundImage = CType(resources.GetObject("Btn_LinkTable.Image"), System.Drawing.Image)
        Me.Btn_LinkTable.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_LinkTable.Location = New System.Drawing.Point(90, 0)
        Me.Btn_LinkTable.Name = "Btn_LinkTable"
        Me.Btn_LinkTable.Size = New System.Drawing.Size(75, 19)
        Me.Btn_LinkTable.TabIndex = 69
        Me.Btn_LinkTable.Text = "Link Table"
        Me.Btn_LinkTable.UseVisualStyleBackColor = False
        Me.Btn_LinkTable.Visible = False
        '
        'Btn_listsofdoc
        '
        Me.Btn_listsofdoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn_listsofdoc.BackgroundImage = CType(resources.GetObject("Btn_listsofdoc.Image"), System.Drawing.Image)
        Me.Btn_listsofdoc.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_listsofdoc.Location = New System.Drawing.Point(1, 0)
        Me.Btn_listsofdoc.Name = "Btn_listsofdoc"
        Me.Btn_listsofdoc.Size = New System.Drawing.Size(87, 19)
        Me.Btn_listsofdoc.TabIndex = 70
        Me.Btn_listsofdoc.Text = "Dimensions"
        Me.Btn_listsofdoc.UseVisualStyleBackColor = False
        Me.Btn_listsofdoc.Visible = False
        '
        'Btn_DinDetails
        '
        Me.Btn_DinDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn_DinDetails.BackgroundImage = Global.App.ImageResources.Btn3
        Me.Btn_DinDetails.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_DinDetails.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_DinDetails.Location = New System.Drawing.Point(170, 0)
        Me.Btn_DinDetails.Name = "Btn_DinDetails"
        Me.Btn_DinDetails.Size = New System.Drawing.Size(96, 19)
        Me.Btn_DinDetails.TabIndex = 72
        Me.Btn_DinDetails.Text = "  Dimensions"
        Me.Btn_DinDetails.UseVisualStyleBackColor = False
        Me.Btn_DinDetails.Visible = False
        '
        'Btn_DelRow
        '
        Me.Btn_DelRow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn_DelRow.BackgroundImage = CType(resources.GetObject("Btn_DelRow.Image"), System.Drawing.Image)
        Me.Btn_DelRow.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_DelRow.Location = New System.Drawing.Point(266, 0)
        Me.Btn_DelRow.Name = "Btn_DelRow"
        Me.Btn_DelRow.Size = New System.Drawing.Size(60, 19)
        Me.Btn_DelRow.TabIndex = 73
        Me.Btn_DelRow.Text = "Delete"
        Me.Btn_DelRow.UseVisualStyleBackColor = False
        Me.Btn_DelRow.Visible = False
        '
        'btn_View
        '
        Me.btn_View.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_View.BackgroundImage = CType(resources.GetObject("btn_View.Image"), System.Drawing.Image)
        Me.btn_View.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_View.Location = New System.Drawing.Point(326, 0)
        Me.btn_View.Name = "btn_View"
        Me.btn_View.Size = New System.Drawing.Size(38, 19)
        Me.btn_View.TabIndex = 74
        Me.btn_View.Text = "View"
        Me.btn_View.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button5.BackgroundImage = Global.App.ImageResources.Btn3
        Me.Button5.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.Location = New System.Drawing.Point(363, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(92, 19)
        Me.Button5.TabIndex = 76
        Me.Button5.Text = "Fill Details"
        Me.Button5.UseVisualStyleBackColor = False
        Me.Button5.Visible = False
        '
        'Button4
        '
        Me.Button4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(459, 0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(58, 19)
        Me.Button4.TabIndex = 77
        Me.Button4.Text = "Object"
        Me.Button4.UseVisualStyleBackColor = False
        Me.Button4.Visible = False
        '
        'btn_Export
        '
        Me.btn_Export.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Export.BackgroundImage = CType(resources.GetObject("btn_Export.Image"), System.Drawing.Image)
        Me.btn_Export.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Export.Location = New System.Drawing.Point(552, 0)
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Size = New System.Drawing.Size(53, 19)
        Me.btn_Export.TabIndex = 78
        Me.btn_Export.Text = "Export"
        Me.btn_Export.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(605, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(44, 19)
        Me.Button2.TabIndex = 79
        Me.Button2.Text = "Load"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'btn_Sync
        '
        Me.btn_Sync.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Sync.BackgroundImage = CType(resources.GetObject("btn_Sync.Image"), System.Drawing.Image)
        Me.btn_Sync.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Sync.Location = New System.Drawing.Point(648, 0)
        Me.btn_Sync.Name = "btn_Sync"
        Me.btn_Sync.Size = New System.Drawing.Size(48, 19)
        Me.btn_Sync.TabIndex = 80
        Me.btn_Sync.Text = "Sync"
        Me.btn_Sync.UseVisualStyleBackColor = False
        '
        'btn_FillDetails
        '
        Me.btn_FillDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_FillDetails.BackgroundImage = CType(resources.GetObject("btn_FillDetails.Image"), System.Drawing.Image)
        Me.btn_FillDetails.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FillDetails.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_FillDetails.Location = New System.Drawing.Point(691, 0)
        Me.btn_FillDetails.Name = "btn_FillDetails"
        Me.btn_FillDetails.Size = New System.Drawing.Size(81, 19)
        Me.btn_FillDetails.TabIndex = 81
        Me.btn_FillDetails.Text = "Fill Details"
        Me.btn_FillDetails.UseVisualStyleBackColor = False
        Me.btn_FillDetails.Visible = False
        '
        'Button3
        '
        Me.Button3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.Location = New System.Drawing.Point(778, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(42, 19)
        Me.Button3.TabIndex = 82
        Me.Button3.Text = "Tag"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Visible = False
        '
        'btn_Shw
        '
        Me.btn_Shw.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Shw.BackgroundImage = CType(resources.GetObject("btn_Shw.Image"), System.Drawing.Image)
        Me.btn_Shw.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Shw.Location = New System.Drawing.Point(820, 0)
        Me.btn_Shw.Name = "btn_Shw"
        Me.btn_Shw.Size = New System.Drawing.Size(53, 19)
        Me.btn_Shw.TabIndex = 83
        Me.btn_Shw.Text = "Edit -"
        Me.btn_Shw.UseVisualStyleBackColor = False
        '
        'btn_Definition
        '
        Me.btn_Definition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Definition.BackgroundImage = CType(resources.GetObject("btn_Definition.Image"), System.Drawing.Image)
        Me.btn_Definition.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Definition.Location = New System.Drawing.Point(873, 0)
        Me.btn_Definition.Name = "btn_Definition"
        Me.btn_Definition.Size = New System.Drawing.Size(83, 19)
        Me.btn_Definition.TabIndex = 85
        Me.btn_Definition.Text = "Definitions"
        Me.btn_Definition.UseVisualStyleBackColor = False
        Me.btn_Definition.Visible = False
        '
        'btn_Save
        '
        Me.btn_Save.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Save.BackgroundImage = CType(resources.GetObject("btn_Save.Image"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Location = New System.Drawing.Point(958, 0)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(44, 19)
        Me.btn_Save.TabIndex = 86
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = False
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Location = New System.Drawing.Point(1010, 0)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(48, 19)
        Me.btn_Close.TabIndex = 87
        Me.btn_Close.Text = "Exit"
        Me.btn_Close.UseVisualStyleBackColor = False
        '
        'btn_Load
        '
        Me.btn_Load.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Load.BackgroundImage = CType(resources.GetObject("btn_Load.Image"), System.Drawing.Image)
        Me.btn_Load.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Load.Location = New System.Drawing.Point(1058, 0)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(38, 19)
        Me.btn_Load.TabIndex = 88
        Me.btn_Load.Text = "Load"
        Me.btn_Load.UseVisualStyleBackColor = False
        Me.btn_Load.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btn_hidevalidate)
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox3.Location = New System.Drawing.Point(281, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(290, 143)
        Me.GroupBox3.TabIndex = 60
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
        '
        'btn_hidevalidate
        '
        Me.btn_hidevalidate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_hidevalidate.AutoSize = True
        Me.btn_hidevalidate.BackgroundImage = Global.App.ImageResources.CloseButton1
        Me.btn_hidevalidate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_hidevalidate.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_hidevalidate.Location = New System.Drawing.Point(267, 0)
        Me.btn_hidevalidate.Name = "btn_hidevalidate"
        Me.btn_hidevalidate.Size = New System.Drawing.Size(23, 21)
        Me.btn_hidevalidate.TabIndex = 56
        Me.btn_hidevalidate.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 290.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.UnitLabel, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FlagLabel1, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.SecondTotalLabel, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.SecondPaidLabel, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.SecondBalanceLabel, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.TotalLabel, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.PaidLabel, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.BalanceLabel, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TitleLabel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NoteLabel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlagLabel2, 0, 7)
        Me.TableLayoutPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(-1, -1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 12
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(291, 310)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'UnitLabel
        '
        Me.UnitLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitLabel.ForeColor = System.Drawing.Color.Black
        Me.UnitLabel.Location = New System.Drawing.Point(3, 30)
        Me.UnitLabel.Name = "L2"
        Me.UnitLabel.Size = New System.Drawing.Size(285, 28)
        Me.UnitLabel.TabIndex = 2
        Me.UnitLabel.Text = "L2"
        '
        'FlagLabel1
        '
        Me.FlagLabel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlagLabel1.AutoSize = True
        Me.FlagLabel1.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlagLabel1.ForeColor = System.Drawing.Color.Black
        Me.FlagLabel1.Location = New System.Drawing.Point(3, 183)
        Me.FlagLabel1.Name = "L7"
        Me.FlagLabel1.Size = New System.Drawing.Size(285, 30)
        Me.FlagLabel1.TabIndex = 7
        Me.FlagLabel1.Text = "L7"
        '
        'SecondTotalLabel
        '
        Me.SecondTotalLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondTotalLabel.AutoEllipsis = True
        Me.SecondTotalLabel.AutoSize = True
        Me.SecondTotalLabel.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondTotalLabel.ForeColor = System.Drawing.Color.Blue
        Me.SecondTotalLabel.Location = New System.Drawing.Point(3, 296)
        Me.SecondTotalLabel.Name = "L10"
        Me.SecondTotalLabel.Size = New System.Drawing.Size(285, 45)
        Me.SecondTotalLabel.TabIndex = 9
        Me.SecondTotalLabel.Text = "L10"
        '
        'SecondPaidLabel
        '
        Me.SecondPaidLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondPaidLabel.AutoSize = True
        Me.SecondPaidLabel.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondPaidLabel.ForeColor = System.Drawing.Color.Blue
        Me.SecondPaidLabel.Location = New System.Drawing.Point(3, 343)
        Me.SecondPaidLabel.Name = "L11"
        Me.SecondPaidLabel.Size = New System.Drawing.Size(285, 30)
        Me.SecondPaidLabel.TabIndex = 10
        Me.SecondPaidLabel.Text = "L11"
        '
        'SecondBalanceLabel
        '
        Me.SecondBalanceLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondBalanceLabel.AutoSize = True
        Me.SecondBalanceLabel.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondBalanceLabel.ForeColor = System.Drawing.Color.Blue
        Me.SecondBalanceLabel.Location = New System.Drawing.Point(3, 376)
        Me.SecondBalanceLabel.Name = "L12"
        Me.SecondBalanceLabel.Size = New System.Drawing.Size(285, 28)
        Me.SecondBalanceLabel.TabIndex = 11
        Me.SecondBalanceLabel.Text = "L12"
        '
        'TotalLabel
        '
        Me.TotalLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TotalLabel.AutoEllipsis = True
        Me.TotalLabel.AutoSize = True
        Me.TotalLabel.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalLabel.ForeColor = System.Drawing.Color.Blue
        Me.TotalLabel.Location = New System.Drawing.Point(3, 108)
        Me.TotalLabel.Name = "L4"
        Me.TotalLabel.Size = New System.Drawing.Size(285, 30)
        Me.TotalLabel.TabIndex = 4
        Me.TotalLabel.Text = "L4"
        '
        'PaidLabel
        '
        Me.PaidLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PaidLabel.AutoSize = True
        Me.PaidLabel.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PaidLabel.ForeColor = System.Drawing.Color.Blue
        Me.PaidLabel.Location = New System.Drawing.Point(3, 143)
        Me.PaidLabel.Name = "L5"
        Me.PaidLabel.Size = New System.Drawing.Size(285, 30)
        Me.PaidLabel.TabIndex = 5
        Me.PaidLabel.Text = "L5"
        '
        'BalanceLabel
        '
        Me.BalanceLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalanceLabel.AutoSize = True
        Me.BalanceLabel.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BalanceLabel.ForeColor = System.Drawing.Color.Blue
        Me.BalanceLabel.Location = New System.Drawing.Point(3, 156)
        Me.BalanceLabel.Name = "L6"
        Me.BalanceLabel.Size = New System.Drawing.Size(285, 30)
        Me.BalanceLabel.TabIndex = 6
        Me.BalanceLabel.Text = "L6"
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Black
        Me.TitleLabel.Location = New System.Drawing.Point(3, 3)
        Me.TitleLabel.Name = "L1"
        Me.TitleLabel.Size = New System.Drawing.Size(285, 24)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "L1"
        '
        'NoteLabel
        '
        Me.NoteLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.ForeColor = System.Drawing.Color.Black
        Me.NoteLabel.Location = New System.Drawing.Point(3, 58)
        Me.NoteLabel.Name = "L3"
        Me.NoteLabel.Size = New System.Drawing.Size(285, 45)
        Me.NoteLabel.TabIndex = 3
        Me.NoteLabel.Text = "L3"
        '
        'FlagLabel2
        '
        Me.FlagLabel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlagLabel2.AutoSize = True
        Me.FlagLabel2.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlagLabel2.ForeColor = System.Drawing.Color.Black
        Me.FlagLabel2.Location = New System.Drawing.Point(3, 216)
        Me.FlagLabel2.Name = "L8"
        Me.FlagLabel2.Size = New System.Drawing.Size(285, 74)
        Me.FlagLabel2.TabIndex = 8
        Me.FlagLabel2.Text = "L8"
        '
        'lbl_Monetory
        '
        Me.lbl_Monetory.AutoSize = True
        Me.lbl_Monetory.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_Monetory.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Monetory.ForeColor = System.Drawing.Color.Navy
        Me.lbl_Monetory.Location = New System.Drawing.Point(706, -25)
        Me.lbl_Monetory.Name = "lbl_Monetory"
        Me.lbl_Monetory.Size = New System.Drawing.Size(96, 52)
        Me.lbl_Monetory.TabIndex = 47
        Me.lbl_Monetory.Text = "125951"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(178, -2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 12)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "488471"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(178, -15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "125553"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(241, -5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(141, 21)
        Me.GroupBox1.TabIndex = 73
        Me.GroupBox1.TabStop = False
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(238, Byte), Integer))
        CBalloonToolTip1.BackColor = CType(0, Long)
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 200
        CBalloonToolTip1.ForeColor = CType(0, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 5000
        Me.ComboBox2.BaloonToolTip = CBalloonToolTip1
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.EnterColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ComboBox2.EnterForeColor = System.Drawing.Color.Black
        Me.ComboBox2.ForeColor = System.Drawing.Color.Black
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ComboBox2.LeaveForeColor = System.Drawing.Color.Black
        Me.ComboBox2.Location = New System.Drawing.Point(1, 3)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(129, 17)
        Me.ComboBox2.TabIndex = 5
        Me.ComboBox2.Text_Align = WebControl.WebCombo.MText_Align.Left
        Me.ComboBox2.Visible = False
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(130, 1)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(10, 19)
        Me.Button1.TabIndex = 70
        Me.Button1.Text = "Add"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(0, -3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(423, 14)
        Me.Label8.TabIndex = 77
        Me.Label8.Text = "488601"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(-3, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(642, 16)
        Me.Label7.TabIndex = 78
        Me.Label7.Text = "488642"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(-3, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(345, 13)
        Me.Label6.TabIndex = 79
        Me.Label6.Text = "488683"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_FootNotes
        '
        Me.lbl_FootNotes.BackColor = System.Drawing.Color.LightGreen
        Me.lbl_FootNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_FootNotes.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FootNotes.Location = New System.Drawing.Point(423, -3)
        Me.lbl_FootNotes.Name = "lbl_FootNotes"
        Me.lbl_FootNotes.Size = New System.Drawing.Size(61, 20)
        Me.lbl_FootNotes.TabIndex = 81
        Me.lbl_FootNotes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Notall
        '
        Me.lbl_Notall.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl_Notall.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Notall.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Notall.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.lbl_Notall.Location = New System.Drawing.Point(430, 7)
        Me.lbl_Notall.Name = "lbl_Notall"
        Me.lbl_Notall.Size = New System.Drawing.Size(61, 33)
        Me.lbl_Notall.TabIndex = 82
        Me.lbl_Notall.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 16)
        Me.Label1.TabIndex = 64
        Me.Label1.Visible = False
        '
        'cmb_Year
        '
        Me.cmb_Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Year.FormattingEnabled = True
        Me.cmb_Year.Items.AddRange(New Object() {"25800", "25846", "355878"})
        Me.cmb_Year.Location = New System.Drawing.Point(97, 155)
        Me.cmb_Year.Name = "cmb_Year"
        Me.cmb_Year.Size = New System.Drawing.Size(66, 21)
        Me.cmb_Year.TabIndex = 67
        Me.cmb_Year.Visible = False
        '
        'lbl_Amount
        '
        Me.lbl_Amount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_Amount.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Amount.Location = New System.Drawing.Point(0, 43)
        Me.lbl_Amount.Name = "lbl_Amount"
        Me.lbl_Amount.Size = New System.Drawing.Size(281, 14)
        Me.lbl_Amount.TabIndex = 95
        Me.lbl_Amount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVal
        '
        Me.lblVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVal.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVal.Location = New System.Drawing.Point(0, 60)
        Me.lblVal.Name = "lblVal"
        Me.lblVal.Size = New System.Drawing.Size(281, 11)
        Me.lblVal.TabIndex = 96
        Me.lblVal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Round
        '
        Me.cmb_Round.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(238, Byte), Integer))
        CBalloonToolTip2.BackColor = CType(0, Long)
        CBalloonToolTip2.Centered = False
        CBalloonToolTip2.DelayTime = 200
        CBalloonToolTip2.ForeColor = CType(0, Long)
        CBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 5000
        Me.cmb_Round.BaloonToolTip = CBalloonToolTip2
        Me.cmb_Round.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Round.EnterColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmb_Round.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Round.ForeColor = System.Drawing.Color.Black
        Me.cmb_Round.FormattingEnabled = True
        Me.cmb_Round.Items.AddRange(New Object() {"488762"})
        Me.cmb_Round.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmb_Round.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Round.Location = New System.Drawing.Point(163, 28)
        Me.cmb_Round.Name = "cmb_Round"
        Me.cmb_Round.Size = New System.Drawing.Size(62, 17)
        Me.cmb_Round.TabIndex = 82
        Me.cmb_Round.Text_Align = WebControl.WebCombo.MText_Align.Right
        Me.cmb_Round.Visible = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(273, 14)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "19681"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_mandatory
        '
        Me.lbl_mandatory.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl_mandatory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_mandatory.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_mandatory.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbl_mandatory.Location = New System.Drawing.Point(217, 54)
        Me.lbl_mandatory.Name = "lbl_mandatory"
        Me.lbl_mandatory.Size = New System.Drawing.Size(90, 20)
        Me.lbl_mandatory.TabIndex = 84
        Me.lbl_mandatory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Auto
        '
        Me.lbl_Auto.BackColor = System.Drawing.Color.LightBlue
        Me.lbl_Auto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Auto.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Auto.Location = New System.Drawing.Point(217, 3)
        Me.lbl_Auto.Name = "lbl_Auto"
        Me.lbl_Auto.Size = New System.Drawing.Size(59, 20)
        Me.lbl_Auto.TabIndex = 86
        Me.lbl_Auto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button7)
        Me.GroupBox2.Controls.Add(Me.Button8)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me._dataGrid)
        Me.GroupBox2.Location = New System.Drawing.Point(577, -4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(301, 148)
        Me.GroupBox2.TabIndex = 68
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Current Context"
        '
        'Button7
        '
        Me.Button7.BackgroundImage = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(59, 16)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(59, 23)
        Me.Button7.TabIndex = 71
        Me.Button7.Text = "Add"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackgroundImage = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(124, 16)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(76, 23)
        Me.Button8.TabIndex = 70
        Me.Button8.Text = "Replace"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackgroundImage = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(6, 16)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(51, 23)
        Me.Button6.TabIndex = 69
        Me.Button6.Text = "Save"
        Me.Button6.UseVisualStyleBackColor = False
        '
        '_dataGrid
        '
        Me._dataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me._dataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Clm1Column, Me.Clm2Column, Me.Clm1SecondColumn, Me.Clm2SecondColumn, Me.Clm3Column})
        Me._dataGrid.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._dataGrid.Location = New System.Drawing.Point(3, 48)
        Me._dataGrid.Name = "dgv"
        Me._dataGrid.Size = New System.Drawing.Size(295, 71)
        Me._dataGrid.TabIndex = 0
        '
        'Clm1Column
        '
        Me.Clm1Column.HeaderText = "Bind Type"
        Me.Clm1Column.Name = "clm1"
        Me.Clm1Column.Width = 80
        '
        'Clm2Column
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Clm2Column.DefaultCellStyle = DataGridViewCellStyle1
        Me.Clm2Column.HeaderText = "Value"
        Me.Clm2Column.Name = "clm2"
        '
        'Clm1SecondColumn
        '
        Me.Clm1SecondColumn.HeaderText = "clm1"
        Me.Clm1SecondColumn.Name = "clm1_1"
        Me.Clm1SecondColumn.Visible = False
        '
        'Clm2SecondColumn
        '
        Me.Clm2SecondColumn.HeaderText = "clm1"
        Me.Clm2SecondColumn.Name = "clm2_1"
        Me.Clm2SecondColumn.Visible = False
        '
        'Clm3Column
        '
        Me.Clm3Column.HeaderText = "clm1"
        Me.Clm3Column.Name = "clm3"
        Me.Clm3Column.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FreezeColumnsToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "FreezeColumnContext"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(201, 26)
        '
        'FreezeColumnsToolStripMenuItem
        '
        Me.FreezeColumnsToolStripMenuItem.Name = "FreezeColumnsToolStripMenuItem"
        Me.FreezeColumnsToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.FreezeColumnsToolStripMenuItem.Text = "Freeze Columns Till Here"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "CurrentContext"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(120, 48)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace"
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.ContextMenuStrip3.Name = "CurrentContext"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(120, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(119, 22)
        Me.ToolStripMenuItem1.Text = "Add Row"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Bind Type"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 80
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn2.HeaderText = "Value"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "clm1"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Visible = False
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "clm1"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Visible = False
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "clm1"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Visible = False
        '
        'SearchPanel
        '
        Me.SearchPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchPanel.Controls.Add(Me.Label3)
        Me.SearchPanel.Controls.Add(Me.txtsearechcontents)
        Me.SearchPanel.Location = New System.Drawing.Point(746, 0)
        Me.SearchPanel.Name = "SearchPanel"
        Me.SearchPanel.Size = New System.Drawing.Size(276, 24)
        Me.SearchPanel.TabIndex = 50
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 120.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(28, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 15)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "489281"
        '
        'ReoGridForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1022, 662)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_reo"
        Me.Text = "frm_reo"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me._dataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.SearchPanel.ResumeLayout(False)
        Me.SearchPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_listsofdoc As Button
    Friend WithEvents Btn_LinkTable As System.Windows.Forms.Button
    Friend WithEvents Btn_DinDetails As System.Windows.Forms.Button
    Friend WithEvents Btn_DelRow As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_hidevalidate As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents FlagLabel1 As System.Windows.Forms.Label
    Friend WithEvents SecondTotalLabel As System.Windows.Forms.Label
    Friend WithEvents SecondPaidLabel As System.Windows.Forms.Label
    Friend WithEvents SecondBalanceLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents PaidLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents FlagLabel2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Monetory As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox2 As WebControl.WebCombo
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_FootNotes As System.Windows.Forms.Label
    Friend WithEvents lbl_Notall As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_Year As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Amount As System.Windows.Forms.Label
    Friend WithEvents lblVal As System.Windows.Forms.Label
    Friend WithEvents cmb_Round As WebControl.WebCombo
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_mandatory As System.Windows.Forms.Label
    Friend WithEvents lbl_Auto As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents _dataGrid As System.Windows.Forms.DataGridView
    Private WithEvents Clm1Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Clm2Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Clm1SecondColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Clm2SecondColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Clm3Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FreezeColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bkw_promptMsg As System.ComponentModel.BackgroundWorker
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtsearechcontents As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Load As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ReoGridControl1 As unvell.ReoGrid.ReoGridControl
    Friend WithEvents btn_Definition As System.Windows.Forms.Button
    Friend WithEvents btn_FillDetails As System.Windows.Forms.Button
    Friend WithEvents btn_Export As System.Windows.Forms.Button
    Friend WithEvents btn_Shw As System.Windows.Forms.Button
    Friend WithEvents btn_View As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btn_Sync As System.Windows.Forms.Button
    Friend WithEvents AxWebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents lbl_Title As System.Windows.Forms.Label
End Class
