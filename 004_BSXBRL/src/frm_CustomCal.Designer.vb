<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CustomCal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tgv_taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.TreeNameColumn = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TreeLabelColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CalendarGrid = New GenericDataGridView.GenericDataGridView(Me.components)
        Me.clm_Add1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clm_Subtract = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.GridNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridLabelColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Add = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clm_Sub = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btn_Reset = New System.Windows.Forms.Button()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.clm_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_LblName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameColumn = New AdvancedDataGridView.TreeGridColumn()
        Me.DataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LblName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.tgv_taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CalendarGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.tgv_taxonomy)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CalendarGrid)
        Me.SplitContainer1.Size = New System.Drawing.Size(958, 741)
        Me.SplitContainer1.SplitterDistance = 319
        Me.SplitContainer1.TabIndex = 10
        '
        'tgv_taxonomy
        '
        Me.tgv_taxonomy.AllowUserToAddRows = False
        Me.tgv_taxonomy.AllowUserToDeleteRows = False
        Me.tgv_taxonomy.ChangeEscape = True
        Me.tgv_taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TreeNameColumn, Me.clm_type, Me.TreeLabelColumn})
        Me.tgv_taxonomy.DataColumns = Nothing
        Me.tgv_taxonomy.DataColumnsTable = Nothing
        Me.tgv_taxonomy.DataConnection = Nothing
        Me.tgv_taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystrokeOrF2
        Me.tgv_taxonomy.ImageList = Nothing
        Me.tgv_taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_taxonomy.Name = "tgv_taxonomy"
        Me.tgv_taxonomy.Size = New System.Drawing.Size(319, 741)
        Me.tgv_taxonomy.TabIndex = 0
        Me.tgv_taxonomy.TriCheck = True
        '
        'TreeNameColumn
        '
        Me.TreeNameColumn.DefaultNodeImage = Nothing
        Me.TreeNameColumn.HeaderText = "Name"
        Me.TreeNameColumn.Name = "TreeNameColumn"
        Me.TreeNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TreeNameColumn.Width = 200
        '
        'clm_type
        '
        Me.clm_type.HeaderText = "Type"
        Me.clm_type.Name = "clm_type"
        Me.clm_type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_type.Visible = False
        '
        'TreeLabelColumn
        '
        Me.TreeLabelColumn.HeaderText = "LblName"
        Me.TreeLabelColumn.Name = "TreeLabelColumn"
        Me.TreeLabelColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CalendarGrid
        '
        Me.CalendarGrid.AllowUserToAddRows = False
        Me.CalendarGrid.AllowUserToDeleteRows = False
        Me.CalendarGrid.ChangeEscape = True
        Me.CalendarGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CalendarGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Add1, Me.clm_Subtract, Me.GridNameColumn, Me.GridLabelColumn})
        Me.CalendarGrid.DataColumns = Nothing
        Me.CalendarGrid.DataColumnsTable = Nothing
        Me.CalendarGrid.DataConnection = Nothing
        Me.CalendarGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CalendarGrid.Location = New System.Drawing.Point(0, 0)
        Me.CalendarGrid.Name = "CalendarGrid"
        Me.CalendarGrid.Size = New System.Drawing.Size(635, 741)
        Me.CalendarGrid.TabIndex = 0
        '
        'clm_Add1
        '
        Me.clm_Add1.HeaderText = "Add"
        Me.clm_Add1.Name = "clm_Add1"
        Me.clm_Add1.Width = 50
        '
        'clm_Subtract
        '
        Me.clm_Subtract.HeaderText = "Sub"
        Me.clm_Subtract.Name = "clm_Subtract"
        Me.clm_Subtract.Width = 50
        '
        'GridNameColumn
        '
        Me.GridNameColumn.HeaderText = "Name"
        Me.GridNameColumn.Name = "GridNameColumn"
        Me.GridNameColumn.Width = 200
        '
        'GridLabelColumn
        '
        Me.GridLabelColumn.HeaderText = "LblName"
        Me.GridLabelColumn.Name = "GridLabelColumn"
        '
        'clm_Add
        '
        Me.clm_Add.HeaderText = "Add"
        Me.clm_Add.Name = "clm_Add"
        '
        'clm_Sub
        '
        Me.clm_Sub.HeaderText = "Sub"
        Me.clm_Sub.Name = "clm_Sub"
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_Reset)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(958, 833)
        Me.SplitContainer2.SplitterDistance = 42
        Me.SplitContainer2.TabIndex = 14
        '
        'btn_Reset
        '
        Me.btn_Reset.Location = New System.Drawing.Point(10, 7)
        Me.btn_Reset.Name = "btn_Reset"
        Me.btn_Reset.Size = New System.Drawing.Size(72, 29)
        Me.btn_Reset.TabIndex = 11
        Me.btn_Reset.Text = "Reset"
        Me.btn_Reset.UseVisualStyleBackColor = True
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
        Me.SplitContainer3.Size = New System.Drawing.Size(958, 787)
        Me.SplitContainer3.SplitterDistance = 741
        Me.SplitContainer3.TabIndex = 1
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(0, 7)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(72, 29)
        Me.btn_Save.TabIndex = 10
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'clm_Name
        '
        Me.clm_Name.HeaderText = "Name"
        Me.clm_Name.Name = "clm_Name"
        Me.clm_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_LblName
        '
        Me.clm_LblName.HeaderText = "LblName"
        Me.clm_LblName.Name = "clm_LblName"
        Me.clm_LblName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'NameColumn
        '
        Me.NameColumn.DefaultNodeImage = Nothing
        Me.NameColumn.HeaderText = "Name"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataType
        '
        Me.DataType.HeaderText = "DataType"
        Me.DataType.Name = "DataType"
        Me.DataType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LblName
        '
        Me.LblName.HeaderText = "LblName"
        Me.LblName.Name = "LblName"
        Me.LblName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frm_CustomCal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(958, 833)
        Me.Controls.Add(Me.SplitContainer2)
        Me.ControlBox = False
        Me.Name = "frm_CustomCal"
        Me.Text = "frm_CustomCal"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.tgv_taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CalendarGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents NameColumn As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents DataType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LblName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Add As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents clm_Sub As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents clm_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_LblName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tgv_taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents CalendarGrid As GenericDataGridView.GenericDataGridView
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Reset As System.Windows.Forms.Button
    Friend WithEvents TreeNameColumn As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TreeLabelColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Add1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents clm_Subtract As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents GridNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GridLabelColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
