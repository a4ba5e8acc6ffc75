<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Customization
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Customization))
        Me.WebCaptionForm1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.trv_Cstm = New System.Windows.Forms.TreeView()
        Me.WebGradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebCaptionForm1
        '
        Me.WebCaptionForm1.BackColor = System.Drawing.SystemColors.Control
        Me.WebCaptionForm1.ControlBox = False
        Me.WebCaptionForm1.Location = New System.Drawing.Point(0, 0)
        Me.WebCaptionForm1.MaximizeBox = False
        Me.WebCaptionForm1.MinimizeBox = False
        Me.WebCaptionForm1.Name = "WebCaptionForm1"
        Me.WebCaptionForm1.Size = New System.Drawing.Size(358, 33)
        Me.WebCaptionForm1.TabIndex = 0
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.WebGradientPanel1.BorderColor = System.Drawing.Color.Gray
        Me.WebGradientPanel1.ColorTransparency = 100.0!
        Me.WebGradientPanel1.Controls.Add(Me.btn_Save)
        Me.WebGradientPanel1.Controls.Add(Me.btn_Close)
        Me.WebGradientPanel1.Controls.Add(Me.trv_Cstm)
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.None
        Me.WebGradientPanel1.CurveRadius = 0
        Me.WebGradientPanel1.Gradient = CType(resources.GetObject("WebGradientPanel1.Gradient"), WebControlCS.RegionControl.GradientColor)
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WebGradientPanel1.GradientOffset = 0.0!
        Me.WebGradientPanel1.Location = New System.Drawing.Point(0, 33)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(358, 629)
        Me.WebGradientPanel1.TabIndex = 1
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(270, 599)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(77, 24)
        Me.btn_Save.TabIndex = 4
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        Me.btn_Save.Visible = False
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(187, 599)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(77, 24)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'trv_Cstm
        '
        Me.trv_Cstm.Location = New System.Drawing.Point(8, 3)
        Me.trv_Cstm.Name = "trv_Cstm"
        Me.trv_Cstm.Size = New System.Drawing.Size(339, 590)
        Me.trv_Cstm.TabIndex = 2
        '
        'frm_Customization
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(358, 662)
        Me.Controls.Add(Me.WebCaptionForm1)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frm_Customization"
        Me.Text = "Customization of Form"
        Me.WebGradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebCaptionForm1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents trv_Cstm As System.Windows.Forms.TreeView
    Friend WithEvents btn_Save As System.Windows.Forms.Button
End Class
