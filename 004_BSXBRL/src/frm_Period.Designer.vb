<Global.Microsoft.VisualBasic.CompilerServices.DesignerGeneratedAttribute()> _
Partial Class frm_Period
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Period))
        Me.WebCaptionForm1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.PanelCI = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.HyperlinkVideo = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.RadBtn_NewVersion = New System.Windows.Forms.RadioButton()
        Me.RadBtn_OldVersion = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_CI = New System.Windows.Forms.RadioButton()
        Me.WebCheckBox1 = New WebControl.WebCheckBox()
        Me.RadBtn_Indas = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.dte_end = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dte_start = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RegionExtender1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.WebGradientPanel1.SuspendLayout()
        Me.PanelCI.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebCaptionForm1
        '
        Me.WebCaptionForm1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.WebCaptionForm1.ControlBox = False
        Me.WebCaptionForm1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebCaptionForm1.Location = New System.Drawing.Point(0, 0)
        Me.WebCaptionForm1.MaximizeBox = False
        Me.WebCaptionForm1.MinimizeBox = False
        Me.WebCaptionForm1.Name = "WebCaptionForm1"
        Me.WebCaptionForm1.Size = New System.Drawing.Size(469, 20)
        Me.WebCaptionForm1.TabIndex = 0
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.WebGradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.WebGradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WebGradientPanel1.Controls.Add(Me.PanelCI)
        Me.WebGradientPanel1.Controls.Add(Me.GroupBox1)
        Me.WebGradientPanel1.Controls.Add(Me.Button2)
        Me.WebGradientPanel1.Controls.Add(Me.Button1)
        Me.WebGradientPanel1.Controls.Add(Me.dte_end)
        Me.WebGradientPanel1.Controls.Add(Me.Label2)
        Me.WebGradientPanel1.Controls.Add(Me.dte_start)
        Me.WebGradientPanel1.Controls.Add(Me.Label1)
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.None
        Me.WebGradientPanel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebGradientPanel1.Gradient.End = System.Drawing.Color.WhiteSmoke
        Me.WebGradientPanel1.Gradient.Start = System.Drawing.Color.WhiteSmoke
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WebGradientPanel1.Location = New System.Drawing.Point(0, 20)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(469, 353)
        Me.WebGradientPanel1.TabIndex = 1
        '
        'PanelCI
        '
        Me.PanelCI.Controls.Add(Me.Label5)
        Me.PanelCI.Controls.Add(Me.HyperlinkVideo)
        Me.PanelCI.Controls.Add(Me.RadBtn_NewVersion)
        Me.PanelCI.Controls.Add(Me.RadBtn_OldVersion)
        Me.PanelCI.Location = New System.Drawing.Point(21, 208)
        Me.PanelCI.Name = "PanelCI"
        Me.PanelCI.Size = New System.Drawing.Size(417, 102)
        Me.PanelCI.TabIndex = 24
        Me.PanelCI.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(4, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 13)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Cifrario di allineamento"
        '
        'HyperlinkVideo
        '
        Me.HyperlinkVideo.Appearance.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HyperlinkVideo.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.HyperlinkVideo.Appearance.Options.UseFont = True
        Me.HyperlinkVideo.Appearance.Options.UseForeColor = True
        Me.HyperlinkVideo.Location = New System.Drawing.Point(133, 62)
        Me.HyperlinkVideo.Name = "HyperlinkVideo"
        Me.HyperlinkVideo.Size = New System.Drawing.Size(20, 14)
        Me.HyperlinkVideo.TabIndex = 40
        Me.HyperlinkVideo.Text = "(?)"
        '
        'RadBtn_NewVersion
        '
        Me.RadBtn_NewVersion.AutoSize = True
        Me.RadBtn_NewVersion.Location = New System.Drawing.Point(27, 11)
        Me.RadBtn_NewVersion.Name = "RadBtn_NewVersion"
        Me.RadBtn_NewVersion.Size = New System.Drawing.Size(112, 24)
        Me.RadBtn_NewVersion.TabIndex = 12
        Me.RadBtn_NewVersion.Text = "Nuova"
        Me.RadBtn_NewVersion.UseVisualStyleBackColor = True
        '
        'RadBtn_OldVersion
        '
        Me.RadBtn_OldVersion.AutoSize = True
        Me.RadBtn_OldVersion.Location = New System.Drawing.Point(159, 11)
        Me.RadBtn_OldVersion.Name = "RadBtn_OldVersion"
        Me.RadBtn_OldVersion.Size = New System.Drawing.Size(101, 24)
        Me.RadBtn_OldVersion.TabIndex = 13
        Me.RadBtn_OldVersion.Text = "Vecchia"
        Me.RadBtn_OldVersion.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadBtn_CI)
        Me.GroupBox1.Controls.Add(Me.WebCheckBox1)
        Me.GroupBox1.Controls.Add(Me.RadBtn_Indas)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(18, 99)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(418, 104)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Schema"
        '
        'RadBtn_CI
        '
        Me.RadBtn_CI.AutoSize = True
        Me.RadBtn_CI.Checked = True
        Me.RadBtn_CI.Location = New System.Drawing.Point(9, 36)
        Me.RadBtn_CI.Name = "RadBtn_CI"
        Me.RadBtn_CI.Size = New System.Drawing.Size(192, 24)
        Me.RadBtn_CI.TabIndex = 44
        Me.RadBtn_CI.TabStop = True
        Me.RadBtn_CI.Text = "Cassa e Impegno"
        Me.RadBtn_CI.UseVisualStyleBackColor = True
        '
        'WebCheckBox1
        '
        Me.WebCheckBox1.AutoSize = True
        Me.WebCheckBox1.Location = New System.Drawing.Point(216, 69)
        Me.WebCheckBox1.Name = "WebCheckBox1"
        Me.WebCheckBox1.Size = New System.Drawing.Size(80, 24)
        Me.WebCheckBox1.TabIndex = 22
        Me.WebCheckBox1.Text = "Con Id"
        Me.WebCheckBox1.UseVisualStyleBackColor = True
        Me.WebCheckBox1.Visible = False
        '
        'RadBtn_Indas
        '
        Me.RadBtn_Indas.AutoSize = True
        Me.RadBtn_Indas.Location = New System.Drawing.Point(9, 71)
        Me.RadBtn_Indas.Name = "RadBtn_Indas"
        Me.RadBtn_Indas.Size = New System.Drawing.Size(112, 20)
        Me.RadBtn_Indas.TabIndex = 43
        Me.RadBtn_Indas.Text = "Ind.As."
        Me.RadBtn_Indas.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(220, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "In rosso documenti errati"
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(395, 324)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(27, 24)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "Esci"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(435, 324)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 24)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'dte_end
        '
        Me.dte_end.CustomFormat = "dd/MM/yyyy"
        Me.dte_end.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_end.Location = New System.Drawing.Point(77, 37)
        Me.dte_end.Name = "dte_end"
        Me.dte_end.Size = New System.Drawing.Size(101, 20)
        Me.dte_end.TabIndex = 1
        Me.dte_end.Tag = "DataFine"
        Me.dte_end.Value = New Date(2018, 1, 1, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Data Fine"
        '
        'dte_start
        '
        Me.dte_start.CustomFormat = "dd/MM/yyyy"
        Me.dte_start.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_start.Location = New System.Drawing.Point(77, 9)
        Me.dte_start.Name = "dte_start"
        Me.dte_start.Size = New System.Drawing.Size(101, 20)
        Me.dte_start.TabIndex = 0
        Me.dte_start.Tag = "DataIni"
        Me.dte_start.Value = New Date(2018, 1, 1, 0, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Data Inizio"
        '
        'RegionExtender1
        '
        Me.RegionExtender1.Form = Me
        Me.RegionExtender1.ShowFormAsRegion = True
        '
        'frm_Period
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(469, 373)
        Me.Controls.Add(Me.WebCaptionForm1)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frm_Period"
        Me.Text = "Frm_Elaborazione"
        Me.WebGradientPanel1.ResumeLayout(False)
        Me.WebGradientPanel1.PerformLayout()
        Me.PanelCI.ResumeLayout(False)
        Me.PanelCI.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents dte_end As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dte_start As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WebCaptionForm1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents RegionExtender1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_Indas As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_CI As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents WebCheckBox1 As WebControl.WebCheckBox
    Friend WithEvents PanelCI As System.Windows.Forms.Panel
    Friend WithEvents RadBtn_NewVersion As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_OldVersion As System.Windows.Forms.RadioButton
    Friend WithEvents HyperlinkVideo As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
