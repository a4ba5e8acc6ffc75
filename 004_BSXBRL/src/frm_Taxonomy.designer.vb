<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Taxonomy
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Taxonomy))
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.clm_Name = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_CurrentYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PreviousYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdb_SMES = New System.Windows.Forms.RadioButton()
        Me.rdb_FULL = New System.Windows.Forms.RadioButton()
        Me.rdb_INDAS = New System.Windows.Forms.RadioButton()
        Me.rdb_CI = New System.Windows.Forms.RadioButton()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToAddRows = False
        Me.tgv_Taxonomy.AllowUserToDeleteRows = False
        Me.tgv_Taxonomy.ChangeEscape = False
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Name, Me.clm_CurrentYear, Me.clm_PreviousYear})
        Me.tgv_Taxonomy.DataColumns = Nothing
        Me.tgv_Taxonomy.DataColumnsTable = Nothing
        Me.tgv_Taxonomy.DataConnection = Nothing
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.tgv_Taxonomy.ImageList = Nothing
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        Me.tgv_Taxonomy.ReadOnly = True
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(540, 319)
        Me.tgv_Taxonomy.TabIndex = 0
        '
        'clm_Name
        '
        Me.clm_Name.DefaultNodeImage = Nothing
        Me.clm_Name.HeaderText = "ชื่อผังบัญชี"
        Me.clm_Name.Name = "clm_Name"
        Me.clm_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Name.Width = 270
        '
        'clm_CurrentYear
        '
        Me.clm_CurrentYear.HeaderText = "ปีปัจจุบัน"
        Me.clm_CurrentYear.Name = "clm_CurrentYear"
        Me.clm_CurrentYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clm_PreviousYear
        '
        Me.clm_PreviousYear.HeaderText = "ปีก่อน"
        Me.clm_PreviousYear.Name = "clm_PreviousYear"
        Me.clm_PreviousYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdb_SMES)
        Me.GroupBox1.Controls.Add(Me.rdb_FULL)
        Me.GroupBox1.Controls.Add(Me.rdb_INDAS)
        Me.GroupBox1.Controls.Add(Me.rdb_CI)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(540, 71)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ผังบัญชีภาษาไทย"
        '
        'rdb_SMES
        '
        Me.rdb_SMES.AutoSize = True
        Me.rdb_SMES.Checked = True
        Me.rdb_SMES.Location = New System.Drawing.Point(6, 17)
        Me.rdb_SMES.Name = "rdb_SMES"
        Me.rdb_SMES.Size = New System.Drawing.Size(129, 21)
        Me.rdb_SMES.TabIndex = 1
        Me.rdb_SMES.TabStop = True
        Me.rdb_SMES.Text = "บริษัทขนาดเล็ก"
        Me.rdb_SMES.UseVisualStyleBackColor = True
        '
        'rdb_FULL
        '
        Me.rdb_FULL.AutoSize = True
        Me.rdb_FULL.Location = New System.Drawing.Point(326, 17)
        Me.rdb_FULL.Name = "rdb_FULL"
        Me.rdb_FULL.Size = New System.Drawing.Size(155, 21)
        Me.rdb_FULL.TabIndex = 0
        Me.rdb_FULL.Text = "บริษัทจดทะเบียน"
        Me.rdb_FULL.UseVisualStyleBackColor = True
        '
        'rdb_INDAS
        '
        Me.rdb_INDAS.AutoSize = True
        Me.rdb_INDAS.Location = New System.Drawing.Point(150, 17)
        Me.rdb_INDAS.Name = "rdb_INDAS"
        Me.rdb_INDAS.Size = New System.Drawing.Size(162, 21)
        Me.rdb_INDAS.TabIndex = 0
        Me.rdb_INDAS.Text = "IND AS/IFRS หลายนิติ"
        Me.rdb_INDAS.UseVisualStyleBackColor = True
        '
        'rdb_CI
        '
        Me.rdb_CI.AutoSize = True
        Me.rdb_CI.Location = New System.Drawing.Point(6, 42)
        Me.rdb_CI.Name = "rdb_CI"
        Me.rdb_CI.Size = New System.Drawing.Size(139, 21)
        Me.rdb_CI.TabIndex = 0
        Me.rdb_CI.Text = "บังบัญชี CI 202562"
        Me.rdb_CI.UseVisualStyleBackColor = True
        '
        'frm_Taxonomy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 319)
        Me.Controls.Add(Me.tgv_Taxonomy)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Taxonomy"
        Me.Text = "frm_Taxonomy"
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tgv_Taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents clm_Name As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_CurrentYear As DataGridViewTextBoxColumn
    Friend WithEvents clm_PreviousYear As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rdb_SMES As RadioButton
    Friend WithEvents rdb_FULL As RadioButton
    Friend WithEvents rdb_INDAS As RadioButton
    Friend WithEvents rdb_CI As RadioButton
End Class
