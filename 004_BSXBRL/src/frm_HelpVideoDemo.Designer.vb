<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_HelpVideoDemo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_HelpVideoDemo))
        Me.WebCaptionForm1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Grd_VideoDemo = New GenericDataGridView.GenericDataGridView(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.clm_topic = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_summary = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_Englinks = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.clm_englink = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WebGradientPanel1.SuspendLayout()
        CType(Me.Grd_VideoDemo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WebCaptionForm1
        '
        Me.WebCaptionForm1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebCaptionForm1.BackColor = System.Drawing.Color.White
        Me.WebCaptionForm1.ControlBox = True
        Me.WebCaptionForm1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebCaptionForm1.Location = New System.Drawing.Point(15, 8)
        Me.WebCaptionForm1.MaximizeBox = True
        Me.WebCaptionForm1.MinimizeBox = True
        Me.WebCaptionForm1.Name = "WebCaptionForm1"
        Me.WebCaptionForm1.Size = New System.Drawing.Size(759, 543)
        Me.WebCaptionForm1.TabIndex = 0
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebGradientPanel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.WebGradientPanel1.BorderColor = System.Drawing.Color.CornflowerBlue
        Me.WebGradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WebGradientPanel1.Controls.Add(Me.Grd_VideoDemo)
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Rectangle
        Me.WebGradientPanel1.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebGradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.WebGradientPanel1.Gradient.Start = System.Drawing.Color.White
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.WebGradientPanel1.Location = New System.Drawing.Point(15, 32)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(938, 531)
        Me.WebGradientPanel1.TabIndex = 9
        '
        'Grd_VideoDemo
        '
        Me.Grd_VideoDemo.AllowUserToAddRows = False
        Me.Grd_VideoDemo.AllowUserToDeleteRows = False
        Me.Grd_VideoDemo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grd_VideoDemo.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grd_VideoDemo.ChangeEscape = False
        Me.Grd_VideoDemo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grd_VideoDemo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_topic, Me.Clm_summary, Me.clm_Englinks, Me.clm_englink})
        Me.Grd_VideoDemo.DataColumns = Nothing
        Me.Grd_VideoDemo.DataColumnsTable = Nothing
        Me.Grd_VideoDemo.DataConnection = Nothing
        Me.Grd_VideoDemo.Location = New System.Drawing.Point(5, 4)
        Me.Grd_VideoDemo.Name = "Grd_VideoDemo"
        Me.Grd_VideoDemo.Size = New System.Drawing.Size(927, 522)
        Me.Grd_VideoDemo.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(859, 2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(20, 20)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "X"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'clm_topic
        '
        Me.clm_topic.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.clm_topic.HeaderText = "สารบัญ"
        Me.clm_topic.Name = "clm_topic"
        Me.clm_topic.ReadOnly = True
        '
        'Clm_summary
        '
        Me.Clm_summary.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Clm_summary.FillWeight = 174.0!
        Me.Clm_summary.HeaderText = "แนะนำลิงค์"
        Me.Clm_summary.Name = "Clm_summary"
        Me.Clm_summary.ReadOnly = True
        Me.Clm_summary.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'clm_Englinks
        '
        Me.clm_Englinks.HeaderText = ""
        Me.clm_Englinks.Name = "clm_Englinks"
        Me.clm_Englinks.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clm_Englinks.Width = 400
        '
        'clm_englink
        '
        Me.clm_englink.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.clm_englink.HeaderText = "ภาษาอังกฤษ"
        Me.clm_englink.Name = "clm_englink"
        Me.clm_englink.ReadOnly = True
        Me.clm_englink.Visible = False
        '
        'frm_HelpVideoDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(963, 574)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.WebCaptionForm1)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_HelpVideoDemo"
        Me.Text = "สาธิตการใช้งานระบบ : ZENLANIA XBRL Application Version 3.7"
        Me.WebGradientPanel1.ResumeLayout(False)
        CType(Me.Grd_VideoDemo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents WebCaptionForm1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents Grd_VideoDemo As GenericDataGridView.GenericDataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents clm_topic As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clm_summary As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Englinks As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents clm_englink As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
