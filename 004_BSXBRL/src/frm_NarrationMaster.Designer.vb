<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_NarrationMaster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NarrationMaster))
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.txt_Narration = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_F12 = New System.Windows.Forms.RadioButton()
        Me.RadBtn_F11 = New System.Windows.Forms.RadioButton()
        Me.RadBtn_F10 = New System.Windows.Forms.RadioButton()
        Me.RadBtn_F9 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WebCaptionForm1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.RegionExtender1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.WebGradientPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.WebGradientPanel1.BorderColor = System.Drawing.Color.White
        Me.WebGradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WebGradientPanel1.Controls.Add(Me.Label4)
        Me.WebGradientPanel1.Controls.Add(Me.btn_Close)
        Me.WebGradientPanel1.Controls.Add(Me.btn_Save)
        Me.WebGradientPanel1.Controls.Add(Me.txt_Narration)
        Me.WebGradientPanel1.Controls.Add(Me.GroupBox1)
        Me.WebGradientPanel1.Controls.Add(Me.Label3)
        Me.WebGradientPanel1.Controls.Add(Me.Label2)
        Me.WebGradientPanel1.Controls.Add(Me.Label1)
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Round
        Me.WebGradientPanel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebGradientPanel1.Gradient.End = System.Drawing.Color.WhiteSmoke
        Me.WebGradientPanel1.Gradient.Start = System.Drawing.Color.Lavender
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WebGradientPanel1.Location = New System.Drawing.Point(-1, -1)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(428, 199)
        Me.WebGradientPanel1.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(402, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 16)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = ""
        '
        'btn_Close
        '
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Image = App.ImageResources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(337, 169)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(75, 23)
        Me.btn_Close.TabIndex = 10
        Me.btn_Close.Text = "          閉じる"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.BackgroundImage = CType(resources.GetObject("btn_Save.Image"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Image = App.ImageResources.save1
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.Location = New System.Drawing.Point(257, 168)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(75, 23)
        Me.btn_Save.TabIndex = 9
        Me.btn_Save.Text = "     保存"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'txt_Narration
        '
        Me.txt_Narration.Location = New System.Drawing.Point(11, 35)
        Me.txt_Narration.Multiline = True
        Me.txt_Narration.Name = "txt_Narration"
        Me.txt_Narration.Size = New System.Drawing.Size(400, 107)
        Me.txt_Narration.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadBtn_F12)
        Me.GroupBox1.Controls.Add(Me.RadBtn_F11)
        Me.GroupBox1.Controls.Add(Me.RadBtn_F10)
        Me.GroupBox1.Controls.Add(Me.RadBtn_F9)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 148)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 44)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Narrationマクロ"
        '
        'RadBtn_F12
        '
        Me.RadBtn_F12.AutoSize = True
        Me.RadBtn_F12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadBtn_F12.Location = New System.Drawing.Point(6, 11)
        Me.RadBtn_F12.Name = "RadBtn_F12"
        Me.RadBtn_F12.Size = New System.Drawing.Size(45, 24)
        Me.RadBtn_F12.TabIndex = 0
        Me.RadBtn_F12.Text = "F12"
        Me.RadBtn_F12.UseVisualStyleBackColor = True
        '
        'RadBtn_F11
        '
        Me.RadBtn_F11.AutoSize = True
        Me.RadBtn_F11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadBtn_F11.Location = New System.Drawing.Point(49, 11)
        Me.RadBtn_F11.Name = "RadBtn_F11"
        Me.RadBtn_F11.Size = New System.Drawing.Size(45, 24)
        Me.RadBtn_F11.TabIndex = 1
        Me.RadBtn_F11.Text = "F11"
        Me.RadBtn_F11.UseVisualStyleBackColor = True
        '
        'RadBtn_F10
        '
        Me.RadBtn_F10.AutoSize = True
        Me.RadBtn_F10.Checked = True
        Me.RadBtn_F10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadBtn_F10.Location = New System.Drawing.Point(92, 11)
        Me.RadBtn_F10.Name = "RadBtn_F10"
        Me.RadBtn_F10.Size = New System.Drawing.Size(45, 24)
        Me.RadBtn_F10.TabIndex = 2
        Me.RadBtn_F10.TabStop = True
        Me.RadBtn_F10.Text = "F10"
        Me.RadBtn_F10.UseVisualStyleBackColor = True
        '
        'RadBtn_F9
        '
        Me.RadBtn_F9.AutoSize = True
        Me.RadBtn_F9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadBtn_F9.Location = New System.Drawing.Point(135, 11)
        Me.RadBtn_F9.Name = "RadBtn_F9"
        Me.RadBtn_F9.Size = New System.Drawing.Size(45, 24)
        Me.RadBtn_F9.TabIndex = 3
        Me.RadBtn_F9.Text = "F9"
        Me.RadBtn_F9.UseVisualStyleBackColor = True
        Me.RadBtn_F9.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 22)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "。"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(19, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 22)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "。"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(19, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 22)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Narrationマクロ"
        '
        'WebCaptionForm1
        '
        Me.WebCaptionForm1.BackColor = System.Drawing.Color.SteelBlue
        Me.WebCaptionForm1.ControlBox = False
        Me.WebCaptionForm1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebCaptionForm1.Location = New System.Drawing.Point(-1, -1)
        Me.WebCaptionForm1.MaximizeBox = False
        Me.WebCaptionForm1.MinimizeBox = False
        Me.WebCaptionForm1.Name = "WebCaptionForm1"
        Me.WebCaptionForm1.Size = New System.Drawing.Size(428, 31)
        Me.WebCaptionForm1.TabIndex = 0
        '
        'RegionExtender1
        '
        Me.RegionExtender1.Form = Me
        Me.RegionExtender1.ShowFormAsRegion = False
        '
        'frm_NarrationMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(427, 197)
        Me.Controls.Add(Me.WebCaptionForm1)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_NarrationMaster"
        Me.Text = "Narrationマクロ"
        Me.WebGradientPanel1.ResumeLayout(False)
        Me.WebGradientPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents WebCaptionForm1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents RegionExtender1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents txt_Narration As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_F12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_F11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_F10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_F9 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
