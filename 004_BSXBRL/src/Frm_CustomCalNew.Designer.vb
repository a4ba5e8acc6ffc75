Partial Class Frm_CustomCalNew
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_CustomCalNew))
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tgv_taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.clm_Nme = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_lblNme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.DefineCalculationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalendarGrid = New GenericDataGridView.GenericDataGridView(Me._components)
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Reset = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nme = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Sub = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clm_LblName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Add = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LblName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Add1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clm_Subtract = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clm_Nme1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_lNme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.tgv_taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.CalendarGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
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
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.btn_Save)
        Me.SplitContainer3.Size = New System.Drawing.Size(764, 261)
        Me.SplitContainer3.SplitterDistance = 227
        Me.SplitContainer3.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tgv_taxonomy)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CalendarGrid)
        Me.SplitContainer1.Size = New System.Drawing.Size(764, 227)
        Me.SplitContainer1.SplitterDistance = 254
        Me.SplitContainer1.TabIndex = 0
        '
        'tgv_taxonomy
        '
        Me.tgv_taxonomy.AllowUserToAddRows = False
        Me.tgv_taxonomy.AllowUserToDeleteRows = False
        Me.tgv_taxonomy.ChangeEscape = True
        Me.tgv_taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Nme, Me.clm_type, Me.clm_lblNme})
        Me.tgv_taxonomy.ContextMenuStrip = Me.ContextMenuStrip1
        Me.tgv_taxonomy.DataColumns = Nothing
        Me.tgv_taxonomy.DataColumnsTable = Nothing
        Me.tgv_taxonomy.DataConnection = Nothing
        Me.tgv_taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystrokeOrF2
        Me.tgv_taxonomy.ImageList = Nothing
        Me.tgv_taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_taxonomy.Name = "tgv_taxonomy"
        Me.tgv_taxonomy.Size = New System.Drawing.Size(254, 227)
        Me.tgv_taxonomy.TabIndex = 0
        Me.tgv_taxonomy.Visible = False
        '
        'clm_Nme
        '
        Me.clm_Nme.DefaultNodeImage = Nothing
        Me.clm_Nme.HeaderText = "Name"
        Me.clm_Nme.Name = "clm_Nme"
        Me.clm_Nme.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Nme.Width = 200
        '
        'clm_type
        '
        Me.clm_type.HeaderText = "Type"
        Me.clm_type.Name = "clm_type"
        Me.clm_type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_type.Visible = False
        '
        'clm_lblNme
        '
        Me.clm_lblNme.HeaderText = "Label Name"
        Me.clm_lblNme.Name = "clm_lblNme"
        Me.clm_lblNme.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefineCalculationToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(175, 26)
        '
        'DefineCalculationToolStripMenuItem
        '
        Me.DefineCalculationToolStripMenuItem.Name = "DefineCalculationToolStripMenuItem"
        Me.DefineCalculationToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.DefineCalculationToolStripMenuItem.Text = "Define Calculation"
        '
        'CalendarGrid
        '
        Me.CalendarGrid.AllowUserToAddRows = False
        Me.CalendarGrid.ChangeEscape = True
        Me.CalendarGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CalendarGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Add1, Me.clm_Subtract, Me.clm_Nme1, Me.clm_lNme})
        Me.CalendarGrid.DataColumns = Nothing
        Me.CalendarGrid.DataColumnsTable = Nothing
        Me.CalendarGrid.DataConnection = Nothing
        Me.CalendarGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CalendarGrid.Location = New System.Drawing.Point(0, 0)
        Me.CalendarGrid.Name = "grd_Cal"
        Me.CalendarGrid.Size = New System.Drawing.Size(506, 227)
        Me.CalendarGrid.TabIndex = 0
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(0, 5)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(75, 23)
        Me.btn_Save.TabIndex = 0
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Reset
        '
        Me.btn_Reset.Location = New System.Drawing.Point(85, 5)
        Me.btn_Reset.Name = "btn_Reset"
        Me.btn_Reset.Size = New System.Drawing.Size(75, 23)
        Me.btn_Reset.TabIndex = 1
        Me.btn_Reset.Text = "Clear"
        Me.btn_Reset.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Vertical
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TextBox4)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TextBox3)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TextBox2)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TextBox1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_Reset)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(764, 261)
        Me.SplitContainer2.SplitterDistance = 392
        Me.SplitContainer2.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button1.Location = New System.Drawing.Point(118, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(153, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "+/- Operator >>"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox4.Location = New System.Drawing.Point(118, 168)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(153, 20)
        Me.TextBox4.TabIndex = 1
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox3.Location = New System.Drawing.Point(118, 130)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(153, 20)
        Me.TextBox3.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(0, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = " :   Name"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox2.Location = New System.Drawing.Point(118, 92)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(153, 20)
        Me.TextBox2.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = " :   Name"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox1.Location = New System.Drawing.Point(118, 52)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(153, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = " :   Name"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Name"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(106, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 17)
        Me.Label1.TabIndex = 0
        '
        'DataType
        '
        Me.DataType.HeaderText = "DataType"
        Me.DataType.Name = "DataType"
        Me.DataType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_Name
        '
        Me.clm_Name.HeaderText = "Name"
        Me.clm_Name.Name = "clm_Name"
        Me.clm_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Nme
        '
        Me.Nme.DefaultNodeImage = Nothing
        Me.Nme.HeaderText = "Name"
        Me.Nme.Name = "Nme"
        Me.Nme.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_Sub
        '
        Me.clm_Sub.HeaderText = "Subtract"
        Me.clm_Sub.Name = "clm_Sub"
        '
        'clm_LblName
        '
        Me.clm_LblName.HeaderText = "Label Name"
        Me.clm_LblName.Name = "clm_LblName"
        Me.clm_LblName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_Add
        '
        Me.clm_Add.HeaderText = "Add"
        Me.clm_Add.Name = "clm_Add"
        '
        'LblName
        '
        Me.LblName.HeaderText = "Label Name"
        Me.LblName.Name = "LblName"
        Me.LblName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_Add1
        '
        Me.clm_Add1.HeaderText = "Add"
        Me.clm_Add1.Name = "clm_Add1"
        Me.clm_Add1.Width = 50
        '
        'clm_Subtract
        '
        Me.clm_Subtract.HeaderText = "Subtract"
        Me.clm_Subtract.Name = "clm_Subtract"
        Me.clm_Subtract.Width = 60
        '
        'clm_Nme1
        '
        Me.clm_Nme1.HeaderText = "Name"
        Me.clm_Nme1.Name = "clm_Nme1"
        Me.clm_Nme1.Width = 300
        '
        'clm_lNme
        '
        Me.clm_lNme.HeaderText = "Label Name"
        Me.clm_lNme.Name = "clm_lNme"
        '
        'Frm_CustomCalNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 261)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_CustomCalNew"
        Me.Text = "Frm_CustomCalNew"
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.tgv_taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.CalendarGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
