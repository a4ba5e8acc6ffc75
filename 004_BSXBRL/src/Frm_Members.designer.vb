<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Members
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.clm_LabelNAme = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_CurrentYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PreviousYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tgv_Dimension = New AdvancedDataGridView.TreeGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.tgv_Dimension, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToAddRows = False
        Me.tgv_Taxonomy.AllowUserToDeleteRows = False
        Me.tgv_Taxonomy.ChangeEscape = False
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_LabelNAme, Me.clm_CurrentYear, Me.clm_PreviousYear})
        Me.tgv_Taxonomy.DataColumns = Nothing
        Me.tgv_Taxonomy.DataColumnsTable = Nothing
        Me.tgv_Taxonomy.DataConnection = Nothing
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Taxonomy.ImageList = Nothing
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(241, 405)
        Me.tgv_Taxonomy.TabIndex = 2
        '
        'clm_LabelNAme
        '
        Me.clm_LabelNAme.DefaultNodeImage = Nothing
        Me.clm_LabelNAme.HeaderText = "Label Name"
        Me.clm_LabelNAme.Name = "clm_LabelNAme"
        Me.clm_LabelNAme.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_LabelNAme.Width = 150
        '
        'clm_CurrentYear
        '
        Me.clm_CurrentYear.HeaderText = "Current Year"
        Me.clm_CurrentYear.Name = "clm_CurrentYear"
        Me.clm_CurrentYear.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clm_CurrentYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_PreviousYear
        '
        Me.clm_PreviousYear.HeaderText = "Previous Year"
        Me.clm_PreviousYear.Name = "clm_PreviousYear"
        Me.clm_PreviousYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.tgv_Dimension)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tgv_Taxonomy)
        Me.SplitContainer1.Size = New System.Drawing.Size(241, 841)
        Me.SplitContainer1.SplitterDistance = 432
        Me.SplitContainer1.TabIndex = 4
        '
        'tgv_Dimension
        '
        Me.tgv_Dimension.AllowUserToAddRows = False
        Me.tgv_Dimension.AllowUserToDeleteRows = False
        Me.tgv_Dimension.ChangeEscape = False
        Me.tgv_Dimension.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.Column4})
        Me.tgv_Dimension.DataColumns = Nothing
        Me.tgv_Dimension.DataColumnsTable = Nothing
        Me.tgv_Dimension.DataConnection = Nothing
        Me.tgv_Dimension.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Dimension.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Dimension.ImageList = Nothing
        Me.tgv_Dimension.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Dimension.Name = "tgv_Dimension"
        Me.tgv_Dimension.Size = New System.Drawing.Size(241, 432)
        Me.tgv_Dimension.TabIndex = 5
        '
        'Column3
        '
        Me.Column3.HeaderText = "Label Name"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 150
        '
        'Column4
        '
        Me.Column4.HeaderText = "Dimension Name"
        Me.Column4.Name = "Column4"
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 35
        '
        'Column1
        '
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.Name = "Column2"
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(0, 0)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(75, 23)
        Me.btn_Save.TabIndex = 0
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(81, 0)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(75, 23)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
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
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Save)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Close)
        Me.SplitContainer2.Size = New System.Drawing.Size(241, 894)
        Me.SplitContainer2.SplitterDistance = 841
        Me.SplitContainer2.TabIndex = 5
        '
        'Frm_Members
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(241, 894)
        Me.Controls.Add(Me.SplitContainer2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Members"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm_Members"
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.tgv_Dimension, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tgv_Taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents clm_LabelNAme As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_CurrentYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_PreviousYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tgv_Dimension As AdvancedDataGridView.TreeGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
End Class
