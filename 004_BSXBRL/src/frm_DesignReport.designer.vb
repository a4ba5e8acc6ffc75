<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DesignReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_DesignReport))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.clm_DisplayName = New AdvancedDataGridView.TreeGridColumn()
        Me.Spreadsheet = New AxOWC11.AxSpreadsheet()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spreadsheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.SplitContainer1.Size = New System.Drawing.Size(1064, 589)
        Me.SplitContainer1.SplitterDistance = 560
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(1064, 560)
        Me.SplitContainer2.SplitterDistance = 235
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.tgv_Taxonomy)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.Spreadsheet)
        Me.SplitContainer3.Size = New System.Drawing.Size(1064, 321)
        Me.SplitContainer3.SplitterDistance = 280
        Me.SplitContainer3.TabIndex = 0
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToAddRows = False
        Me.tgv_Taxonomy.AllowUserToDeleteRows = False
        Me.tgv_Taxonomy.ChangeEscape = False
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_DisplayName})
        Me.tgv_Taxonomy.DataColumns = Nothing
        Me.tgv_Taxonomy.DataColumnsTable = Nothing
        Me.tgv_Taxonomy.DataConnection = Nothing
        Me.tgv_Taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.tgv_Taxonomy.ImageList = Nothing
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        Me.tgv_Taxonomy.RowHeadersVisible = False
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(280, 321)
        Me.tgv_Taxonomy.TabIndex = 0
        '
        'clm_DisplayName
        '
        Me.clm_DisplayName.DefaultNodeImage = Nothing
        Me.clm_DisplayName.HeaderText = "DisplayName"
        Me.clm_DisplayName.Name = "clm_DisplayName"
        Me.clm_DisplayName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_DisplayName.Width = 200
        '
        'Spreadsheet
        '
        Me.Spreadsheet.AllowPropertyToolbox = False
        Me.Spreadsheet.DataSource = Nothing
        Me.Spreadsheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Spreadsheet.EnableAutoCalculate = True
        Me.Spreadsheet.Location = New System.Drawing.Point(0, 0)
        Me.Spreadsheet.Name = "exl"
        Me.Spreadsheet.OcxState = CType(resources.GetObject("exl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Spreadsheet.Size = New System.Drawing.Size(780, 321)
        Me.Spreadsheet.TabIndex = 0
        '
        'frm_DesignReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1064, 589)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_DesignReport"
        Me.Text = "frm_DesignReport"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spreadsheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents tgv_Taxonomy As AdvancedDataGridView.TreeGridView
    Public WithEvents Spreadsheet As AxOWC11.AxSpreadsheet
    Friend WithEvents clm_DisplayName As AdvancedDataGridView.TreeGridColumn
End Class
