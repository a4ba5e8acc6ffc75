<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WhetherForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WhetherForm))
        Me.WebGradientPanel2 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.tgv_Whether = New System.Windows.Forms.DataGridView()
        Me.SerialNumberColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_ElementName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Value = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.WebGradientPanel2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.tgv_Whether, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WebGradientPanel2
        '
        Me.WebGradientPanel2.AutoScroll = True
        Me.WebGradientPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.WebGradientPanel2.BorderColor = System.Drawing.Color.Transparent
        Me.WebGradientPanel2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WebGradientPanel2.Controls.Add(Me.SplitContainer1)
        Me.WebGradientPanel2.CornerType = WebControlCS.RegionControl.CornerType.Square
        Me.WebGradientPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebGradientPanel2.Gradient.End = System.Drawing.SystemColors.Control
        Me.WebGradientPanel2.Gradient.Start = System.Drawing.SystemColors.Control
        Me.WebGradientPanel2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WebGradientPanel2.Location = New System.Drawing.Point(0, 0)
        Me.WebGradientPanel2.Name = "WebGradientPanel2"
        Me.WebGradientPanel2.RoundedCornerRadius = 10
        Me.WebGradientPanel2.Size = New System.Drawing.Size(1173, 811)
        Me.WebGradientPanel2.TabIndex = 1
        Me.WebGradientPanel2.UseGlassStyle = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1173, 811)
        Me.SplitContainer1.SplitterDistance = 18
        Me.SplitContainer1.TabIndex = 1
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.tgv_Whether)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer2.Size = New System.Drawing.Size(1173, 789)
        Me.SplitContainer2.SplitterDistance = 748
        Me.SplitContainer2.TabIndex = 1
        '
        'tgv_Whether
        '
        Me.tgv_Whether.AllowUserToAddRows = False
        Me.tgv_Whether.AllowUserToDeleteRows = False
        Me.tgv_Whether.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SerialNumberColumn, Me.clm_ElementName, Me.clm_Value})
        Me.tgv_Whether.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgv_Whether.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgv_Whether.Location = New System.Drawing.Point(0, 0)
        Me.tgv_Whether.Name = "tgv_Whether"
        Me.tgv_Whether.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tgv_Whether.Size = New System.Drawing.Size(1173, 748)
        Me.tgv_Whether.TabIndex = 0
        '
        'SerialNumberColumn
        '
        Me.SerialNumberColumn.HeaderText = "Sno"
        Me.SerialNumberColumn.Name = "SerialNumberColumn"
        Me.SerialNumberColumn.ReadOnly = True
        Me.SerialNumberColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SerialNumberColumn.Width = 50
        '
        'clm_ElementName
        '
        Me.clm_ElementName.HeaderText = "Element Name"
        Me.clm_ElementName.Name = "clm_ElementName"
        Me.clm_ElementName.ReadOnly = True
        Me.clm_ElementName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm_ElementName.Width = 900
        '
        'clm_Value
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.clm_Value.DefaultCellStyle = DataGridViewCellStyle1
        Me.clm_Value.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.clm_Value.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.clm_Value.HeaderText = "Value"
        Me.clm_Value.Items.AddRange(New Object() {"", "True", "False"})
        Me.clm_Value.Name = "clm_Value"
        Me.clm_Value.Width = 200
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(394, 15)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(119, 34)
        Me.Button3.TabIndex = 9
        Me.Button3.Text = "Export1"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(277, 15)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(111, 34)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Export"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(160, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(111, 34)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'WhetherForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1173, 811)
        Me.Controls.Add(Me.WebGradientPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WhetherForm"
        Me.Text = "Whether"
        Me.WebGradientPanel2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.tgv_Whether, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TreeGridView1 As DataGridView
    Friend WithEvents Clm_Element_Name As DataGridViewTextBoxColumn
    Friend WithEvents clm_True_False As DataGridViewComboBoxColumn
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents WebGradientPanel2 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents tgv_Whether As DataGridView
    Friend WithEvents SerialNumberColumn As DataGridViewTextBoxColumn
    Friend WithEvents clm_ElementName As DataGridViewTextBoxColumn
    Friend WithEvents clm_Value As DataGridViewComboBoxColumn
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
End Class
