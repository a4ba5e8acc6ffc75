<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SoftwareType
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
        Me.WebCaptionForm1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.ShapeExtender = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InstalServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstalClientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_Multi = New FormContCS.vSplitButton()
        Me.btn_single = New FormContCS.vButton()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.WebGradientPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebCaptionForm1
        '
        Me.WebCaptionForm1.BackColor = System.Drawing.Color.White
        Me.WebCaptionForm1.ControlBox = False
        Me.WebCaptionForm1.Location = New System.Drawing.Point(0, 0)
        Me.WebCaptionForm1.MaximizeBox = False
        Me.WebCaptionForm1.MinimizeBox = False
        Me.WebCaptionForm1.Name = "WebCaptionForm1"
        Me.WebCaptionForm1.Size = New System.Drawing.Size(700, 30)
        Me.WebCaptionForm1.TabIndex = 0
        '
        'ShapeExtender
        '
        Me.ShapeExtender.Form = Me
        Me.ShapeExtender.ShowFormAsRegion = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstalServerToolStripMenuItem, Me.InstalClientToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(171, 48)
        '
        'InstalServerToolStripMenuItem
        '
        Me.InstalServerToolStripMenuItem.Name = "InstalServerToolStripMenuItem"
        Me.InstalServerToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.InstalServerToolStripMenuItem.Text = "Cài đặt trên 1 máy"
        '
        'InstalClientToolStripMenuItem
        '
        Me.InstalClientToolStripMenuItem.Name = "InstalClientToolStripMenuItem"
        Me.InstalClientToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.InstalClientToolStripMenuItem.Text = "Cài đặt trên nhiều máy"
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = System.Drawing.Color.White
        Me.WebGradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.WebGradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WebGradientPanel1.Controls.Add(Me.Panel1)
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.WebGradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.WebGradientPanel1.Gradient.Start = System.Drawing.Color.White
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.WebGradientPanel1.Location = New System.Drawing.Point(0, 34)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(700, 566)
        Me.WebGradientPanel1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Global.BSXBRL.My.Resources.Resources.ClientServer
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.btn_Multi)
        Me.Panel1.Controls.Add(Me.btn_single)
        Me.Panel1.Location = New System.Drawing.Point(47, 145)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 200)
        Me.Panel1.TabIndex = 0
        '
        'btn_Multi
        '
        Me.btn_Multi.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_Multi.BackColor = System.Drawing.Color.White
        Me.btn_Multi.ButtonTheme = FormContCS.CONTROLS_THEME.WINDOW7
        Me.btn_Multi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.btn_Multi.Location = New System.Drawing.Point(0, -25)
        Me.btn_Multi.Name = "btn_Multi"
        Me.btn_Multi.RoundedCorners = CType(15, Byte)
        Me.btn_Multi.ShowSplitLine = 70
        Me.btn_Multi.Size = New System.Drawing.Size(200, 120)
        Me.btn_Multi.TabIndex = 0
        Me.btn_Multi.Text = "Cài đặt trên nhiều máy"
        Me.btn_Multi.ToolTip = "Toolbar Tag"
        Me.btn_Multi.UseDefaultTextColor = True
        '
        'btn_single
        '
        Me.btn_single.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_single.BackColor = System.Drawing.Color.White
        Me.btn_single.ButtonTheme = FormContCS.CONTROLS_THEME.WINDOW7
        Me.btn_single.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.btn_single.Location = New System.Drawing.Point(0, 65)
        Me.btn_single.Name = "btn_single"
        Me.btn_single.RoundedCorners = CType(15, Byte)
        Me.btn_single.Size = New System.Drawing.Size(200, 120)
        Me.btn_single.TabIndex = 0
        Me.btn_single.Text = "Cài đặt trên một máy"
        Me.btn_single.ToolTip = "Toolbar Tag"
        Me.btn_single.UseDefaultTextColor = True
        '
        'frm_SoftwareType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 600)
        Me.Controls.Add(Me.WebCaptionForm1)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "frm_SoftwareType"
        Me.Text = "Loại hình cài đặt"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.WebGradientPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_single As FormContCS.vButton
    Friend WithEvents WebCaptionForm1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents ShapeExtender As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InstalServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstalClientToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Multi As FormContCS.vSplitButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
End Class
