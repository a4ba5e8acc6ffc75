<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_txtblock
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
        Me.HtmlEditorControl1 = New Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HtmlEditorControl1
        '
        Me.HtmlEditorControl1.ToolBar = Nothing
        Me.HtmlEditorControl1.Location = New System.Drawing.Point(4, 4)
        Me.HtmlEditorControl1.Name = "HtmlEditorControl1"
        Me.HtmlEditorControl1.Size = New System.Drawing.Size(1111, 389)
        Me.HtmlEditorControl1.TabIndex = 0
        Me.HtmlEditorControl1.TabStop = False
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.Transparent
        Me.FormCaption1.ControlBox = False
        Me.FormCaption1.Location = New System.Drawing.Point(0, 0)
        Me.FormCaption1.MaximizeBox = False
        Me.FormCaption1.MinimizeBox = False
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(1121, 39)
        Me.FormCaption1.TabIndex = 1
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Ivory
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.HtmlEditorControl1)
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.btn_Save)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.LightGreen
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.Ivory
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(2, 40)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(1116, 429)
        Me.GradientPanel1.TabIndex = 3
        '
        'btn_Close
        '
        Me.btn_Close.Image = Global.BSXBRL.My.Resources.Resources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(521, 395)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(91, 30)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "Close  "
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.BackColor = System.Drawing.Color.Ivory
        Me.btn_Save.Image = Global.BSXBRL.My.Resources.Resources.save1
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.Location = New System.Drawing.Point(424, 395)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(91, 30)
        Me.btn_Save.TabIndex = 1
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Nothing
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'Frm_txtblock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1120, 470)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(543, 161)
        Me.MaximizeBox = False
        Me.Name = "Frm_txtblock"
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HtmlEditorControl1 As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
End Class
