Partial Public Class Frm_CustomCalSchema
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_CustomCalSchema))
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.tgv_taxonomy = New AdvancedDataGridView.TreeGridView
        Me.NameTreeColumn = New AdvancedDataGridView.TreeGridColumn
        Me.clm_type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LabelNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.DefineCalculationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalculationGrid = New GenericDataGridView.GenericDataGridView(Me._components)
        Me.clm_Add1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.clm_Subtract = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LowerNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btn_Save = New System.Windows.Forms.Button
        Me.btn_Reset = New System.Windows.Forms.Button
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DataType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TreeNameColumn = New AdvancedDataGridView.TreeGridColumn
        Me.clm_Sub = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.clm_LblName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_Add = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.LblName = New System.Windows.Forms.DataGridViewTextBoxColumn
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
        CType(Me.CalculationGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(7, 4)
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
        Me.SplitContainer3.Size = New System.Drawing.Size(945, 474)
        Me.SplitContainer3.SplitterDistance = 3
        Me.SplitContainer3.TabIndex = 47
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.CalculationGrid)
        Me.SplitContainer1.Size = New System.Drawing.Size(945, 463)
        Me.SplitContainer1.SplitterDistance = 459
        Me.SplitContainer1.TabIndex = 41
        '
        'tgv_taxonomy
        '
        Me.tgv_taxonomy.AllowUserToAddRows = False
        Me.tgv_taxonomy.AllowUserToDeleteRows = False
        Me.tgv_taxonomy.ChangeEscape = True
        Me.tgv_taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameTreeColumn, Me.clm_type, Me.LabelNameColumn})
        Me.tgv_taxonomy.ContextMenuStrip = Me.ContextMenuStrip1
        Me.tgv_taxonomy.DataColumns = Nothing
        Me.tgv_taxonomy.DataColumnsTable = Nothing
        Me.tgv_taxonomy.DataConnection = Nothing
        Me.tgv_taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.tgv_taxonomy.ImageList = Nothing
        Me.tgv_taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_taxonomy.Name = "tgv_taxonomy"
        Me.tgv_taxonomy.Size = New System.Drawing.Size(459, 463)
        Me.tgv_taxonomy.TabIndex = 33
        Me.tgv_taxonomy.ShowNodeImage = True
        '
        'NameTreeColumn
        '
        Me.NameTreeColumn.DefaultNodeImage = Nothing
        Me.NameTreeColumn.HeaderText = "Name"
        Me.NameTreeColumn.Name = "clm_Nme"
        Me.NameTreeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.NameTreeColumn.Width = 200
        '
        'clm_type
        '
        Me.clm_type.HeaderText = "Type"
        Me.clm_type.Name = "clm_type"
        Me.clm_type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_type.ReadOnly = True
        '
        'LabelNameColumn
        '
        Me.LabelNameColumn.HeaderText = "Label Name"
        Me.LabelNameColumn.Name = "clm_lblNme"
        Me.LabelNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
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
        'CalculationGrid
        '
        Me.CalculationGrid.AllowUserToAddRows = False
        Me.CalculationGrid.ChangeEscape = True
        Me.CalculationGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CalculationGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Add1, Me.clm_Subtract, Me.NameColumn, Me.LowerNameColumn})
        Me.CalculationGrid.DataColumns = Nothing
        Me.CalculationGrid.DataColumnsTable = Nothing
        Me.CalculationGrid.DataConnection = Nothing
        Me.CalculationGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CalculationGrid.Location = New System.Drawing.Point(0, 0)
        Me.CalculationGrid.Name = "grd_Cal"
        Me.CalculationGrid.Size = New System.Drawing.Size(482, 463)
        Me.CalculationGrid.TabIndex = 32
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
        'NameColumn
        '
        Me.NameColumn.HeaderText = "Name"
        Me.NameColumn.Name = "clm_Nme1"
        Me.NameColumn.Width = 250
        '
        'LowerNameColumn
        '
        Me.LowerNameColumn.HeaderText = "Label Name"
        Me.LowerNameColumn.Name = "clm_lNme"
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(601, 124)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(107, 34)
        Me.btn_Save.TabIndex = 48
        Me.btn_Save.Text = "Save Schema"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Reset
        '
        Me.btn_Reset.Location = New System.Drawing.Point(466, 124)
        Me.btn_Reset.Name = "btn_Reset"
        Me.btn_Reset.Size = New System.Drawing.Size(113, 34)
        Me.btn_Reset.TabIndex = 49
        Me.btn_Reset.Text = "Reset"
        Me.btn_Reset.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer2.Location = New System.Drawing.Point(7, 4)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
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
        Me.SplitContainer2.Size = New System.Drawing.Size(959, 483)
        Me.SplitContainer2.SplitterDistance = 160
        Me.SplitContainer2.TabIndex = 36
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(710, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(167, 29)
        Me.Button1.TabIndex = 63
        Me.Button1.Text = "Import Schema"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.Location = New System.Drawing.Point(303, 83)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(574, 24)
        Me.TextBox4.TabIndex = 62
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox3.Location = New System.Drawing.Point(303, 51)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(574, 24)
        Me.TextBox3.TabIndex = 61
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(281, 17)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "Custom Taxonomy General Note Link with html"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(303, 21)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(574, 24)
        Me.TextBox2.TabIndex = 55
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(284, 17)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "Custom Taxonomy General Note Link with html"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(303, 3)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(574, 24)
        Me.TextBox1.TabIndex = 49
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(270, 17)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Custom Taxonomy General Note Link with html"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, -2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(179, 17)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Name"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(293, 42)
        Me.Label1.TabIndex = 37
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
        'TreeNameColumn
        '
        Me.TreeNameColumn.DefaultNodeImage = Nothing
        Me.TreeNameColumn.HeaderText = "Name"
        Me.TreeNameColumn.Name = "Nme"
        Me.TreeNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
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
        'Frm_CustomCalSchema
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(975, 503)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_CustomCalSchema"
        Me.Text = "Upload Custom Element Schema"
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
        CType(Me.CalculationGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
