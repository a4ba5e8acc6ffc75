<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ShowMsg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ShowMsg))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_3_3 = New System.Windows.Forms.Button()
        Me.btn_3_2 = New System.Windows.Forms.Button()
        Me.btn_3_1 = New System.Windows.Forms.Button()
        Me.btn_2_2 = New System.Windows.Forms.Button()
        Me.btn_2_1 = New System.Windows.Forms.Button()
        Me.btn_1_1 = New System.Windows.Forms.Button()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(384, 44)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'btn_3_3
        '
        Me.btn_3_3.Location = New System.Drawing.Point(270, 126)
        Me.btn_3_3.Name = "btn_3_3"
        Me.btn_3_3.Size = New System.Drawing.Size(126, 23)
        Me.btn_3_3.TabIndex = 1
        Me.btn_3_3.UseVisualStyleBackColor = False
        Me.btn_3_3.Visible = False
        '
        'btn_3_2
        '
        Me.btn_3_2.AutoSize = True
        Me.btn_3_2.Location = New System.Drawing.Point(138, 126)
        Me.btn_3_2.Name = "btn_3_2"
        Me.btn_3_2.Size = New System.Drawing.Size(126, 23)
        Me.btn_3_2.TabIndex = 2
        Me.btn_3_2.UseVisualStyleBackColor = False
        Me.btn_3_2.Visible = False
        '
        'btn_3_1
        '
        Me.btn_3_1.Location = New System.Drawing.Point(6, 126)
        Me.btn_3_1.Name = "btn_3_1"
        Me.btn_3_1.Size = New System.Drawing.Size(126, 23)
        Me.btn_3_1.TabIndex = 3
        Me.btn_3_1.UseVisualStyleBackColor = False
        Me.btn_3_1.Visible = False
        '
        'btn_2_2
        '
        Me.btn_2_2.Location = New System.Drawing.Point(204, 126)
        Me.btn_2_2.Name = "btn_2_2"
        Me.btn_2_2.Size = New System.Drawing.Size(126, 23)
        Me.btn_2_2.TabIndex = 4
        Me.btn_2_2.UseVisualStyleBackColor = False
        Me.btn_2_2.Visible = False
        '
        'btn_2_1
        '
        Me.btn_2_1.Location = New System.Drawing.Point(72, 126)
        Me.btn_2_1.Name = "btn_2_1"
        Me.btn_2_1.Size = New System.Drawing.Size(126, 23)
        Me.btn_2_1.TabIndex = 5
        Me.btn_2_1.UseVisualStyleBackColor = False
        Me.btn_2_1.Visible = False
        '
        'btn_1_1
        '
        Me.btn_1_1.Location = New System.Drawing.Point(138, 126)
        Me.btn_1_1.Name = "btn_1_1"
        Me.btn_1_1.Size = New System.Drawing.Size(126, 23)
        Me.btn_1_1.TabIndex = 6
        Me.btn_1_1.UseVisualStyleBackColor = False
        Me.btn_1_1.Visible = False
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.ColorTransparency = 100.0R
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.GradientPanel1.CurveRadius = 5
        Me.GradientPanel1.Gradient = CType(resources.GetObject("GradientPanel1.Gradient"), WebControlCS.RegionControl.GradientColor)
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.GradientPanel1.GradientOffset = 1.02R
        Me.GradientPanel1.Location = New System.Drawing.Point(1, 58)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(403, 98)
        Me.GradientPanel1.TabIndex = 7
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.White
        Me.FormCaption1.ControlBox = True
        Me.FormCaption1.Location = New System.Drawing.Point(1, 1)
        Me.FormCaption1.MaximizeBox = True
        Me.FormCaption1.MinimizeBox = True
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(403, 51)
        Me.FormCaption1.TabIndex = 8
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'Frm_ShowMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(405, 157)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.btn_1_1)
        Me.Controls.Add(Me.btn_2_2)
        Me.Controls.Add(Me.btn_2_1)
        Me.Controls.Add(Me.btn_3_3)
        Me.Controls.Add(Me.btn_3_2)
        Me.Controls.Add(Me.btn_3_1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Frm_ShowMsg"
        Me.Text = "Frm_ShowMsg"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_3_3 As System.Windows.Forms.Button
    Friend WithEvents btn_3_2 As System.Windows.Forms.Button
    Friend WithEvents btn_3_1 As System.Windows.Forms.Button
    Friend WithEvents btn_2_2 As System.Windows.Forms.Button
    Friend WithEvents btn_2_1 As System.Windows.Forms.Button
    Friend WithEvents btn_1_1 As System.Windows.Forms.Button
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
End Class
