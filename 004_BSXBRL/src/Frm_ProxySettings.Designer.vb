<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ProxySettings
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
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.WebTextBox2 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.WebTextBox3 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.WebTextBox4 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.WebTextBox4)
        Me.GradientPanel1.Controls.Add(Me.Label5)
        Me.GradientPanel1.Controls.Add(Me.WebTextBox3)
        Me.GradientPanel1.Controls.Add(Me.Label4)
        Me.GradientPanel1.Controls.Add(Me.Label3)
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.btn_Save)
        Me.GradientPanel1.Controls.Add(Me.WebTextBox2)
        Me.GradientPanel1.Controls.Add(Me.WebTextBox1)
        Me.GradientPanel1.Controls.Add(Me.Label2)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.None
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.AliceBlue
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.AliceBlue
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(240, 126)
        Me.GradientPanel1.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(5, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 14)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "<KEY_SPACE_INTEGRAL>"
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(128, 102)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(74, 21)
        Me.btn_Close.TabIndex = 30
        Me.btn_Close.Text = "<KEY_CLOSE>"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(47, 103)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(80, 20)
        Me.btn_Save.TabIndex = 29
        Me.btn_Save.Text = "<KEY_SAVE>"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'WebTextBox2
        '
        Me.WebTextBox2.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.WebTextBox2.Backcolor = System.Drawing.Color.White
        Me.WebTextBox2.Backcolor1 = System.Drawing.Color.White
        Me.WebTextBox2.ConnectToListView = False
        Me.WebTextBox2.CustomInputTypeString = Nothing
        Me.WebTextBox2.EnterColor = System.Drawing.Color.White
        Me.WebTextBox2.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.WebTextBox2.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox2.HelpString = ""
        Me.WebTextBox2.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TextBox
        Me.WebTextBox2.IsValidated = False
        Me.WebTextBox2.LeaveColor = System.Drawing.Color.White
        Me.WebTextBox2.LeaveFocusColor = System.Drawing.Color.White
        Me.WebTextBox2.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox2.ListView = Nothing
        Me.WebTextBox2.Location = New System.Drawing.Point(118, 4)
        Me.WebTextBox2.MandatoryColor = System.Drawing.Color.Blue
        Me.WebTextBox2.MandatoryField = False
        Me.WebTextBox2.Max = ""
        Me.WebTextBox2.MaxLength = 50
        Me.WebTextBox2.Min = ""
        Me.WebTextBox2.Name = "WebTextBox2"
        Me.WebTextBox2.OnEnterBackMoveFocus = False
        Me.WebTextBox2.OnLeftRightMoveFocus = False
        Me.WebTextBox2.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.WebTextBox2.RegularExpression = Nothing
        Me.WebTextBox2.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox2.SearchColumnIndex = 0
        Me.WebTextBox2.ShowHelp = False
        Me.WebTextBox2.ShowMessage = False
        Me.WebTextBox2.Size = New System.Drawing.Size(115, 19)
        Me.WebTextBox2.TabIndex = 28
        Me.WebTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'WebTextBox1
        '
        Me.WebTextBox1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.WebTextBox1.Backcolor = System.Drawing.Color.White
        Me.WebTextBox1.Backcolor1 = System.Drawing.Color.White
        Me.WebTextBox1.ConnectToListView = False
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = System.Drawing.Color.White
        Me.WebTextBox1.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.WebTextBox1.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TextBox
        Me.WebTextBox1.IsValidated = False
        Me.WebTextBox1.LeaveColor = System.Drawing.Color.White
        Me.WebTextBox1.LeaveFocusColor = System.Drawing.Color.White
        Me.WebTextBox1.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(118, 23)
        Me.WebTextBox1.MandatoryColor = System.Drawing.Color.Blue
        Me.WebTextBox1.MandatoryField = False
        Me.WebTextBox1.Max = ""
        Me.WebTextBox1.Min = ""
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = False
        Me.WebTextBox1.OnLeftRightMoveFocus = False
        Me.WebTextBox1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = 0
        Me.WebTextBox1.ShowHelp = False
        Me.WebTextBox1.ShowMessage = False
        Me.WebTextBox1.Size = New System.Drawing.Size(115, 19)
        Me.WebTextBox1.TabIndex = 27
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "<KEY_SERVER>"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "<KEY_PORT>"
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = False
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.AliceBlue
        Me.FormCaption1.ControlBox = False
        Me.FormCaption1.Location = New System.Drawing.Point(0, 0)
        Me.FormCaption1.MaximizeBox = False
        Me.FormCaption1.MinimizeBox = False
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(240, 23)
        Me.FormCaption1.TabIndex = 0
        '
        'WebTextBox3
        '
        Me.WebTextBox3.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.WebTextBox3.Backcolor = System.Drawing.Color.White
        Me.WebTextBox3.Backcolor1 = System.Drawing.Color.White
        Me.WebTextBox3.ConnectToListView = False
        Me.WebTextBox3.CustomInputTypeString = Nothing
        Me.WebTextBox3.EnterColor = System.Drawing.Color.White
        Me.WebTextBox3.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.WebTextBox3.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox3.HelpString = ""
        Me.WebTextBox3.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TextBox
        Me.WebTextBox3.IsValidated = False
        Me.WebTextBox3.LeaveColor = System.Drawing.Color.White
        Me.WebTextBox3.LeaveFocusColor = System.Drawing.Color.White
        Me.WebTextBox3.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox3.ListView = Nothing
        Me.WebTextBox3.Location = New System.Drawing.Point(118, 42)
        Me.WebTextBox3.MandatoryColor = System.Drawing.Color.Blue
        Me.WebTextBox3.MandatoryField = False
        Me.WebTextBox3.Max = ""
        Me.WebTextBox3.MaxLength = 50
        Me.WebTextBox3.Min = ""
        Me.WebTextBox3.Name = "WebTextBox3"
        Me.WebTextBox3.OnEnterBackMoveFocus = False
        Me.WebTextBox3.OnLeftRightMoveFocus = False
        Me.WebTextBox3.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.WebTextBox3.RegularExpression = Nothing
        Me.WebTextBox3.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox3.SearchColumnIndex = 0
        Me.WebTextBox3.ShowHelp = False
        Me.WebTextBox3.ShowMessage = False
        Me.WebTextBox3.Size = New System.Drawing.Size(115, 19)
        Me.WebTextBox3.TabIndex = 33
        Me.WebTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "<KEY_USER_NAME>"
        '
        'WebTextBox4
        '
        Me.WebTextBox4.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.WebTextBox4.Backcolor = System.Drawing.Color.White
        Me.WebTextBox4.Backcolor1 = System.Drawing.Color.White
        Me.WebTextBox4.ConnectToListView = False
        Me.WebTextBox4.CustomInputTypeString = Nothing
        Me.WebTextBox4.EnterColor = System.Drawing.Color.White
        Me.WebTextBox4.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.WebTextBox4.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox4.HelpString = ""
        Me.WebTextBox4.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TextBox
        Me.WebTextBox4.IsValidated = False
        Me.WebTextBox4.LeaveColor = System.Drawing.Color.White
        Me.WebTextBox4.LeaveFocusColor = System.Drawing.Color.White
        Me.WebTextBox4.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.WebTextBox4.ListView = Nothing
        Me.WebTextBox4.Location = New System.Drawing.Point(118, 61)
        Me.WebTextBox4.MandatoryColor = System.Drawing.Color.Blue
        Me.WebTextBox4.MandatoryField = False
        Me.WebTextBox4.Max = ""
        Me.WebTextBox4.MaxLength = 50
        Me.WebTextBox4.Min = ""
        Me.WebTextBox4.Name = "WebTextBox4"
        Me.WebTextBox4.OnEnterBackMoveFocus = False
        Me.WebTextBox4.OnLeftRightMoveFocus = False
        Me.WebTextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.WebTextBox4.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.WebTextBox4.RegularExpression = Nothing
        Me.WebTextBox4.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox4.SearchColumnIndex = 0
        Me.WebTextBox4.ShowHelp = False
        Me.WebTextBox4.ShowMessage = False
        Me.WebTextBox4.Size = New System.Drawing.Size(115, 19)
        Me.WebTextBox4.TabIndex = 35
        Me.WebTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "<KEY_PASSWORD>"
        '
        'Frm_ProxySettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 126)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Frm_ProxySettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<KEY_PROXY_SETTINGS>"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents WebTextBox2 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents WebTextBox1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents WebTextBox4 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents WebTextBox3 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
