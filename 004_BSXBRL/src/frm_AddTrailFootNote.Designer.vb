<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddTrailFootNote
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AddTrailFootNote))
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.HtmlEditorControl1 = New Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.GradientPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.HtmlEditorControl1)
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.btn_Save)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.RoundedMoreOval
        Me.GradientPanel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.GradientPanel1.Location = New System.Drawing.Point(2, 24)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(637, 485)
        Me.GradientPanel1.TabIndex = 6
        '
        'HtmlEditorControl1
        '
        Me.HtmlEditorControl1.InnerText = Nothing
        Me.HtmlEditorControl1.Location = New System.Drawing.Point(4, 3)
        Me.HtmlEditorControl1.Name = "HtmlEditorControl1"
        Me.HtmlEditorControl1.Size = New System.Drawing.Size(629, 443)
        Me.HtmlEditorControl1.TabIndex = 0
        Me.HtmlEditorControl1.TcenSign = True
        '
        'btn_Close
        '
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.Image = My.Resources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(572, 453)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(61, 28)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close    "
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.btn_Save.BackgroundImage = CType(resources.GetObject("btn_Save.Image"), System.Drawing.Image)
        Me.btn_Save.Image = My.Resources.save1
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.Location = New System.Drawing.Point(509, 453)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(61, 28)
        Me.btn_Save.TabIndex = 2
        Me.btn_Save.Text = "Save    "
        Me.btn_Save.UseVisualStyleBackColor = False
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = False
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormCaption1.ControlBox = False
        Me.FormCaption1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormCaption1.Location = New System.Drawing.Point(2, 2)
        Me.FormCaption1.MaximizeBox = False
        Me.FormCaption1.MinimizeBox = False
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(637, 20)
        Me.FormCaption1.TabIndex = 1
        '
        'frm_AddTrailFootNote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 512)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm_AddTrailFootNote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "99999"
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents HtmlEditorControl1 As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl
End Class
