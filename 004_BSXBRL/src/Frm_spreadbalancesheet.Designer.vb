Partial Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private _components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_spreadbalancesheet))
        Me.TT_Sheet = New System.Windows.Forms.ToolTip(Me._components)
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.btn_Add = New System.Windows.Forms.Button()
        Me.cmb_year = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_memb = New WebControl.WebCombo()
        Me.cmb_TypMembers = New WebControl.WebCombo()
        Me.cmb_EqPref = New WebControl.WebCombo()
        Me.lbl_TableName = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ExcelObj = New AxOWC11.AxSpreadsheet()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Export = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_Pending = New System.Windows.Forms.Button()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.TreeGrid = New AdvancedDataGridView.TreeGridView()
        Me.Column1 = New AdvancedDataGridView.TreeGridColumn()
        Me.GradientPanel1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.ExcelObj, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TT_Sheet
        '
        Me.TT_Sheet.AutoPopDelay = 5000
        Me.TT_Sheet.InitialDelay = 0
        Me.TT_Sheet.IsBalloon = True
        Me.TT_Sheet.ReshowDelay = 0
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Controls.Add(Me.SplitContainer2)
        Me.GradientPanel1.Controls.Add(Me.TreeGrid)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.None
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.CornflowerBlue
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.CornflowerBlue
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(763, 349)
        Me.GradientPanel1.TabIndex = 1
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_Load)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_Add)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmb_year)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmb_memb)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmb_TypMembers)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmb_EqPref)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_TableName)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer2.Size = New System.Drawing.Size(763, 349)
        Me.SplitContainer2.SplitterDistance = 102
        Me.SplitContainer2.TabIndex = 16
        '
        'btn_Load
        '
        Me.btn_Load.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_Load.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btn_Load.Location = New System.Drawing.Point(680, 5)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(74, 27)
        Me.btn_Load.TabIndex = 43
        Me.btn_Load.Text = "تحميل"
        Me.btn_Load.UseVisualStyleBackColor = True
        Me.btn_Load.Visible = False
        '
        'btn_Add
        '
        Me.btn_Add.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_Add.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btn_Add.Location = New System.Drawing.Point(600, 5)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(74, 27)
        Me.btn_Add.TabIndex = 42
        Me.btn_Add.Text = "اضافة"
        Me.btn_Add.UseVisualStyleBackColor = True
        Me.btn_Add.Visible = False
        '
        'cmb_year
        '
        Me.cmb_year.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmb_year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_year.FormattingEnabled = True
        Me.cmb_year.Items.AddRange(New Object() {"حالي", "سابق"})
        Me.cmb_year.Location = New System.Drawing.Point(407, 5)
        Me.cmb_year.Name = "cmb_year"
        Me.cmb_year.Size = New System.Drawing.Size(142, 21)
        Me.cmb_year.TabIndex = 39
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label4.Location = New System.Drawing.Point(554, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 17)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "العام:"
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label3.Location = New System.Drawing.Point(555, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 17)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "الاعضاء:"
        '
        'cmb_memb
        '
        Me.cmb_memb.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmb_memb.BackColor = System.Drawing.SystemColors.Window
        CBalloonToolTip1.BackColor = CType(0, Long)
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 500
        CBalloonToolTip1.ForeColor = CType(0, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTStandard
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 5000
        Me.cmb_memb.BaloonToolTip = CBalloonToolTip1
        Me.cmb_memb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_memb.EnterColor = System.Drawing.Color.LemonChiffon
        Me.cmb_memb.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_memb.ForeColor = System.Drawing.Color.Black
        Me.cmb_memb.FormattingEnabled = True
        Me.cmb_memb.LeaveColor = System.Drawing.SystemColors.Window
        Me.cmb_memb.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_memb.Location = New System.Drawing.Point(194, 30)
        Me.cmb_memb.Name = "cmb_memb"
        Me.cmb_memb.Size = New System.Drawing.Size(355, 21)
        Me.cmb_memb.TabIndex = 23
        Me.cmb_memb.Text_Align = WebControl.WebCombo.MText_Align.Right
        Me.cmb_memb.Visible = False
        '
        'cmb_TypMembers
        '
        Me.cmb_TypMembers.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmb_TypMembers.BackColor = System.Drawing.SystemColors.Window
        CBalloonToolTip2.BackColor = CType(0, Long)
        CBalloonToolTip2.Centered = False
        CBalloonToolTip2.DelayTime = 500
        CBalloonToolTip2.ForeColor = CType(0, Long)
        CBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTStandard
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 5000
        Me.cmb_TypMembers.BaloonToolTip = CBalloonToolTip2
        Me.cmb_TypMembers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TypMembers.EnterColor = System.Drawing.Color.LemonChiffon
        Me.cmb_TypMembers.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_TypMembers.ForeColor = System.Drawing.Color.Black
        Me.cmb_TypMembers.FormattingEnabled = True
        Me.cmb_TypMembers.LeaveColor = System.Drawing.SystemColors.Window
        Me.cmb_TypMembers.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_TypMembers.Location = New System.Drawing.Point(554, 61)
        Me.cmb_TypMembers.Name = "cmb_TypMembers"
        Me.cmb_TypMembers.Size = New System.Drawing.Size(199, 21)
        Me.cmb_TypMembers.TabIndex = 22
        Me.cmb_TypMembers.Text_Align = WebControl.WebCombo.MText_Align.Right
        Me.cmb_TypMembers.Visible = False
        '
        'cmb_EqPref
        '
        Me.cmb_EqPref.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmb_EqPref.BackColor = System.Drawing.SystemColors.Window
        CBalloonToolTip3.BackColor = CType(0, Long)
        CBalloonToolTip3.Centered = False
        CBalloonToolTip3.DelayTime = 500
        CBalloonToolTip3.ForeColor = CType(0, Long)
        CBalloonToolTip3.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip3.PopupOnDemand = False
        CBalloonToolTip3.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTStandard
        CBalloonToolTip3.TipFont = Nothing
        CBalloonToolTip3.TipText = Nothing
        CBalloonToolTip3.Title = Nothing
        CBalloonToolTip3.VisibleTime = 5000
        Me.cmb_EqPref.BaloonToolTip = CBalloonToolTip3
        Me.cmb_EqPref.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_EqPref.EnterColor = System.Drawing.Color.LemonChiffon
        Me.cmb_EqPref.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_EqPref.ForeColor = System.Drawing.Color.Black
        Me.cmb_EqPref.FormattingEnabled = True
        Me.cmb_EqPref.Items.AddRange(New Object() {"الحقوق", "الخصوم"})
        Me.cmb_EqPref.LeaveColor = System.Drawing.SystemColors.Window
        Me.cmb_EqPref.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_EqPref.Location = New System.Drawing.Point(194, 55)
        Me.cmb_EqPref.Name = "cmb_EqPref"
        Me.cmb_EqPref.Size = New System.Drawing.Size(355, 21)
        Me.cmb_EqPref.TabIndex = 21
        Me.cmb_EqPref.Text_Align = WebControl.WebCombo.MText_Align.Right
        Me.cmb_EqPref.Visible = False
        '
        'lbl_TableName
        '
        Me.lbl_TableName.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lbl_TableName.Location = New System.Drawing.Point(555, 61)
        Me.lbl_TableName.Name = "lbl_TableName"
        Me.lbl_TableName.Size = New System.Drawing.Size(198, 18)
        Me.lbl_TableName.TabIndex = 19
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ExcelObj)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Export)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_close)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Pending)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_save)
        Me.SplitContainer1.Size = New System.Drawing.Size(763, 246)
        Me.SplitContainer1.SplitterDistance = 209
        Me.SplitContainer1.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label2.Size = New System.Drawing.Size(763, 23)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Label2"
        Me.Label2.Enabled = False
        Me.Label2.Visible = False
        '
        'ExcelObj
        '
        Me.ExcelObj.DataSource = Nothing
        Me.ExcelObj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExcelObj.Enabled = True
        Me.ExcelObj.Location = New System.Drawing.Point(0, 0)
        Me.ExcelObj.Name = "ExcelObj"
        Me.ExcelObj.OcxState = CType(resources.GetObject("ExcelObj.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ExcelObj.Size = New System.Drawing.Size(763, 209)
        Me.ExcelObj.TabIndex = 79
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(290, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(154, 23)
        Me.Label6.TabIndex = 93
        Me.Label6.Text = "------"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(290, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(295, 22)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "التأشيرات"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(485, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 23)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "الرئيس"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Export
        '
        Me.Export.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Export.Location = New System.Drawing.Point(157, 5)
        Me.Export.Name = "Export"
        Me.Export.Size = New System.Drawing.Size(108, 21)
        Me.Export.TabIndex = 89
        Me.Export.Text = "اصدر"
        Me.Export.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(20, 5)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(62, 21)
        Me.btn_close.TabIndex = 44
        Me.btn_close.Text = "اغلاق"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Pending
        '
        Me.btn_Pending.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Pending.Location = New System.Drawing.Point(527, 5)
        Me.btn_Pending.Name = "btn_Pending"
        Me.btn_Pending.Size = New System.Drawing.Size(75, 21)
        Me.btn_Pending.TabIndex = 45
        Me.btn_Pending.Text = "معلق"
        Me.btn_Pending.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.Location = New System.Drawing.Point(602, 5)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(66, 21)
        Me.btn_save.TabIndex = 45
        Me.btn_save.Text = "انشاء"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'TreeGrid
        '
        Me.TreeGrid.AllowUserToAddRows = False
        Me.TreeGrid.AllowUserToDeleteRows = False
        Me.TreeGrid.ChangeEscape = False
        Me.TreeGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.TreeGrid.DataColumns = Nothing
        Me.TreeGrid.DataColumnsTable = Nothing
        Me.TreeGrid.DataConnection = Nothing
        Me.TreeGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.TreeGrid.ImageList = Nothing
        Me.TreeGrid.Location = New System.Drawing.Point(384, 3)
        Me.TreeGrid.Name = "tgv"
        Me.TreeGrid.ReadOnly = True
        Me.TreeGrid.Size = New System.Drawing.Size(122, 40)
        Me.TreeGrid.TabIndex = 15
        '
        'Column1
        '
        Me.Column1.DefaultNodeImage = Nothing
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 950
        '
        'Frm_spreadbalancesheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 349)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Frm_spreadbalancesheet"
        Me.Text = "توزيعات الارباح"
        Me.GradientPanel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.ExcelObj, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents ExcelObj As AxOWC11.AxSpreadsheet
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TreeGrid As AdvancedDataGridView.TreeGridView
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Column1 As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents cmb_memb As WebControl.WebCombo
    Friend WithEvents cmb_EqPref As WebControl.WebCombo
    Friend WithEvents lbl_TableName As System.Windows.Forms.Label
    Friend WithEvents TT_Sheet As System.Windows.Forms.ToolTip
    Friend WithEvents cmb_year As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Export As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_TypMembers As WebControl.WebCombo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_Pending As Button
    Friend WithEvents btn_Load As Button
End Class
