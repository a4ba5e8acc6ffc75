Imports App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SelectTallyXml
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_SelectTallyXml))
        Dim WebCombo1_BaloonToolTip As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim WebCombo2_BaloonToolTip As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbtn_xls = New System.Windows.Forms.RadioButton
        Me.RadBtn_XML = New System.Windows.Forms.RadioButton
        Me.RadBtn_Tally = New System.Windows.Forms.RadioButton
        Me.Grp_XML = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.txt_xls = New Microsoft.Web.WebUtil.WebTextBox
        Me.btn_xls = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_MasterPath = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_TrialPath = New Microsoft.Web.WebUtil.WebTextBox
        Me.btn_BrowseMaster = New System.Windows.Forms.Button
        Me.btn_BrowseTrial = New System.Windows.Forms.Button
        Me.lbl_Msg = New System.Windows.Forms.Label
        Me.lbl_mgs2 = New System.Windows.Forms.Label
        Me.lbl_Msg2 = New System.Windows.Forms.Label
        Me.WebCombo1 = New WebControl.WebCombo
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_Import = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.WebCombo2 = New WebControl.WebCombo
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.Grp_XML.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(379, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Master Xml"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(382, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Trial Xml"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(226, 121)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Period"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbtn_xls)
        Me.GroupBox1.Controls.Add(Me.RadBtn_XML)
        Me.GroupBox1.Controls.Add(Me.RadBtn_Tally)
        Me.GroupBox1.Location = New System.Drawing.Point(229, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(362, 34)
        Me.GroupBox1.TabIndex = 43
        Me.GroupBox1.TabStop = False
        '
        'rbtn_xls
        '
        Me.rbtn_xls.AutoSize = True
        Me.rbtn_xls.Location = New System.Drawing.Point(237, 11)
        Me.rbtn_xls.Name = "rbtn_xls"
        Me.rbtn_xls.Size = New System.Drawing.Size(96, 16)
        Me.rbtn_xls.TabIndex = 50
        Me.rbtn_xls.Text = "Excel"
        Me.rbtn_xls.UseVisualStyleBackColor = False
        '
        'RadBtn_XML
        '
        Me.RadBtn_XML.AutoSize = True
        Me.RadBtn_XML.Location = New System.Drawing.Point(11, 11)
        Me.RadBtn_XML.Name = "RadBtn_XML"
        Me.RadBtn_XML.Size = New System.Drawing.Size(96, 16)
        Me.RadBtn_XML.TabIndex = 47
        Me.RadBtn_XML.Text = "XML"
        Me.RadBtn_XML.UseVisualStyleBackColor = False
        '
        'RadBtn_Tally
        '
        Me.RadBtn_Tally.AutoSize = True
        Me.RadBtn_Tally.Checked = True
        Me.RadBtn_Tally.Location = New System.Drawing.Point(123, 11)
        Me.RadBtn_Tally.Name = "RadBtn_Tally"
        Me.RadBtn_Tally.Size = New System.Drawing.Size(80, 16)
        Me.RadBtn_Tally.TabIndex = 48
        Me.RadBtn_Tally.TabStop = True
        Me.RadBtn_Tally.Text = "BSE Tally"
        Me.RadBtn_Tally.UseVisualStyleBackColor = False
        '
        'Grp_XML
        '
        Me.Grp_XML.Controls.Add(Me.CheckBox1)
        Me.Grp_XML.Controls.Add(Me.Button1)
        Me.Grp_XML.Controls.Add(Me.txt_xls)
        Me.Grp_XML.Controls.Add(Me.btn_xls)
        Me.Grp_XML.Controls.Add(Me.Label4)
        Me.Grp_XML.Controls.Add(Me.Label1)
        Me.Grp_XML.Controls.Add(Me.txt_MasterPath)
        Me.Grp_XML.Controls.Add(Me.txt_TrialPath)
        Me.Grp_XML.Controls.Add(Me.btn_BrowseMaster)
        Me.Grp_XML.Controls.Add(Me.btn_BrowseTrial)
        Me.Grp_XML.Controls.Add(Me.Label2)
        Me.Grp_XML.Location = New System.Drawing.Point(384, -31)
        Me.Grp_XML.Name = "Grp_XML"
        Me.Grp_XML.Size = New System.Drawing.Size(680, 350)
        Me.Grp_XML.TabIndex = 44
        Me.Grp_XML.TabStop = False
        '
        'Button1
        '
        Me.Button1.BackgroundImage = Global.BSXBRL.My.Resources.Resources.save1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(655, 272)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(22, 24)
        Me.Button1.TabIndex = 51
        Me.Button1.Text = ManifestDataHolder.GetString2(431711)
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'txt_xls
        '
        Me.txt_xls.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_xls.BackColor = System.Drawing.SystemColors.Window
        Me.txt_xls.Backcolor1 = System.Drawing.SystemColors.Window
        Me.txt_xls.ConnectToListView = False
        Me.txt_xls.CustomInputTypeString = Nothing
        Me.txt_xls.EnterColor = System.Drawing.SystemColors.Window
        Me.txt_xls.EnterFocusColor = System.Drawing.Color.Khaki
        Me.txt_xls.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_xls.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_xls.HelpString = ""
        Me.txt_xls.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Text
        Me.txt_xls.IsValidated = False
        Me.txt_xls.LeaveColor = System.Drawing.SystemColors.Window
        Me.txt_xls.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.txt_xls.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_xls.ListView = Nothing
        Me.txt_xls.Location = New System.Drawing.Point(499, 272)
        Me.txt_xls.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_xls.MandatoryField = False
        Me.txt_xls.Max = 0
        Me.txt_xls.Min = 0
        Me.txt_xls.Name = "txt_xls"
        Me.txt_xls.OnEnterBackMoveFocus = False
        Me.txt_xls.OnLeftRightMoveFocus = False
        Me.txt_xls.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_xls.RegularExpression = Nothing
        Me.txt_xls.RegularExpressionErrorMessage = Nothing
        Me.txt_xls.SearchColumnIndex = 0
        Me.txt_xls.ShowHelp = False
        Me.txt_xls.ShowMessage = False
        Me.txt_xls.Size = New System.Drawing.Size(152, 20)
        Me.txt_xls.TabIndex = 37
        '
        'btn_xls
        '
        Me.btn_xls.BackgroundImage = Global.BSXBRL.My.Resources.Resources.export
        Me.btn_xls.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_xls.Location = New System.Drawing.Point(654, 272)
        Me.btn_xls.Name = "btn_xls"
        Me.btn_xls.Size = New System.Drawing.Size(22, 24)
        Me.btn_xls.TabIndex = 52
        Me.btn_xls.Text = ManifestDataHolder.GetString2(431776)
        Me.btn_xls.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(449, 274)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 16)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "File"
        '
        'txt_MasterPath
        '
        Me.txt_MasterPath.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_MasterPath.BackColor = System.Drawing.SystemColors.Window
        Me.txt_MasterPath.Backcolor1 = System.Drawing.SystemColors.Window
        Me.txt_MasterPath.ConnectToListView = False
        Me.txt_MasterPath.CustomInputTypeString = Nothing
        Me.txt_MasterPath.EnterColor = System.Drawing.SystemColors.Window
        Me.txt_MasterPath.EnterFocusColor = System.Drawing.Color.Khaki
        Me.txt_MasterPath.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_MasterPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_MasterPath.HelpString = ""
        Me.txt_MasterPath.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Text
        Me.txt_MasterPath.IsValidated = False
        Me.txt_MasterPath.LeaveColor = System.Drawing.SystemColors.Window
        Me.txt_MasterPath.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.txt_MasterPath.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_MasterPath.ListView = Nothing
        Me.txt_MasterPath.Location = New System.Drawing.Point(449, 62)
        Me.txt_MasterPath.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_MasterPath.MandatoryField = False
        Me.txt_MasterPath.Max = 0
        Me.txt_MasterPath.Min = 0
        Me.txt_MasterPath.Name = "txt_MasterPath"
        Me.txt_MasterPath.OnEnterBackMoveFocus = False
        Me.txt_MasterPath.OnLeftRightMoveFocus = False
        Me.txt_MasterPath.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_MasterPath.RegularExpression = Nothing
        Me.txt_MasterPath.RegularExpressionErrorMessage = Nothing
        Me.txt_MasterPath.SearchColumnIndex = 0
        Me.txt_MasterPath.ShowHelp = False
        Me.txt_MasterPath.ShowMessage = False
        Me.txt_MasterPath.Size = New System.Drawing.Size(152, 20)
        Me.txt_MasterPath.TabIndex = 38
        '
        'txt_TrialPath
        '
        Me.txt_TrialPath.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_TrialPath.BackColor = System.Drawing.SystemColors.Window
        Me.txt_TrialPath.Backcolor1 = System.Drawing.SystemColors.Window
        Me.txt_TrialPath.ConnectToListView = False
        Me.txt_TrialPath.CustomInputTypeString = Nothing
        Me.txt_TrialPath.EnterColor = System.Drawing.SystemColors.Window
        Me.txt_TrialPath.EnterFocusColor = System.Drawing.Color.Khaki
        Me.txt_TrialPath.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_TrialPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_TrialPath.HelpString = ""
        Me.txt_TrialPath.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Text
        Me.txt_TrialPath.IsValidated = False
        Me.txt_TrialPath.LeaveColor = System.Drawing.SystemColors.Window
        Me.txt_TrialPath.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.txt_TrialPath.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_TrialPath.ListView = Nothing
        Me.txt_TrialPath.Location = New System.Drawing.Point(449, 90)
        Me.txt_TrialPath.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_TrialPath.MandatoryField = False
        Me.txt_TrialPath.Max = 0
        Me.txt_TrialPath.Min = 0
        Me.txt_TrialPath.Name = "txt_TrialPath"
        Me.txt_TrialPath.OnEnterBackMoveFocus = False
        Me.txt_TrialPath.OnLeftRightMoveFocus = False
        Me.txt_TrialPath.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_TrialPath.RegularExpression = Nothing
        Me.txt_TrialPath.RegularExpressionErrorMessage = Nothing
        Me.txt_TrialPath.SearchColumnIndex = 0
        Me.txt_TrialPath.ShowHelp = False
        Me.txt_TrialPath.ShowMessage = False
        Me.txt_TrialPath.Size = New System.Drawing.Size(152, 20)
        Me.txt_TrialPath.TabIndex = 39
        '
        'btn_BrowseMaster
        '
        Me.btn_BrowseMaster.BackgroundImage = Global.BSXBRL.My.Resources.Resources.export
        Me.btn_BrowseMaster.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_BrowseMaster.Location = New System.Drawing.Point(602, 62)
        Me.btn_BrowseMaster.Name = "btn_BrowseMaster"
        Me.btn_BrowseMaster.Size = New System.Drawing.Size(22, 24)
        Me.btn_BrowseMaster.TabIndex = 40
        Me.btn_BrowseMaster.Text = ManifestDataHolder.GetString2(431776)
        Me.btn_BrowseMaster.UseVisualStyleBackColor = False
        '
        'btn_BrowseTrial
        '
        Me.btn_BrowseTrial.BackgroundImage = Global.BSXBRL.My.Resources.Resources.export
        Me.btn_BrowseTrial.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_BrowseTrial.Location = New System.Drawing.Point(602, 90)
        Me.btn_BrowseTrial.Name = "btn_BrowseTrial"
        Me.btn_BrowseTrial.Size = New System.Drawing.Size(22, 24)
        Me.btn_BrowseTrial.TabIndex = 41
        Me.btn_BrowseTrial.Text = ManifestDataHolder.GetString2(431776)
        Me.btn_BrowseTrial.UseVisualStyleBackColor = False
        '
        'lbl_Msg
        '
        Me.lbl_Msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Msg.Location = New System.Drawing.Point(622, 92)
        Me.lbl_Msg.Name = "lbl_Msg"
        Me.lbl_Msg.Size = New System.Drawing.Size(249, 24)
        Me.lbl_Msg.TabIndex = 44
        Me.lbl_Msg.Text = resources.GetString("lbl_Msg.Text")
        '
        'lbl_mgs2
        '
        Me.lbl_mgs2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_mgs2.Location = New System.Drawing.Point(622, 117)
        Me.lbl_mgs2.Name = "lbl_mgs2"
        Me.lbl_mgs2.Size = New System.Drawing.Size(249, 24)
        Me.lbl_mgs2.TabIndex = 45
        Me.lbl_mgs2.Text = resources.GetString("lbl_mgs2.Text")
        '
        'lbl_Msg2
        '
        Me.lbl_Msg2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Msg2.Location = New System.Drawing.Point(622, 142)
        Me.lbl_Msg2.Name = "lbl_Msg2"
        Me.lbl_Msg2.Size = New System.Drawing.Size(249, 24)
        Me.lbl_Msg2.TabIndex = 49
        Me.lbl_Msg2.Text = resources.GetString("lbl_Msg2.Text")
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.SystemColors.Window
        WebCombo1_BaloonToolTip.BackColor = CType(EnumLookup.GetInt(311428), Long)
        WebCombo1_BaloonToolTip.Centered = EnumLookup.GetInt(311432) <> 0
        WebCombo1_BaloonToolTip.DelayTime = EnumLookup.GetInt(311436)
        WebCombo1_BaloonToolTip.ForeColor = CType(EnumLookup.GetInt(311440), Long)
        WebCombo1_BaloonToolTip.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.Info
        WebCombo1_BaloonToolTip.PopupOnDemand = EnumLookup.GetInt(311448) <> 0
        WebCombo1_BaloonToolTip.Style = CType(EnumLookup.GetInt(311452), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        WebCombo1_BaloonToolTip.TipFont = Nothing
        WebCombo1_BaloonToolTip.TipText = Nothing
        WebCombo1_BaloonToolTip.Title = Nothing
        WebCombo1_BaloonToolTip.VisibleTime = EnumLookup.GetInt(311456)
        Me.WebCombo1.BaloonToolTip = WebCombo1_BaloonToolTip
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.WebCombo1.EnterColor = System.Drawing.Color.Khaki
        Me.WebCombo1.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.WebCombo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.Items.AddRange(New Object() {"INR", "USD"})
        Me.WebCombo1.LeaveColor = System.Drawing.SystemColors.Window
        Me.WebCombo1.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.WebCombo1.Location = New System.Drawing.Point(229, 34)
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(80, 23)
        Me.WebCombo1.TabIndex = 72
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'btn_Close
        '
        Me.btn_Close.BackgroundImage = Global.BSXBRL.My.Resources.Resources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(548, 121)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(96, 23)
        Me.btn_Close.TabIndex = 70
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = False
        '
        'btn_Import
        '
        Me.btn_Import.BackgroundImage = Global.BSXBRL.My.Resources.Resources.Import
        Me.btn_Import.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Import.Location = New System.Drawing.Point(403, 121)
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Size = New System.Drawing.Size(96, 23)
        Me.btn_Import.TabIndex = 69
        Me.btn_Import.Text = "Import"
        Me.btn_Import.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(86, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 16)
        Me.Label5.TabIndex = 73
        Me.Label5.Text = "Import In Currency"
        '
        'WebCombo2
        '
        Me.WebCombo2.BackColor = System.Drawing.SystemColors.Window
        WebCombo2_BaloonToolTip.BackColor = CType(EnumLookup.GetInt(311584), Long)
        WebCombo2_BaloonToolTip.Centered = EnumLookup.GetInt(311588) <> 0
        WebCombo2_BaloonToolTip.DelayTime = EnumLookup.GetInt(311592)
        WebCombo2_BaloonToolTip.ForeColor = CType(EnumLookup.GetInt(311596), Long)
        WebCombo2_BaloonToolTip.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.Info
        WebCombo2_BaloonToolTip.PopupOnDemand = EnumLookup.GetInt(311604) <> 0
        WebCombo2_BaloonToolTip.Style = CType(EnumLookup.GetInt(311608), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        WebCombo2_BaloonToolTip.TipFont = Nothing
        WebCombo2_BaloonToolTip.TipText = Nothing
        WebCombo2_BaloonToolTip.Title = Nothing
        WebCombo2_BaloonToolTip.VisibleTime = EnumLookup.GetInt(311612)
        Me.WebCombo2.BaloonToolTip = WebCombo2_BaloonToolTip
        Me.WebCombo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.WebCombo2.EnterColor = System.Drawing.Color.Khaki
        Me.WebCombo2.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.WebCombo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WebCombo2.FormattingEnabled = True
        Me.WebCombo2.LeaveColor = System.Drawing.SystemColors.Window
        Me.WebCombo2.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.WebCombo2.Location = New System.Drawing.Point(203, 3)
        Me.WebCombo2.Name = "WebCombo2"
        Me.WebCombo2.Size = New System.Drawing.Size(144, 23)
        Me.WebCombo2.TabIndex = 74
        Me.WebCombo2.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", EnumLookup.DecodeFloat(311652), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(11, 105)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(138, 22)
        Me.CheckBox1.TabIndex = 86
        Me.CheckBox1.Text = "Auto REname sheets"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'frm_SelectTallyXml
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(5.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(41, 49)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Grp_XML)
        Me.Controls.Add(Me.WebCombo2)
        Me.Controls.Add(Me.WebCombo1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Import)
        Me.Controls.Add(Me.lbl_Msg2)
        Me.Controls.Add(Me.lbl_Msg)
        Me.Controls.Add(Me.lbl_mgs2)
        Me.Name = "frm_SelectTallyXml"
        Me.Text = "Import from Xml and Tally"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Grp_XML.ResumeLayout(False)
        Me.Grp_XML.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_MasterPath As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_TrialPath As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents btn_BrowseMaster As System.Windows.Forms.Button
    Friend WithEvents btn_BrowseTrial As System.Windows.Forms.Button
    Friend WithEvents btn_Import As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_XML As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_Tally As System.Windows.Forms.RadioButton
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents Grp_XML As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_xls As System.Windows.Forms.RadioButton
    Friend WithEvents txt_xls As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents btn_xls As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbl_Msg As System.Windows.Forms.Label
    Friend WithEvents lbl_mgs2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Msg2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents WebCombo2 As WebControl.WebCombo
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
