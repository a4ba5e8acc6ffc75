<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CreateDatabase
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
        Me.tgv = New AdvancedDataGridView.TreeGridView()
        Me.Clm_Name = New AdvancedDataGridView.TreeGridColumn()
        Me.Clm_CurrYr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_PrvYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.tgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tgv
        '
        Me.tgv.AllowAutoFilter = False
        Me.tgv.AllowMultipleSelection = False
        Me.tgv.ChangeEscape = False
        Me.tgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Clm_Name, Me.Clm_CurrYr, Me.Clm_PrvYear})
        Me.tgv.DataColumns = Nothing
        Me.tgv.DataColumnsTable = Nothing
        Me.tgv.DataConnection = Nothing
        Me.tgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.tgv.ImageList = Nothing
        Me.tgv.Location = New System.Drawing.Point(0, 0)
        Me.tgv.Name = "tgv"
        Me.tgv.Size = New System.Drawing.Size(838, 538)
        Me.tgv.TabIndex = 13
        '
        'Clm_Name
        '
        Me.Clm_Name.DefaultNodeImage = Nothing
        Me.Clm_Name.HeaderText = "Form/Sheet/Name"
        Me.Clm_Name.Name = "Clm_Name"
        Me.Clm_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Clm_Name.Width = 200
        '
        'Clm_CurrYr
        '
        Me.Clm_CurrYr.HeaderText = "Currency Year"
        Me.Clm_CurrYr.Name = "Clm_CurrYr"
        Me.Clm_CurrYr.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Clm_CurrYr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Clm_PrvYear
        '
        Me.Clm_PrvYear.HeaderText = "Previous Year"
        Me.Clm_PrvYear.Name = "Clm_PrvYear"
        Me.Clm_PrvYear.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'CreateDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(838, 538)
        Me.Controls.Add(Me.tgv)
        Me.Name = "CreateDatabase"
        Me.Text = "CreateDatabase"
        CType(Me.tgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tgv As AdvancedDataGridView.TreeGridView
    Friend WithEvents Clm_Name As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents Clm_CurrYr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clm_PrvYear As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
