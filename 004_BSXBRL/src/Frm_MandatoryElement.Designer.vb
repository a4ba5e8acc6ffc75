<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_MandatoryElement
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_MandatoryElement))
        Me.clm_Nme = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_lblNme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nme = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Sub = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clm_LblName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Add = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LblName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Grd_TableName = New GenericDataGridView.GenericDataGridView(Me.components)
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grd_Lineitems = New GenericDataGridView.GenericDataGridView(Me.components)
        Me.clm_Add1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clm_Nme1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_Id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_TableName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.RadBtn_Typed = New System.Windows.Forms.RadioButton()
        Me.RadBtn_StaticTbl = New System.Windows.Forms.RadioButton()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Grd_TableName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grd_Lineitems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        'clm_Nme
        Me.clm_Nme.DefaultNodeImage = Nothing
        Me.clm_Nme.HeaderText = "Item Name"
        Me.clm_Nme.Name = "clm_Nme"
        Me.clm_Nme.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_Nme.Width = 100
        'clm_type
        Me.clm_type.HeaderText = "Element Type"
        Me.clm_type.Name = "clm_type"
        Me.clm_type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_type.Visible = False
        'clm_lblNme
        Me.clm_lblNme.HeaderText = "CustomLabel"
        Me.clm_lblNme.Name = "clm_lblNme"
        Me.clm_lblNme.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'DataType
        Me.DataType.HeaderText = "DataType"
        Me.DataType.Name = "DataType"
        Me.DataType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'clm_Name
        Me.clm_Name.HeaderText = "Item Name"
        Me.clm_Name.Name = "clm_Name"
        Me.clm_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'Nme
        Me.Nme.DefaultNodeImage = Nothing
        Me.Nme.HeaderText = "Item Name"
        Me.Nme.Name = "Nme"
        Me.Nme.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'clm_Sub
        Me.clm_Sub.HeaderText = "Sub"
        Me.clm_Sub.Name = "clm_Sub"
        'clm_LblName
        Me.clm_LblName.HeaderText = "CustomLabel"
        Me.clm_LblName.Name = "clm_LblName"
        Me.clm_LblName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'clm_Add
        Me.clm_Add.HeaderText = "Add"
        Me.clm_Add.Name = "clm_Add"
        'LblName
        Me.LblName.HeaderText = "CustomLabel"
        Me.LblName.Name = "LblName"
        Me.LblName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'SplitContainer3
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer3.Panel1
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer3.Size = New System.Drawing.Size(966, 514)
        Me.SplitContainer3.SplitterDistance = 414
        Me.SplitContainer3.TabIndex = 0
        'SplitContainer1
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        'SplitContainer1.Panel1
        Me.SplitContainer1.Panel1.Controls.Add(Me.Grd_TableName)
        'SplitContainer1.Panel2
        Me.SplitContainer1.Panel2.Controls.Add(Me.Grd_Lineitems)
        Me.SplitContainer1.Size = New System.Drawing.Size(966, 414)
        Me.SplitContainer1.SplitterDistance = 430
        Me.SplitContainer1.TabIndex = 0
        'Grd_TableName
        Me.Grd_TableName.AllowUserToAddRows = False
        Me.Grd_TableName.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grd_TableName.ChangeEscape = False
        Me.Grd_TableName.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grd_TableName.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5})
        Me.Grd_TableName.DataColumns = Nothing
        Me.Grd_TableName.DataColumnsTable = Nothing
        Me.Grd_TableName.DataConnection = Nothing
        Me.Grd_TableName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grd_TableName.Location = New System.Drawing.Point(0, 0)
        Me.Grd_TableName.Name = "Grd_TableName"
        Me.Grd_TableName.Size = New System.Drawing.Size(430, 414)
        Me.Grd_TableName.TabIndex = 0
        'DataGridViewTextBoxColumn5
        Me.DataGridViewTextBoxColumn5.HeaderText = "TableName"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 400
        'Grd_Lineitems
        Me.Grd_Lineitems.AllowUserToAddRows = False
        Me.Grd_Lineitems.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grd_Lineitems.ChangeEscape = False
        Me.Grd_Lineitems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grd_Lineitems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Add1, Me.clm_Nme1, Me.Clm_Id, Me.Clm_TableName})
        Me.Grd_Lineitems.DataColumns = Nothing
        Me.Grd_Lineitems.DataColumnsTable = Nothing
        Me.Grd_Lineitems.DataConnection = Nothing
        Me.Grd_Lineitems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grd_Lineitems.Location = New System.Drawing.Point(0, 0)
        Me.Grd_Lineitems.Name = "Grd_Lineitems"
        Me.Grd_Lineitems.Size = New System.Drawing.Size(966, 96)
        Me.Grd_Lineitems.TabIndex = 0
        'clm_Add1
        Me.clm_Add1.HeaderText = "Add"
        Me.clm_Add1.Name = "clm_Add1"
        Me.clm_Add1.Width = 50
        'clm_Nme1
        Me.clm_Nme1.HeaderText = "Item Name"
        Me.clm_Nme1.Name = "clm_Nme1"
        Me.clm_Nme1.Width = 400
        'Clm_Id
        Me.Clm_Id.HeaderText = "Id"
        Me.Clm_Id.Name = "Clm_Id"
        Me.Clm_Id.Visible = False
        Me.Clm_Id.Width = 300
        'Clm_TableName
        Me.Clm_TableName.HeaderText = "TableName"
        Me.Clm_TableName.Name = "Clm_TableName"
        Me.Clm_TableName.Visible = False
        'SplitContainer2
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer2.Panel1
        Me.SplitContainer2.Panel1.Controls.Add(Me.RadBtn_Typed)
        Me.SplitContainer2.Panel1.Controls.Add(Me.RadBtn_StaticTbl)
        'SplitContainer2.Panel2
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(966, 535)
        Me.SplitContainer2.SplitterDistance = 17
        Me.SplitContainer2.TabIndex = 3
        'RadBtn_Typed
        Me.RadBtn_Typed.AutoSize = True
        Me.RadBtn_Typed.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadBtn_Typed.Location = New System.Drawing.Point(18, 1)
        Me.RadBtn_Typed.Name = "RadBtn_Typed"
        Me.RadBtn_Typed.Size = New System.Drawing.Size(74, 21)
        Me.RadBtn_Typed.TabIndex = 13
        Me.RadBtn_Typed.Text = "Typed"
        Me.RadBtn_Typed.UseVisualStyleBackColor = True
        'RadBtn_StaticTbl
        Me.RadBtn_StaticTbl.AutoSize = True
        Me.RadBtn_StaticTbl.Checked = True
        Me.RadBtn_StaticTbl.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadBtn_StaticTbl.Location = New System.Drawing.Point(12, -1)
        Me.RadBtn_StaticTbl.Name = "RadBtn_StaticTbl"
        Me.RadBtn_StaticTbl.Size = New System.Drawing.Size(74, 21)
        Me.RadBtn_StaticTbl.TabIndex = 14
        Me.RadBtn_StaticTbl.TabStop = True
        Me.RadBtn_StaticTbl.Text = "Table"
        Me.RadBtn_StaticTbl.UseVisualStyleBackColor = True
        'Frm_MandatoryElement
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(966, 535)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_MandatoryElement"
        Me.Text = "Frm_MandatoryElement"
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.Grd_TableName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grd_Lineitems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents clm_Nme As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_type As DataGridViewTextBoxColumn
    Friend WithEvents clm_lblNme As DataGridViewTextBoxColumn
    Friend WithEvents DataType As DataGridViewTextBoxColumn
    Friend WithEvents clm_Name As DataGridViewTextBoxColumn
    Friend WithEvents Nme As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_Sub As DataGridViewCheckBoxColumn
    Friend WithEvents clm_LblName As DataGridViewTextBoxColumn
    Friend WithEvents clm_Add As DataGridViewCheckBoxColumn
    Friend WithEvents LblName As DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Grd_Lineitems As GenericDataGridView.GenericDataGridView
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents Grd_TableName As GenericDataGridView.GenericDataGridView
    Friend WithEvents RadBtn_Typed As RadioButton
    Friend WithEvents RadBtn_StaticTbl As RadioButton
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents clm_Add1 As DataGridViewCheckBoxColumn
    Friend WithEvents clm_Nme1 As DataGridViewTextBoxColumn
    Friend WithEvents Clm_Id As DataGridViewTextBoxColumn
    Friend WithEvents Clm_TableName As DataGridViewTextBoxColumn
End Class
