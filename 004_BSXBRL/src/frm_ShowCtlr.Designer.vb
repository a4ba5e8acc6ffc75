Imports App
Imports App.ManifestDataHolder
Imports App.ManifestKeyHolder

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ShowCtlr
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
        Me.ItemCombo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_PrvYear = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_CurrYear = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GradientPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ItemCombo
        '
        Me.ItemCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ItemCombo.FormattingEnabled = True
        Me.ItemCombo.Items.AddRange(New Object() {GetString2(426296), GetString2(581498), GetString2(581505)})
        Me.ItemCombo.Location = New System.Drawing.Point(27, 122)
        Me.ItemCombo.Name = "cmb"
        Me.ItemCombo.Size = New System.Drawing.Size(383, 29)
        Me.ItemCombo.TabIndex = 1
        Me.ItemCombo.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(4, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select Value"
        '
        'DatePicker
        '
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DatePicker.Location = New System.Drawing.Point(10, 30)
        Me.DatePicker.Name = "dtp"
        Me.DatePicker.Size = New System.Drawing.Size(383, 23)
        Me.DatePicker.TabIndex = 4
        Me.DatePicker.Visible = False
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.Panel2)
        Me.GradientPanel1.Controls.Add(Me.Panel1)
        Me.GradientPanel1.Controls.Add(Me.DatePicker)
        Me.GradientPanel1.Controls.Add(Me.ItemCombo)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.NONE
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientPanel1.Font = New System.Drawing.Font("Times New Roman", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.WhiteSmoke
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(447, 143)
        Me.GradientPanel1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_PrvYear)
        Me.GroupBox1.Controls.Add(Me.txt_CurrYear)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 135)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(419, 79)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Image = ImageResources.Btn3
        Me.Button1.Font = New System.Drawing.Font(GetString2(26693), DecodeFloat(511456), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(347, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(63, 53)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 18)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Prev Year :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(8, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Current Year :"
        '
        'txt_PrvYear
        '
        Me.txt_PrvYear.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Account
        Me.txt_PrvYear.BackColor = System.Drawing.Color.White
        Me.txt_PrvYear.Backcolor1 = System.Drawing.Color.White
        Me.txt_PrvYear.ConnectToListView = False
        Me.txt_PrvYear.CustomInputTypeString = Nothing
        Me.txt_PrvYear.EnterColor = System.Drawing.Color.White
        Me.txt_PrvYear.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_PrvYear.EnterForeColor = System.Drawing.Color.Black
        Me.txt_PrvYear.ForeColor = System.Drawing.Color.Black
        Me.txt_PrvYear.HelpString = ""
        Me.txt_PrvYear.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.SimpleTextInput
        Me.txt_PrvYear.IsValidated = True
        Me.txt_PrvYear.LeaveColor = System.Drawing.Color.White
        Me.txt_PrvYear.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_PrvYear.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_PrvYear.ListView = Nothing
        Me.txt_PrvYear.Location = New System.Drawing.Point(108, 48)
        Me.txt_PrvYear.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_PrvYear.MandatoryField = True
        Me.txt_PrvYear.Max = CType(999999999999.0!, Single)
        Me.txt_PrvYear.Min = CType(-999999999999.0!, Single)
        Me.txt_PrvYear.Name = "txt_PrvYear"
        Me.txt_PrvYear.OnEnterBackMoveFocus = True
        Me.txt_PrvYear.OnLeftRightMoveFocus = True
        Me.txt_PrvYear.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.Text
        Me.txt_PrvYear.RegularExpression = Nothing
        Me.txt_PrvYear.RegularExpressionErrorMessage = Nothing
        Me.txt_PrvYear.SearchColumnIndex = 0
        Me.txt_PrvYear.ShowHelp = False
        Me.txt_PrvYear.ShowMessage = True
        Me.txt_PrvYear.Size = New System.Drawing.Size(228, 23)
        Me.txt_PrvYear.TabIndex = 3
        Me.txt_PrvYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_CurrYear
        '
        Me.txt_CurrYear.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Account
        Me.txt_CurrYear.BackColor = System.Drawing.Color.White
        Me.txt_CurrYear.Backcolor1 = System.Drawing.Color.White
        Me.txt_CurrYear.ConnectToListView = False
        Me.txt_CurrYear.CustomInputTypeString = Nothing
        Me.txt_CurrYear.EnterColor = System.Drawing.Color.White
        Me.txt_CurrYear.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_CurrYear.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CurrYear.ForeColor = System.Drawing.Color.Black
        Me.txt_CurrYear.HelpString = ""
        Me.txt_CurrYear.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.SimpleTextInput
        Me.txt_CurrYear.IsValidated = True
        Me.txt_CurrYear.LeaveColor = System.Drawing.Color.White
        Me.txt_CurrYear.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_CurrYear.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CurrYear.ListView = Nothing
        Me.txt_CurrYear.Location = New System.Drawing.Point(108, 18)
        Me.txt_CurrYear.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_CurrYear.MandatoryField = True
        Me.txt_CurrYear.Max = CType(999999999999.0!, Single)
        Me.txt_CurrYear.Min = CType(-999999999999.0!, Single)
        Me.txt_CurrYear.Name = "txt_CurrYear"
        Me.txt_CurrYear.OnEnterBackMoveFocus = True
        Me.txt_CurrYear.OnLeftRightMoveFocus = True
        Me.txt_CurrYear.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.Text
        Me.txt_CurrYear.RegularExpression = Nothing
        Me.txt_CurrYear.RegularExpressionErrorMessage = Nothing
        Me.txt_CurrYear.SearchColumnIndex = 0
        Me.txt_CurrYear.ShowHelp = False
        Me.txt_CurrYear.ShowMessage = True
        Me.txt_CurrYear.Size = New System.Drawing.Size(228, 23)
        Me.txt_CurrYear.TabIndex = 2
        Me.txt_CurrYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 214)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(447, 3)
        Me.Panel2.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(4, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = " "
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(447, 28)
        Me.Panel1.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = ImageResources.close_1
        Me.PictureBox1.Location = New System.Drawing.Point(421, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(26, 28)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'frm_ShowCtlr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(447, 217)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(GetInt(511844), GetInt(511848))
        Me.Name = "frm_ShowCtlr"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.GradientPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItemCombo As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents DatePicker As DateTimePicker
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txt_PrvYear As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CurrYear As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Button1 As Button
End Class
