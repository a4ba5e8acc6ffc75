<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_AdvanceSettings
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_AdvanceSettings))
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.grp_headerbold = New System.Windows.Forms.GroupBox()
        Me.RadBtn_Bold_No = New System.Windows.Forms.RadioButton()
        Me.RadBtn_Bold_Yes = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_Space_No = New System.Windows.Forms.RadioButton()
        Me.RadBtn_Space_Yes = New System.Windows.Forms.RadioButton()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.Grp_PageLayout = New System.Windows.Forms.GroupBox()
        Me.RadBtn_Pl_No = New System.Windows.Forms.RadioButton()
        Me.RadBtn_Pl_Yes = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Grp_AllBorder = New System.Windows.Forms.GroupBox()
        Me.RadBtn_Alb_No = New System.Windows.Forms.RadioButton()
        Me.RadBtn_Alb_Yes = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.GradientPanel1.SuspendLayout()
        Me.grp_headerbold.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Grp_PageLayout.SuspendLayout()
        Me.Grp_AllBorder.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.Transparent
        Me.FormCaption1.ControlBox = False
        Me.FormCaption1.Location = New System.Drawing.Point(0, 0)
        Me.FormCaption1.MaximizeBox = False
        Me.FormCaption1.MinimizeBox = False
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(420, 28)
        Me.FormCaption1.TabIndex = 0
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.White
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Gainsboro
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.grp_headerbold)
        Me.GradientPanel1.Controls.Add(Me.Label4)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.btn_Save)
        Me.GradientPanel1.Controls.Add(Me.Grp_PageLayout)
        Me.GradientPanel1.Controls.Add(Me.Label3)
        Me.GradientPanel1.Controls.Add(Me.Grp_AllBorder)
        Me.GradientPanel1.Controls.Add(Me.Label2)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Rounded
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.Gainsboro
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.Gainsboro
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 28)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(420, 262)
        Me.GradientPanel1.TabIndex = 1
        '
        'grp_headerbold
        '
        Me.grp_headerbold.Controls.Add(Me.RadBtn_Bold_No)
        Me.grp_headerbold.Controls.Add(Me.RadBtn_Bold_Yes)
        Me.grp_headerbold.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grp_headerbold.Location = New System.Drawing.Point(280, 110)
        Me.grp_headerbold.Name = "grp_headerbold"
        Me.grp_headerbold.Size = New System.Drawing.Size(120, 45)
        Me.grp_headerbold.TabIndex = 4
        Me.grp_headerbold.TabStop = False
        '
        'RadBtn_Bold_No
        '
        Me.RadBtn_Bold_No.AutoSize = True
        Me.RadBtn_Bold_No.Checked = True
        Me.RadBtn_Bold_No.Location = New System.Drawing.Point(65, 18)
        Me.RadBtn_Bold_No.Name = "RadBtn_Bold_No"
        Me.RadBtn_Bold_No.Size = New System.Drawing.Size(39, 17)
        Me.RadBtn_Bold_No.TabIndex = 1
        Me.RadBtn_Bold_No.TabStop = True
        Me.RadBtn_Bold_No.Text = ""
        Me.RadBtn_Bold_No.UseVisualStyleBackColor = True
        '
        'RadBtn_Bold_Yes
        '
        Me.RadBtn_Bold_Yes.AutoSize = True
        Me.RadBtn_Bold_Yes.Location = New System.Drawing.Point(10, 18)
        Me.RadBtn_Bold_Yes.Name = "RadBtn_Bold_Yes"
        Me.RadBtn_Bold_Yes.Size = New System.Drawing.Size(43, 17)
        Me.RadBtn_Bold_Yes.TabIndex = 0
        Me.RadBtn_Bold_Yes.Text = ""
        Me.RadBtn_Bold_Yes.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(15, 165)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(255, 40)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(15, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(255, 40)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = ""
        '
        'btn_Close
        '
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.BackgroundImage"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Location = New System.Drawing.Point(320, 220)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(80, 28)
        Me.btn_Close.TabIndex = 9
        Me.btn_Close.Text = ""
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadBtn_Space_No)
        Me.GroupBox1.Controls.Add(Me.RadBtn_Space_Yes)
        Me.GroupBox1.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(280, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(120, 45)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'RadBtn_Space_No
        '
        Me.RadBtn_Space_No.AutoSize = True
        Me.RadBtn_Space_No.Checked = True
        Me.RadBtn_Space_No.Location = New System.Drawing.Point(65, 18)
        Me.RadBtn_Space_No.Name = "RadBtn_Space_No"
        Me.RadBtn_Space_No.Size = New System.Drawing.Size(39, 17)
        Me.RadBtn_Space_No.TabIndex = 1
        Me.RadBtn_Space_No.TabStop = True
        Me.RadBtn_Space_No.Text = ""
        Me.RadBtn_Space_No.UseVisualStyleBackColor = True
        '
        'RadBtn_Space_Yes
        '
        Me.RadBtn_Space_Yes.AutoSize = True
        Me.RadBtn_Space_Yes.Location = New System.Drawing.Point(10, 18)
        Me.RadBtn_Space_Yes.Name = "RadBtn_Space_Yes"
        Me.RadBtn_Space_Yes.Size = New System.Drawing.Size(43, 17)
        Me.RadBtn_Space_Yes.TabIndex = 0
        Me.RadBtn_Space_Yes.Text = ""
        Me.RadBtn_Space_Yes.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.BackgroundImage = CType(resources.GetObject("btn_Save.BackgroundImage"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Location = New System.Drawing.Point(230, 220)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(80, 28)
        Me.btn_Save.TabIndex = 8
        Me.btn_Save.Text = ""
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'Grp_PageLayout
        '
        Me.Grp_PageLayout.Controls.Add(Me.RadBtn_Pl_No)
        Me.Grp_PageLayout.Controls.Add(Me.RadBtn_Pl_Yes)
        Me.Grp_PageLayout.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grp_PageLayout.Location = New System.Drawing.Point(280, 60)
        Me.Grp_PageLayout.Name = "Grp_PageLayout"
        Me.Grp_PageLayout.Size = New System.Drawing.Size(120, 45)
        Me.Grp_PageLayout.TabIndex = 2
        Me.Grp_PageLayout.TabStop = False
        '
        'RadBtn_Pl_No
        '
        Me.RadBtn_Pl_No.AutoSize = True
        Me.RadBtn_Pl_No.Checked = True
        Me.RadBtn_Pl_No.Location = New System.Drawing.Point(65, 18)
        Me.RadBtn_Pl_No.Name = "RadBtn_Pl_No"
        Me.RadBtn_Pl_No.Size = New System.Drawing.Size(39, 17)
        Me.RadBtn_Pl_No.TabIndex = 1
        Me.RadBtn_Pl_No.TabStop = True
        Me.RadBtn_Pl_No.Text = ""
        Me.RadBtn_Pl_No.UseVisualStyleBackColor = True
        '
        'RadBtn_Pl_Yes
        '
        Me.RadBtn_Pl_Yes.AutoSize = True
        Me.RadBtn_Pl_Yes.Location = New System.Drawing.Point(10, 18)
        Me.RadBtn_Pl_Yes.Name = "RadBtn_Pl_Yes"
        Me.RadBtn_Pl_Yes.Size = New System.Drawing.Size(43, 17)
        Me.RadBtn_Pl_Yes.TabIndex = 0
        Me.RadBtn_Pl_Yes.Text = ""
        Me.RadBtn_Pl_Yes.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(15, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(255, 40)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = ""
        '
        'Grp_AllBorder
        '
        Me.Grp_AllBorder.Controls.Add(Me.RadBtn_Alb_No)
        Me.Grp_AllBorder.Controls.Add(Me.RadBtn_Alb_Yes)
        Me.Grp_AllBorder.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grp_AllBorder.Location = New System.Drawing.Point(280, 10)
        Me.Grp_AllBorder.Name = "Grp_AllBorder"
        Me.Grp_AllBorder.Size = New System.Drawing.Size(120, 45)
        Me.Grp_AllBorder.TabIndex = 0
        Me.Grp_AllBorder.TabStop = False
        '
        'RadBtn_Alb_No
        '
        Me.RadBtn_Alb_No.AutoSize = True
        Me.RadBtn_Alb_No.Checked = True
        Me.RadBtn_Alb_No.Location = New System.Drawing.Point(65, 18)
        Me.RadBtn_Alb_No.Name = "RadBtn_Alb_No"
        Me.RadBtn_Alb_No.Size = New System.Drawing.Size(39, 17)
        Me.RadBtn_Alb_No.TabIndex = 1
        Me.RadBtn_Alb_No.TabStop = True
        Me.RadBtn_Alb_No.Text = ""
        Me.RadBtn_Alb_No.UseVisualStyleBackColor = True
        '
        'RadBtn_Alb_Yes
        '
        Me.RadBtn_Alb_Yes.AutoSize = True
        Me.RadBtn_Alb_Yes.Location = New System.Drawing.Point(10, 18)
        Me.RadBtn_Alb_Yes.Name = "RadBtn_Alb_Yes"
        Me.RadBtn_Alb_Yes.Size = New System.Drawing.Size(43, 17)
        Me.RadBtn_Alb_Yes.TabIndex = 0
        Me.RadBtn_Alb_Yes.Text = ""
        Me.RadBtn_Alb_Yes.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(15, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(255, 40)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = ""
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'Frm_AdvanceSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(420, 290)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "Frm_AdvanceSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.GradientPanel1.ResumeLayout(False)
        Me.grp_headerbold.ResumeLayout(False)
        Me.grp_headerbold.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Grp_PageLayout.ResumeLayout(False)
        Me.Grp_PageLayout.PerformLayout()
        Me.Grp_AllBorder.ResumeLayout(False)
        Me.Grp_AllBorder.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents Grp_PageLayout As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_Pl_No As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_Pl_Yes As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Grp_AllBorder As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_Alb_No As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_Alb_Yes As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grp_headerbold As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_Bold_No As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_Bold_Yes As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_Space_No As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_Space_Yes As System.Windows.Forms.RadioButton
End Class
