Partial Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim WebControlCS1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebControlCS2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebControlCS3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebControlCS4 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebControlCS5 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_CompanyMas))
        Dim WebControlCS6 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebControlCS7 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebControlCS8 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim WebControlCS9 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.Label8 = New WebControl.WebLable()
        Me.Label10 = New WebControl.WebLable()
        Me.Label9 = New WebControl.WebLable()
        Me.Label14 = New WebControl.WebLable()
        Me.Label12 = New WebControl.WebLable()
        Me.Label13 = New WebControl.WebLable()
        Me.Label26 = New WebControl.WebLable()
        Me.Label25 = New WebControl.WebLable()
        Me.Label24 = New WebControl.WebLable()
        Me.Label23 = New WebControl.WebLable()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControl1 = New WebControl.WebTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txt_mcapassword = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_McaUserid = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label44 = New WebControl.WebLable()
        Me.Label45 = New WebControl.WebLable()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cmb_TypeOfIncomeStatement = New WebControl.WebCombo()
        Me.Label56 = New WebControl.WebLable()
        Me.Label54 = New WebControl.WebLable()
        Me.cmb_TypeOfBalanceSheet = New WebControl.WebCombo()
        Me.Chk_YrOfOp = New WebControl.WebCheckbox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rbtn_SCno = New WebControl.WebRadiobutton()
        Me.rbtn_SCyes = New WebControl.WebRadiobutton()
        Me.Label34 = New WebControl.WebLable()
        Me.che_SubsidiaryAvail = New WebControl.WebCheckbox()
        Me.cmb_comptype = New WebControl.WebCombo()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbtn_RPno = New WebControl.WebRadiobutton()
        Me.Label27 = New WebControl.WebLable()
        Me.rbtn_RPyes = New WebControl.WebRadiobutton()
        Me.Label21 = New WebControl.WebLable()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.rbtn_holdingno = New WebControl.WebRadiobutton()
        Me.rbn_holdingyes = New WebControl.WebRadiobutton()
        Me.Label22 = New WebControl.WebLable()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label41 = New WebControl.WebLable()
        Me.Label40 = New WebControl.WebLable()
        Me.cmb_NatureOfReport = New WebControl.WebCombo()
        Me.cmb_TypeOfCashFlow = New WebControl.WebCombo()
        Me.Label53 = New WebControl.WebLable()
        Me.Label55 = New WebControl.WebLable()
        Me.btn_close = New WebControl.WebButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New WebControl.WebLable()
        Me.Label39 = New WebControl.WebLable()
        Me.cmb_state = New WebControl.WebCombo()
        Me.cmb_country = New WebControl.WebCombo()
        Me.Label2 = New WebControl.WebLable()
        Me.txt_AddLine1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label11 = New WebControl.WebLable()
        Me.Label7 = New WebControl.WebLable()
        Me.txt_AddLine2 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_PinCode = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label4 = New WebControl.WebLable()
        Me.txt_City = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label6 = New WebControl.WebLable()
        Me.txt_District = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label3 = New WebControl.WebLable()
        Me.Label5 = New WebControl.WebLable()
        Me.Label20 = New WebControl.WebLable()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label37 = New WebControl.WebLable()
        Me.Label36 = New WebControl.WebLable()
        Me.Label35 = New WebControl.WebLable()
        Me.Label33 = New WebControl.WebLable()
        Me.Label32 = New WebControl.WebLable()
        Me.Label31 = New WebControl.WebLable()
        Me.Label30 = New WebControl.WebLable()
        Me.Label29 = New WebControl.WebLable()
        Me.Label28 = New WebControl.WebLable()
        Me.txt_displayname = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_CompanyPAN = New Microsoft.Web.WebUtil.WebTextBox()
        Me.btn_prefill = New WebControl.WebButton()
        Me.Label18 = New WebControl.WebLable()
        Me.txt_Confirm = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label17 = New WebControl.WebLable()
        Me.txt_Password = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label57 = New WebControl.WebLable()
        Me.Label16 = New WebControl.WebLable()
        Me.txt_Login = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label15 = New WebControl.WebLable()
        Me.txt_CIN = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label1 = New WebControl.WebLable()
        Me.txt_Name = New Microsoft.Web.WebUtil.WebTextBox()
        Me.btn_Save = New WebControl.WebButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txt_paidup = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_authorized = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label43 = New WebControl.WebLable()
        Me.Label38 = New WebControl.WebLable()
        Me.Label19 = New WebControl.WebLable()
        Me.cmb_listedcom = New WebControl.WebCombo()
        Me.txt_EqNo = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_PrefNo = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_EqNominal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_EqTotal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_PrefNominal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_PrefTotal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.cmb_HCCountry = New WebControl.WebCombo()
        Me.txt_HCCIN = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_HCName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_HCSection = New Microsoft.Web.WebUtil.WebTextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GradientPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.BasePath = ""
        Me.Label8.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label8.BlinkFontColor = System.Drawing.Color.Red
        Me.Label8.ConnectToListView = False
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.DefaultValue = ""
        Me.Label8.Font = Nothing
        Me.Label8.Location = New System.Drawing.Point(9, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 17)
        Me.Label8.TabIndex = 2000013
        Me.Label8.TabStop = True
        Me.Label8.Tag = ""
        Me.Label8.Text = "List Of Locations:"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.BasePath = ""
        Me.Label10.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label10.BlinkFontColor = System.Drawing.Color.Red
        Me.Label10.ConnectToListView = False
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.DefaultValue = ""
        Me.Label10.Font = Nothing
        Me.Label10.Location = New System.Drawing.Point(12, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 17)
        Me.Label10.TabIndex = 2000020
        Me.Label10.TabStop = True
        Me.Label10.Tag = ""
        Me.Label10.Text = "Type Of Income:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.BasePath = ""
        Me.Label9.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label9.BlinkFontColor = System.Drawing.Color.Red
        Me.Label9.ConnectToListView = False
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.DefaultValue = ""
        Me.Label9.Font = Nothing
        Me.Label9.Location = New System.Drawing.Point(10, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(115, 17)
        Me.Label9.TabIndex = 2000024
        Me.Label9.TabStop = True
        Me.Label9.Tag = ""
        Me.Label9.Text = "Type Of Balance Sheet"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BasePath = ""
        Me.Label14.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label14.BlinkFontColor = System.Drawing.Color.Red
        Me.Label14.ConnectToListView = False
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.DefaultValue = ""
        Me.Label14.Font = Nothing
        Me.Label14.Location = New System.Drawing.Point(209, 181)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(153, 17)
        Me.Label14.TabIndex = 2000026
        Me.Label14.TabStop = True
        Me.Label14.Tag = ""
        Me.Label14.Text = "Number Of Chart Accounts:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.BasePath = ""
        Me.Label12.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label12.BlinkFontColor = System.Drawing.Color.Red
        Me.Label12.ConnectToListView = False
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.DefaultValue = ""
        Me.Label12.Font = Nothing
        Me.Label12.Location = New System.Drawing.Point(12, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 17)
        Me.Label12.TabIndex = 2000027
        Me.Label12.TabStop = True
        Me.Label12.Tag = ""
        Me.Label12.Text = "Holding Company"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.BasePath = ""
        Me.Label13.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label13.BlinkFontColor = System.Drawing.Color.Red
        Me.Label13.ConnectToListView = False
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.DefaultValue = ""
        Me.Label13.Font = Nothing
        Me.Label13.Location = New System.Drawing.Point(11, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 17)
        Me.Label13.TabIndex = 2000029
        Me.Label13.TabStop = True
        Me.Label13.Tag = ""
        Me.Label13.Text = "Related Party:"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.BasePath = ""
        Me.Label26.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label26.BlinkFontColor = System.Drawing.Color.Red
        Me.Label26.ConnectToListView = False
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.DefaultValue = ""
        Me.Label26.Font = Nothing
        Me.Label26.Location = New System.Drawing.Point(22, 17)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(78, 17)
        Me.Label26.TabIndex = 2000031
        Me.Label26.TabStop = True
        Me.Label26.Tag = ""
        Me.Label26.Text = "Paid up Capital:"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.BasePath = ""
        Me.Label25.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label25.BlinkFontColor = System.Drawing.Color.Red
        Me.Label25.ConnectToListView = False
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.DefaultValue = ""
        Me.Label25.Font = Nothing
        Me.Label25.Location = New System.Drawing.Point(355, 30)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(57, 17)
        Me.Label25.TabIndex = 2000035
        Me.Label25.TabStop = True
        Me.Label25.Tag = ""
        Me.Label25.Text = "Nominal"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.BasePath = ""
        Me.Label24.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label24.BlinkFontColor = System.Drawing.Color.Red
        Me.Label24.ConnectToListView = False
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.DefaultValue = ""
        Me.Label24.Font = Nothing
        Me.Label24.Location = New System.Drawing.Point(251, 33)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(28, 17)
        Me.Label24.TabIndex = 2000036
        Me.Label24.TabStop = True
        Me.Label24.Tag = ""
        Me.Label24.Text = "No."
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.BasePath = ""
        Me.Label23.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label23.BlinkFontColor = System.Drawing.Color.Red
        Me.Label23.ConnectToListView = False
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.DefaultValue = ""
        Me.Label23.Font = Nothing
        Me.Label23.Location = New System.Drawing.Point(3, 31)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(86, 30)
        Me.Label23.TabIndex = 2000022
        Me.Label23.TabStop = True
        Me.Label23.Tag = ""
        Me.Label23.Text = "Listed in recognised stock exchange (R):"
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Controls.Add(Me.TableLayoutPanel1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.AllCorners
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.Transparent
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.Transparent
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(255, 505)
        Me.GradientPanel1.TabIndex = 0
        Me.GradientPanel1.Text = "GradientPanel1"
        Me.GradientPanel1.Title = Nothing
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label19, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmb_listedcom, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Font = Nothing
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(255, 505)
        Me.TableLayoutPanel1.TabIndex = 34
        Me.TableLayoutPanel1.Text = "TableLayoutPanel1"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(255, 472)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.Tag = "1"
        Me.TabControl1.Text = "General"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.Chk_YrOfOp)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.che_SubsidiaryAvail)
        Me.TabPage1.Controls.Add(Me.cmb_comptype)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.GroupBox10)
        Me.TabPage1.Controls.Add(Me.btn_close)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.btn_Save)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(247, 446)
        Me.TabPage1.TabIndex = 2000016
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.txt_mcapassword)
        Me.GroupBox8.Controls.Add(Me.txt_McaUserid)
        Me.GroupBox8.Controls.Add(Me.Label44)
        Me.GroupBox8.Controls.Add(Me.Label45)
        Me.GroupBox8.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(12, 235)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox8.Size = New System.Drawing.Size(226, 84)
        Me.GroupBox8.TabIndex = 2000019
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Tag = "General"
        '
        'txt_mcapassword
        '
        Me.txt_mcapassword.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_mcapassword.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_mcapassword.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_mcapassword.ConnectToListView = False
        Me.txt_mcapassword.CustomInputTypeString = Nothing
        Me.txt_mcapassword.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_mcapassword.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_mcapassword.EnterForeColor = System.Drawing.Color.Black
        Me.txt_mcapassword.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_mcapassword.ForeColor = System.Drawing.Color.Black
        Me.txt_mcapassword.HelpString = ""
        Me.txt_mcapassword.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_mcapassword.IsValidated = False
        Me.txt_mcapassword.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_mcapassword.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_mcapassword.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_mcapassword.ListView = Nothing
        Me.txt_mcapassword.Location = New System.Drawing.Point(94, 51)
        Me.txt_mcapassword.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_mcapassword.MandatoryField = False
        Me.txt_mcapassword.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_mcapassword.Max = CType(0, Long)
        Me.txt_mcapassword.Min = CType(0, Long)
        Me.txt_mcapassword.Name = "txt_mcapassword"
        Me.txt_mcapassword.OnEnterBackMoveFocus = False
        Me.txt_mcapassword.OnLeftRightMoveFocus = False
        Me.txt_mcapassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txt_mcapassword.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_mcapassword.RegularExpression = Nothing
        Me.txt_mcapassword.RegularExpressionErrorMessage = Nothing
        Me.txt_mcapassword.SearchColumnIndex = 0
        Me.txt_mcapassword.ShowHelp = False
        Me.txt_mcapassword.ShowMessage = False
        Me.txt_mcapassword.Size = New System.Drawing.Size(125, 20)
        Me.txt_mcapassword.TabIndex = 1
        '
        'txt_McaUserid
        '
        Me.txt_McaUserid.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_McaUserid.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_McaUserid.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_McaUserid.ConnectToListView = False
        Me.txt_McaUserid.CustomInputTypeString = Nothing
        Me.txt_McaUserid.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_McaUserid.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_McaUserid.EnterForeColor = System.Drawing.Color.Black
        Me.txt_McaUserid.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_McaUserid.ForeColor = System.Drawing.Color.Black
        Me.txt_McaUserid.HelpString = ""
        Me.txt_McaUserid.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_McaUserid.IsValidated = False
        Me.txt_McaUserid.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_McaUserid.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_McaUserid.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_McaUserid.ListView = Nothing
        Me.txt_McaUserid.Location = New System.Drawing.Point(94, 14)
        Me.txt_McaUserid.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_McaUserid.MandatoryField = False
        Me.txt_McaUserid.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_McaUserid.Max = CType(0, Long)
        Me.txt_McaUserid.Min = CType(0, Long)
        Me.txt_McaUserid.Name = "txt_McaUserid"
        Me.txt_McaUserid.OnEnterBackMoveFocus = False
        Me.txt_McaUserid.OnLeftRightMoveFocus = False
        Me.txt_McaUserid.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_McaUserid.RegularExpression = Nothing
        Me.txt_McaUserid.RegularExpressionErrorMessage = Nothing
        Me.txt_McaUserid.SearchColumnIndex = 0
        Me.txt_McaUserid.ShowHelp = False
        Me.txt_McaUserid.ShowMessage = False
        Me.txt_McaUserid.Size = New System.Drawing.Size(125, 20)
        Me.txt_McaUserid.TabIndex = 0
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.BasePath = ""
        Me.Label44.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label44.BlinkFontColor = System.Drawing.Color.Red
        Me.Label44.ConnectToListView = False
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.DefaultValue = ""
        Me.Label44.Font = Nothing
        Me.Label44.Location = New System.Drawing.Point(9, 53)
        Me.Label44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 17)
        Me.Label44.TabIndex = 2000019
        Me.Label44.TabStop = True
        Me.Label44.Tag = ""
        Me.Label44.Text = "Password"
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.BasePath = ""
        Me.Label45.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label45.BlinkFontColor = System.Drawing.Color.Red
        Me.Label45.ConnectToListView = False
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.DefaultValue = ""
        Me.Label45.Font = Nothing
        Me.Label45.Location = New System.Drawing.Point(9, 17)
        Me.Label45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(83, 17)
        Me.Label45.TabIndex = 2000018
        Me.Label45.TabStop = True
        Me.Label45.Tag = ""
        Me.Label45.Text = "MCA User ID "
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.cmb_TypeOfIncomeStatement)
        Me.GroupBox5.Controls.Add(Me.Label56)
        Me.GroupBox5.Controls.Add(Me.Label54)
        Me.GroupBox5.Controls.Add(Me.cmb_TypeOfBalanceSheet)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 126)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox5.Size = New System.Drawing.Size(229, 39)
        Me.GroupBox5.TabIndex = 2000023
        Me.GroupBox5.TabStop = False
        '
        'cmb_TypeOfIncomeStatement
        '
        Me.cmb_TypeOfIncomeStatement.BackColor = System.Drawing.Color.Cornsilk
        WebControlCS1.TipFont = Nothing
        WebControlCS1.TipText = Nothing
        WebControlCS1.Title = Nothing
        Me.cmb_TypeOfIncomeStatement.BaloonToolTip = WebControlCS1
        Me.cmb_TypeOfIncomeStatement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TypeOfIncomeStatement.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.cmb_TypeOfIncomeStatement.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_TypeOfIncomeStatement.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_TypeOfIncomeStatement.ForeColor = System.Drawing.Color.Black
        Me.cmb_TypeOfIncomeStatement.IsValidated = False
        Me.cmb_TypeOfIncomeStatement.ListShowStarting = 0
        Me.cmb_TypeOfIncomeStatement.Items.AddRange(New Object() {"", "Standalone statement of profit and loss"})
        Me.cmb_TypeOfIncomeStatement.LeaveColor = System.Drawing.Color.Cornsilk
        Me.cmb_TypeOfIncomeStatement.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_TypeOfIncomeStatement.Location = New System.Drawing.Point(113, 15)
        Me.cmb_TypeOfIncomeStatement.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmb_TypeOfIncomeStatement.Name = "cmb_TypeOfIncomeStatement"
        Me.cmb_TypeOfIncomeStatement.OnLeftRightMoveFocus = False
        Me.cmb_TypeOfIncomeStatement.Size = New System.Drawing.Size(112, 21)
        Me.cmb_TypeOfIncomeStatement.TabIndex = 49
        Me.cmb_TypeOfIncomeStatement.Text = Nothing
        Me.cmb_TypeOfIncomeStatement.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.BasePath = ""
        Me.Label56.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label56.BlinkFontColor = System.Drawing.Color.Red
        Me.Label56.ConnectToListView = False
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.DefaultValue = ""
        Me.Label56.Font = Nothing
        Me.Label56.Location = New System.Drawing.Point(6, 18)
        Me.Label56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(92, 17)
        Me.Label56.TabIndex = 2000021
        Me.Label56.TabStop = True
        Me.Label56.Tag = ""
        Me.Label56.Text = "Income Statement"
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.BasePath = ""
        Me.Label54.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label54.BlinkFontColor = System.Drawing.Color.Red
        Me.Label54.ConnectToListView = False
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.DefaultValue = ""
        Me.Label54.Font = Nothing
        Me.Label54.Location = New System.Drawing.Point(8, 33)
        Me.Label54.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(89, 17)
        Me.Label54.TabIndex = 2000022
        Me.Label54.TabStop = True
        Me.Label54.Tag = ""
        Me.Label54.Text = "Balance sheet"
        '
        'cmb_TypeOfBalanceSheet
        '
        Me.cmb_TypeOfBalanceSheet.BackColor = System.Drawing.Color.Cornsilk
        WebControlCS2.TipFont = Nothing
        WebControlCS2.TipText = Nothing
        WebControlCS2.Title = Nothing
        Me.cmb_TypeOfBalanceSheet.BaloonToolTip = WebControlCS2
        Me.cmb_TypeOfBalanceSheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TypeOfBalanceSheet.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.cmb_TypeOfBalanceSheet.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_TypeOfBalanceSheet.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_TypeOfBalanceSheet.ForeColor = System.Drawing.Color.Black
        Me.cmb_TypeOfBalanceSheet.IsValidated = False
        Me.cmb_TypeOfBalanceSheet.ListShowStarting = 0
        Me.cmb_TypeOfBalanceSheet.Items.AddRange(New Object() {"", "Standalone balance sheet"})
        Me.cmb_TypeOfBalanceSheet.LeaveColor = System.Drawing.Color.Cornsilk
        Me.cmb_TypeOfBalanceSheet.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_TypeOfBalanceSheet.Location = New System.Drawing.Point(113, 30)
        Me.cmb_TypeOfBalanceSheet.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmb_TypeOfBalanceSheet.Name = "cmb_TypeOfBalanceSheet"
        Me.cmb_TypeOfBalanceSheet.OnLeftRightMoveFocus = False
        Me.cmb_TypeOfBalanceSheet.Size = New System.Drawing.Size(112, 21)
        Me.cmb_TypeOfBalanceSheet.TabIndex = 50
        Me.cmb_TypeOfBalanceSheet.Text = Nothing
        Me.cmb_TypeOfBalanceSheet.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'Chk_YrOfOp
        '
        Me.Chk_YrOfOp.BackColor = System.Drawing.Color.Transparent
        Me.Chk_YrOfOp.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_YrOfOp.Location = New System.Drawing.Point(11, 178)
        Me.Chk_YrOfOp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Chk_YrOfOp.Name = "Chk_YrOfOp"
        Me.Chk_YrOfOp.Size = New System.Drawing.Size(194, 20)
        Me.Chk_YrOfOp.TabIndex = 5
        Me.Chk_YrOfOp.Tag = "Is Branch"
        Me.Chk_YrOfOp.Text = "Year of Commencement of Operation ?"
        Me.Chk_YrOfOp.Text_399 = 8986
        Me.Chk_YrOfOp.Value = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.rbtn_SCno)
        Me.GroupBox4.Controls.Add(Me.rbtn_SCyes)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 449)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox4.Size = New System.Drawing.Size(352, 46)
        Me.GroupBox4.TabIndex = 2000021
        Me.GroupBox4.TabStop = False
        '
        'rbtn_SCno
        '
        Me.rbtn_SCno.Checked = True
        Me.rbtn_SCno.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn_SCno.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_SCno.ForeColor = System.Drawing.Color.Black
        Me.rbtn_SCno.Location = New System.Drawing.Point(226, 24)
        Me.rbtn_SCno.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.rbtn_SCno.Name = "rbtn_SCno"
        Me.rbtn_SCno.OnLeftRightMoveFocus = False
        Me.rbtn_SCno.OptionValue1 = False
        Me.rbtn_SCno.SavedValue = False
        Me.rbtn_SCno.Size = New System.Drawing.Size(115, 18)
        Me.rbtn_SCno.TabIndex = 5
        Me.rbtn_SCno.TabStop = True
        Me.rbtn_SCno.Tag = "Is Branch"
        Me.rbtn_SCno.Text = "Subsidiary In   India"
        Me.rbtn_SCno.Text_399 = 8761
        '
        'rbtn_SCyes
        '
        Me.rbtn_SCyes.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn_SCyes.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_SCyes.ForeColor = System.Drawing.Color.Black
        Me.rbtn_SCyes.Location = New System.Drawing.Point(4, 24)
        Me.rbtn_SCyes.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.rbtn_SCyes.Name = "rbtn_SCyes"
        Me.rbtn_SCyes.OnLeftRightMoveFocus = False
        Me.rbtn_SCyes.OptionValue1 = False
        Me.rbtn_SCyes.SavedValue = False
        Me.rbtn_SCyes.Size = New System.Drawing.Size(84, 18)
        Me.rbtn_SCyes.TabIndex = 4
        Me.rbtn_SCyes.Tag = "Is Branch"
        Me.rbtn_SCyes.Text = "Applicable"
        Me.rbtn_SCyes.Text_399 = 8782
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.BasePath = ""
        Me.Label34.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label34.BlinkFontColor = System.Drawing.Color.Red
        Me.Label34.ConnectToListView = False
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.DefaultValue = ""
        Me.Label34.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(8, 10)
        Me.Label34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(116, 17)
        Me.Label34.TabIndex = 2000006
        Me.Label34.TabStop = True
        Me.Label34.Tag = ""
        Me.Label34.Text = "Subsidiary Pradesh"
        '
        'che_SubsidiaryAvail
        '
        Me.che_SubsidiaryAvail.BackColor = System.Drawing.Color.Transparent
        Me.che_SubsidiaryAvail.Cursor = System.Windows.Forms.Cursors.Default
        Me.che_SubsidiaryAvail.Location = New System.Drawing.Point(11, 425)
        Me.che_SubsidiaryAvail.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.che_SubsidiaryAvail.Name = "che_SubsidiaryAvail"
        Me.che_SubsidiaryAvail.Size = New System.Drawing.Size(108, 20)
        Me.che_SubsidiaryAvail.TabIndex = 1
        Me.che_SubsidiaryAvail.Tag = "IS Defferent Cce"
        Me.che_SubsidiaryAvail.Text = "Subsidiary Present"
        Me.che_SubsidiaryAvail.Text_399 = 8778
        Me.che_SubsidiaryAvail.Value = False
        Me.che_SubsidiaryAvail.Visible = False
        '
        'cmb_comptype
        '
        Me.cmb_comptype.BackColor = System.Drawing.Color.Cornsilk
        WebControlCS3.TipFont = Nothing
        WebControlCS3.TipText = Nothing
        WebControlCS3.Title = Nothing
        Me.cmb_comptype.BaloonToolTip = WebControlCS3
        Me.cmb_comptype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_comptype.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.cmb_comptype.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_comptype.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_comptype.ForeColor = System.Drawing.Color.Black
        Me.cmb_comptype.IsValidated = False
        Me.cmb_comptype.ListShowStarting = 0
        Me.cmb_comptype.Items.AddRange(New Object() {"", "Statutory In Cce National Parliament"})
        Me.cmb_comptype.LeaveColor = System.Drawing.Color.Cornsilk
        Me.cmb_comptype.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_comptype.Location = New System.Drawing.Point(138, 401)
        Me.cmb_comptype.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmb_comptype.Name = "cmb_comptype"
        Me.cmb_comptype.OnLeftRightMoveFocus = False
        Me.cmb_comptype.Size = New System.Drawing.Size(223, 21)
        Me.cmb_comptype.TabIndex = 37
        Me.cmb_comptype.Text = Nothing
        Me.cmb_comptype.Text_Align = WebControl.WebCombo.MText_Align.Left
        Me.cmb_comptype.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.rbtn_RPno)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.rbtn_RPyes)
        Me.GroupBox1.Location = New System.Drawing.Point(248, 281)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox1.Size = New System.Drawing.Size(162, 25)
        Me.GroupBox1.TabIndex = 3011
        Me.GroupBox1.TabStop = False
        '
        'rbtn_RPno
        '
        Me.rbtn_RPno.Checked = True
        Me.rbtn_RPno.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn_RPno.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_RPno.ForeColor = System.Drawing.Color.Black
        Me.rbtn_RPno.Location = New System.Drawing.Point(76, 10)
        Me.rbtn_RPno.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.rbtn_RPno.Name = "rbtn_RPno"
        Me.rbtn_RPno.OnLeftRightMoveFocus = False
        Me.rbtn_RPno.OptionValue1 = False
        Me.rbtn_RPno.SavedValue = False
        Me.rbtn_RPno.Size = New System.Drawing.Size(65, 18)
        Me.rbtn_RPno.TabIndex = 8
        Me.rbtn_RPno.TabStop = True
        Me.rbtn_RPno.Tag = "Is Branch"
        Me.rbtn_RPno.Text = "No"
        Me.rbtn_RPno.Text_399 = 4456
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.BasePath = ""
        Me.Label27.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label27.BlinkFontColor = System.Drawing.Color.Red
        Me.Label27.ConnectToListView = False
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.DefaultValue = ""
        Me.Label27.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(8, 8)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(66, 17)
        Me.Label27.TabIndex = 2000007
        Me.Label27.TabStop = True
        Me.Label27.Tag = ""
        Me.Label27.Text = "Is Related"
        '
        'rbtn_RPyes
        '
        Me.rbtn_RPyes.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn_RPyes.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_RPyes.ForeColor = System.Drawing.Color.Black
        Me.rbtn_RPyes.Location = New System.Drawing.Point(95, 10)
        Me.rbtn_RPyes.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.rbtn_RPyes.Name = "rbtn_RPyes"
        Me.rbtn_RPyes.OnLeftRightMoveFocus = False
        Me.rbtn_RPyes.OptionValue1 = False
        Me.rbtn_RPyes.SavedValue = False
        Me.rbtn_RPyes.Size = New System.Drawing.Size(62, 18)
        Me.rbtn_RPyes.TabIndex = 7
        Me.rbtn_RPyes.Tag = "Is Branch"
        Me.rbtn_RPyes.Text = "Yes"
        Me.rbtn_RPyes.Text_399 = 8782
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.BasePath = ""
        Me.Label21.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label21.BlinkFontColor = System.Drawing.Color.Red
        Me.Label21.ConnectToListView = False
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.DefaultValue = ""
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(9, 283)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(59, 17)
        Me.Label21.TabIndex = 2000028
        Me.Label21.TabStop = True
        Me.Label21.Tag = ""
        Me.Label21.Text = "Is Related"
        Me.Label21.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.rbtn_holdingno)
        Me.GroupBox7.Controls.Add(Me.rbn_holdingyes)
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.GroupBox7.Location = New System.Drawing.Point(254, 70)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox7.Size = New System.Drawing.Size(155, 25)
        Me.GroupBox7.TabIndex = 2000026
        Me.GroupBox7.TabStop = False
        '
        'rbtn_holdingno
        '
        Me.rbtn_holdingno.Checked = True
        Me.rbtn_holdingno.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn_holdingno.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_holdingno.ForeColor = System.Drawing.Color.Black
        Me.rbtn_holdingno.Location = New System.Drawing.Point(73, 10)
        Me.rbtn_holdingno.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.rbtn_holdingno.Name = "rbtn_holdingno"
        Me.rbtn_holdingno.OnLeftRightMoveFocus = False
        Me.rbtn_holdingno.OptionValue1 = False
        Me.rbtn_holdingno.SavedValue = False
        Me.rbtn_holdingno.Size = New System.Drawing.Size(61, 18)
        Me.rbtn_holdingno.TabIndex = 3
        Me.rbtn_holdingno.TabStop = True
        Me.rbtn_holdingno.Tag = "Is Branch"
        Me.rbtn_holdingno.Text = "No"
        Me.rbtn_holdingno.Text_399 = 4456
        '
        'rbn_holdingyes
        '
        Me.rbn_holdingyes.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbn_holdingyes.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbn_holdingyes.ForeColor = System.Drawing.Color.Black
        Me.rbn_holdingyes.Location = New System.Drawing.Point(90, 10)
        Me.rbn_holdingyes.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.rbn_holdingyes.Name = "rbn_holdingyes"
        Me.rbn_holdingyes.OnLeftRightMoveFocus = False
        Me.rbn_holdingyes.OptionValue1 = False
        Me.rbn_holdingyes.SavedValue = False
        Me.rbn_holdingyes.Size = New System.Drawing.Size(62, 18)
        Me.rbn_holdingyes.TabIndex = 2
        Me.rbn_holdingyes.Tag = "Is Branch"
        Me.rbn_holdingyes.Text = "Yes"
        Me.rbn_holdingyes.Text_399 = 8782
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.BasePath = ""
        Me.Label22.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label22.BlinkFontColor = System.Drawing.Color.Red
        Me.Label22.ConnectToListView = False
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.DefaultValue = ""
        Me.Label22.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(6, 8)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 17)
        Me.Label22.TabIndex = 2000007
        Me.Label22.TabStop = True
        Me.Label22.Tag = ""
        Me.Label22.Text = "Is Holding"
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox10.Controls.Add(Me.Label41)
        Me.GroupBox10.Controls.Add(Me.Label40)
        Me.GroupBox10.Controls.Add(Me.cmb_NatureOfReport)
        Me.GroupBox10.Controls.Add(Me.cmb_TypeOfCashFlow)
        Me.GroupBox10.Controls.Add(Me.Label53)
        Me.GroupBox10.Controls.Add(Me.Label55)
        Me.GroupBox10.Location = New System.Drawing.Point(11, 330)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox10.Size = New System.Drawing.Size(229, 64)
        Me.GroupBox10.TabIndex = 2000024
        Me.GroupBox10.TabStop = False
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.BasePath = ""
        Me.Label41.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label41.BlinkFontColor = System.Drawing.Color.Red
        Me.Label41.ConnectToListView = False
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.DefaultValue = ""
        Me.Label41.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(5, 40)
        Me.Label41.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(84, 21)
        Me.Label41.TabIndex = 2000023
        Me.Label41.TabStop = True
        Me.Label41.Tag = ""
        Me.Label41.Text = "Type Of Cash Flow"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.BasePath = ""
        Me.Label40.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label40.BlinkFontColor = System.Drawing.Color.Red
        Me.Label40.ConnectToListView = False
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.DefaultValue = ""
        Me.Label40.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(5, 15)
        Me.Label40.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(84, 21)
        Me.Label40.TabIndex = 2000021
        Me.Label40.TabStop = True
        Me.Label40.Tag = ""
        Me.Label40.Text = "Nature of Report"
        '
        'cmb_NatureOfReport
        '
        Me.cmb_NatureOfReport.BackColor = System.Drawing.Color.Cornsilk
        WebControlCS4.TipFont = Nothing
        WebControlCS4.TipText = Nothing
        WebControlCS4.Title = Nothing
        Me.cmb_NatureOfReport.BaloonToolTip = WebControlCS4
        Me.cmb_NatureOfReport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_NatureOfReport.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.cmb_NatureOfReport.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_NatureOfReport.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_NatureOfReport.ForeColor = System.Drawing.Color.Black
        Me.cmb_NatureOfReport.IsValidated = False
        Me.cmb_NatureOfReport.ListShowStarting = 0
        Me.cmb_NatureOfReport.Items.AddRange(New Object() {"", "Standalone"})
        Me.cmb_NatureOfReport.LeaveColor = System.Drawing.Color.Cornsilk
        Me.cmb_NatureOfReport.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_NatureOfReport.Location = New System.Drawing.Point(113, 12)
        Me.cmb_NatureOfReport.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmb_NatureOfReport.Name = "cmb_NatureOfReport"
        Me.cmb_NatureOfReport.OnLeftRightMoveFocus = False
        Me.cmb_NatureOfReport.Size = New System.Drawing.Size(112, 21)
        Me.cmb_NatureOfReport.TabIndex = 51
        Me.cmb_NatureOfReport.Text = Nothing
        Me.cmb_NatureOfReport.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'cmb_TypeOfCashFlow
        '
        Me.cmb_TypeOfCashFlow.BackColor = System.Drawing.Color.Cornsilk
        WebControlCS5.TipFont = Nothing
        WebControlCS5.TipText = Nothing
        WebControlCS5.Title = Nothing
        Me.cmb_TypeOfCashFlow.BaloonToolTip = WebControlCS5
        Me.cmb_TypeOfCashFlow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TypeOfCashFlow.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.cmb_TypeOfCashFlow.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_TypeOfCashFlow.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_TypeOfCashFlow.ForeColor = System.Drawing.Color.Black
        Me.cmb_TypeOfCashFlow.IsValidated = False
        Me.cmb_TypeOfCashFlow.LeaveColor = System.Drawing.Color.Cornsilk
        Me.cmb_TypeOfCashFlow.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_TypeOfCashFlow.Location = New System.Drawing.Point(113, 40)
        Me.cmb_TypeOfCashFlow.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmb_TypeOfCashFlow.Name = "cmb_TypeOfCashFlow"
        Me.cmb_TypeOfCashFlow.OnLeftRightMoveFocus = False
        Me.cmb_TypeOfCashFlow.Size = New System.Drawing.Size(112, 21)
        Me.cmb_TypeOfCashFlow.TabIndex = 52
        Me.cmb_TypeOfCashFlow.Text = Nothing
        Me.cmb_TypeOfCashFlow.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.BasePath = ""
        Me.Label53.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label53.BlinkFontColor = System.Drawing.Color.Red
        Me.Label53.ConnectToListView = False
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.DefaultValue = ""
        Me.Label53.Font = Nothing
        Me.Label53.Location = New System.Drawing.Point(6, 17)
        Me.Label53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(12, 17)
        Me.Label53.TabIndex = 2000026
        Me.Label53.TabStop = True
        Me.Label53.Tag = ""
        Me.Label53.Text = ":"
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.BasePath = ""
        Me.Label55.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label55.BlinkFontColor = System.Drawing.Color.Red
        Me.Label55.ConnectToListView = False
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.DefaultValue = ""
        Me.Label55.Font = Nothing
        Me.Label55.Location = New System.Drawing.Point(6, 43)
        Me.Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(12, 17)
        Me.Label55.TabIndex = 2000027
        Me.Label55.TabStop = True
        Me.Label55.Tag = ""
        Me.Label55.Text = ":"
        '
        'btn_close
        '
        Me.btn_close.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btn_close.BackgroundImage = CType(resources.GetObject("btn_close.BackgroundImage"), System.Drawing.Image)
        Me.btn_close.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.Image = Global.BSXBRL.My.Resources.Resources.close_2
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(440, 415)
        Me.btn_close.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.OnDisableImage = Nothing
        Me.btn_close.Size = New System.Drawing.Size(103, 31)
        Me.btn_close.TabIndex = 38
        Me.btn_close.Text = "&Close"
        Me.btn_close.Text_399 = 1002
        Me.btn_close.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label42)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.cmb_state)
        Me.GroupBox2.Controls.Add(Me.cmb_country)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txt_AddLine1)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txt_AddLine2)
        Me.GroupBox2.Controls.Add(Me.txt_PinCode)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txt_City)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txt_District)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 487)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox2.Size = New System.Drawing.Size(231, 187)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Tag = "Address"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.BasePath = ""
        Me.Label42.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label42.BlinkFontColor = System.Drawing.Color.Red
        Me.Label42.ConnectToListView = False
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.DefaultValue = ""
        Me.Label42.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(9, 101)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(76, 17)
        Me.Label42.TabIndex = 2000018
        Me.Label42.TabStop = True
        Me.Label42.Tag = ""
        Me.Label42.Text = "State"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.BasePath = ""
        Me.Label39.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label39.BlinkFontColor = System.Drawing.Color.Red
        Me.Label39.ConnectToListView = False
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.DefaultValue = ""
        Me.Label39.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(9, 121)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(76, 17)
        Me.Label39.TabIndex = 2000019
        Me.Label39.TabStop = True
        Me.Label39.Tag = ""
        Me.Label39.Text = "Country"
        '
        'cmb_state
        '
        Me.cmb_state.BackColor = System.Drawing.Color.Cornsilk
        WebControlCS6.TipFont = Nothing
        WebControlCS6.TipText = Nothing
        WebControlCS6.Title = Nothing
        Me.cmb_state.BaloonToolTip = WebControlCS6
        Me.cmb_state.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.cmb_state.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_state.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_state.ForeColor = System.Drawing.Color.Black
        Me.cmb_state.IsValidated = False
        Me.cmb_state.ListShowStarting = 0
        Me.cmb_state.LeaveColor = System.Drawing.Color.Cornsilk
        Me.cmb_state.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_state.Location = New System.Drawing.Point(111, 98)
        Me.cmb_state.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmb_state.Name = "cmb_state"
        Me.cmb_state.OnLeftRightMoveFocus = False
        Me.cmb_state.Size = New System.Drawing.Size(112, 21)
        Me.cmb_state.TabIndex = 31
        Me.cmb_state.Text = Nothing
        Me.cmb_state.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'cmb_country
        '
        Me.cmb_country.BackColor = System.Drawing.Color.Cornsilk
        WebControlCS7.TipFont = Nothing
        WebControlCS7.TipText = Nothing
        WebControlCS7.Title = Nothing
        Me.cmb_country.BaloonToolTip = WebControlCS7
        Me.cmb_country.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_country.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.cmb_country.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_country.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_country.ForeColor = System.Drawing.Color.Black
        Me.cmb_country.IsValidated = False
        Me.cmb_country.LeaveColor = System.Drawing.Color.Cornsilk
        Me.cmb_country.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_country.Location = New System.Drawing.Point(111, 122)
        Me.cmb_country.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmb_country.Name = "cmb_country"
        Me.cmb_country.OnLeftRightMoveFocus = False
        Me.cmb_country.Size = New System.Drawing.Size(112, 21)
        Me.cmb_country.TabIndex = 31
        Me.cmb_country.Text = Nothing
        Me.cmb_country.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BasePath = ""
        Me.Label2.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label2.BlinkFontColor = System.Drawing.Color.Red
        Me.Label2.ConnectToListView = False
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.DefaultValue = ""
        Me.Label2.Font = Nothing
        Me.Label2.Location = New System.Drawing.Point(9, 16)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 17)
        Me.Label2.TabIndex = 2000020
        Me.Label2.TabStop = True
        Me.Label2.Tag = ""
        Me.Label2.Text = "Address Line"
        '
        'txt_AddLine1
        '
        Me.txt_AddLine1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_AddLine1.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_AddLine1.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_AddLine1.ConnectToListView = False
        Me.txt_AddLine1.CustomInputTypeString = Nothing
        Me.txt_AddLine1.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_AddLine1.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_AddLine1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AddLine1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AddLine1.ForeColor = System.Drawing.Color.Black
        Me.txt_AddLine1.HelpString = ""
        Me.txt_AddLine1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_AddLine1.IsValidated = False
        Me.txt_AddLine1.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_AddLine1.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_AddLine1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AddLine1.ListView = Nothing
        Me.txt_AddLine1.Location = New System.Drawing.Point(111, 13)
        Me.txt_AddLine1.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_AddLine1.MandatoryField = False
        Me.txt_AddLine1.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_AddLine1.Max = CType(0, Long)
        Me.txt_AddLine1.Min = CType(0, Long)
        Me.txt_AddLine1.Name = "txt_AddLine1"
        Me.txt_AddLine1.OnEnterBackMoveFocus = False
        Me.txt_AddLine1.OnLeftRightMoveFocus = False
        Me.txt_AddLine1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_AddLine1.RegularExpression = Nothing
        Me.txt_AddLine1.RegularExpressionErrorMessage = Nothing
        Me.txt_AddLine1.SearchColumnIndex = 0
        Me.txt_AddLine1.ShowHelp = False
        Me.txt_AddLine1.ShowMessage = False
        Me.txt_AddLine1.Size = New System.Drawing.Size(112, 20)
        Me.txt_AddLine1.TabIndex = 27
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.BasePath = ""
        Me.Label11.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label11.BlinkFontColor = System.Drawing.Color.Red
        Me.Label11.ConnectToListView = False
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.DefaultValue = ""
        Me.Label11.Font = Nothing
        Me.Label11.Location = New System.Drawing.Point(9, 34)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 17)
        Me.Label11.TabIndex = 2000024
        Me.Label11.TabStop = True
        Me.Label11.Tag = ""
        Me.Label11.Text = "Address Line2"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.BasePath = ""
        Me.Label7.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label7.BlinkFontColor = System.Drawing.Color.Red
        Me.Label7.ConnectToListView = False
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.DefaultValue = ""
        Me.Label7.Font = Nothing
        Me.Label7.Location = New System.Drawing.Point(9, 68)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 17)
        Me.Label7.TabIndex = 2000022
        Me.Label7.TabStop = True
        Me.Label7.Tag = ""
        Me.Label7.Text = "Village/Town"
        '
        'txt_AddLine2
        '
        Me.txt_AddLine2.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_AddLine2.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_AddLine2.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_AddLine2.ConnectToListView = False
        Me.txt_AddLine2.CustomInputTypeString = Nothing
        Me.txt_AddLine2.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_AddLine2.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_AddLine2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AddLine2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AddLine2.ForeColor = System.Drawing.Color.Black
        Me.txt_AddLine2.HelpString = ""
        Me.txt_AddLine2.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_AddLine2.IsValidated = False
        Me.txt_AddLine2.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_AddLine2.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_AddLine2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AddLine2.ListView = Nothing
        Me.txt_AddLine2.Location = New System.Drawing.Point(111, 31)
        Me.txt_AddLine2.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_AddLine2.MandatoryField = False
        Me.txt_AddLine2.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_AddLine2.Max = CType(0, Long)
        Me.txt_AddLine2.Min = CType(0, Long)
        Me.txt_AddLine2.Name = "txt_AddLine2"
        Me.txt_AddLine2.OnEnterBackMoveFocus = False
        Me.txt_AddLine2.OnLeftRightMoveFocus = False
        Me.txt_AddLine2.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_AddLine2.RegularExpression = Nothing
        Me.txt_AddLine2.RegularExpressionErrorMessage = Nothing
        Me.txt_AddLine2.SearchColumnIndex = 0
        Me.txt_AddLine2.ShowHelp = False
        Me.txt_AddLine2.ShowMessage = False
        Me.txt_AddLine2.Size = New System.Drawing.Size(112, 20)
        Me.txt_AddLine2.TabIndex = 28
        '
        'txt_PinCode
        '
        Me.txt_PinCode.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_PinCode.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_PinCode.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_PinCode.ConnectToListView = False
        Me.txt_PinCode.CustomInputTypeString = Nothing
        Me.txt_PinCode.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_PinCode.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_PinCode.EnterForeColor = System.Drawing.Color.Black
        Me.txt_PinCode.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PinCode.ForeColor = System.Drawing.Color.Black
        Me.txt_PinCode.HelpString = ""
        Me.txt_PinCode.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_PinCode.IsValidated = False
        Me.txt_PinCode.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_PinCode.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_PinCode.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_PinCode.ListView = Nothing
        Me.txt_PinCode.Location = New System.Drawing.Point(111, 142)
        Me.txt_PinCode.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_PinCode.MandatoryField = False
        Me.txt_PinCode.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_PinCode.Max = CType(0, Long)
        Me.txt_PinCode.MaxLength = 6
        Me.txt_PinCode.Min = CType(0, Long)
        Me.txt_PinCode.Name = "txt_PinCode"
        Me.txt_PinCode.OnEnterBackMoveFocus = False
        Me.txt_PinCode.OnLeftRightMoveFocus = False
        Me.txt_PinCode.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_PinCode.RegularExpression = Nothing
        Me.txt_PinCode.RegularExpressionErrorMessage = Nothing
        Me.txt_PinCode.SearchColumnIndex = 0
        Me.txt_PinCode.ShowHelp = False
        Me.txt_PinCode.ShowMessage = False
        Me.txt_PinCode.Size = New System.Drawing.Size(112, 20)
        Me.txt_PinCode.TabIndex = 33
        Me.txt_PinCode.Text_ = Nothing
        Me.txt_PinCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BasePath = ""
        Me.Label4.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label4.BlinkFontColor = System.Drawing.Color.Red
        Me.Label4.ConnectToListView = False
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.DefaultValue = ""
        Me.Label4.Font = Nothing
        Me.Label4.Location = New System.Drawing.Point(8, 145)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 17)
        Me.Label4.TabIndex = 2000023
        Me.Label4.TabStop = True
        Me.Label4.Tag = ""
        Me.Label4.Text = "Pin Code"
        '
        'txt_City
        '
        Me.txt_City.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_City.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_City.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_City.ConnectToListView = False
        Me.txt_City.CustomInputTypeString = Nothing
        Me.txt_City.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_City.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_City.EnterForeColor = System.Drawing.Color.Black
        Me.txt_City.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_City.ForeColor = System.Drawing.Color.Black
        Me.txt_City.HelpString = ""
        Me.txt_City.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_City.IsValidated = False
        Me.txt_City.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_City.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_City.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_City.ListView = Nothing
        Me.txt_City.Location = New System.Drawing.Point(111, 78)
        Me.txt_City.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_City.MandatoryField = False
        Me.txt_City.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_City.Max = CType(0, Long)
        Me.txt_City.Min = CType(0, Long)
        Me.txt_City.Name = "txt_City"
        Me.txt_City.OnEnterBackMoveFocus = False
        Me.txt_City.OnLeftRightMoveFocus = False
        Me.txt_City.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_City.RegularExpression = Nothing
        Me.txt_City.RegularExpressionErrorMessage = Nothing
        Me.txt_City.SearchColumnIndex = 0
        Me.txt_City.ShowHelp = False
        Me.txt_City.ShowMessage = False
        Me.txt_City.Size = New System.Drawing.Size(112, 20)
        Me.txt_City.TabIndex = 30
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BasePath = ""
        Me.Label6.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label6.BlinkFontColor = System.Drawing.Color.Red
        Me.Label6.ConnectToListView = False
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.DefaultValue = ""
        Me.Label6.Font = Nothing
        Me.Label6.Location = New System.Drawing.Point(8, 85)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 17)
        Me.Label6.TabIndex = 2000026
        Me.Label6.TabStop = True
        Me.Label6.Tag = ""
        Me.Label6.Text = "City/Block"
        '
        'txt_District
        '
        Me.txt_District.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_District.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_District.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_District.ConnectToListView = False
        Me.txt_District.CustomInputTypeString = Nothing
        Me.txt_District.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_District.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_District.EnterForeColor = System.Drawing.Color.Black
        Me.txt_District.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_District.ForeColor = System.Drawing.Color.Black
        Me.txt_District.HelpString = ""
        Me.txt_District.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_District.IsValidated = False
        Me.txt_District.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_District.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_District.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_District.ListView = Nothing
        Me.txt_District.Location = New System.Drawing.Point(111, 55)
        Me.txt_District.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_District.MandatoryField = False
        Me.txt_District.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_District.Max = CType(0, Long)
        Me.txt_District.Min = CType(0, Long)
        Me.txt_District.Name = "txt_District"
        Me.txt_District.OnEnterBackMoveFocus = False
        Me.txt_District.OnLeftRightMoveFocus = False
        Me.txt_District.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_District.RegularExpression = Nothing
        Me.txt_District.RegularExpressionErrorMessage = Nothing
        Me.txt_District.SearchColumnIndex = 0
        Me.txt_District.ShowHelp = False
        Me.txt_District.ShowMessage = False
        Me.txt_District.Size = New System.Drawing.Size(112, 20)
        Me.txt_District.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.BasePath = ""
        Me.Label3.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label3.BlinkFontColor = System.Drawing.Color.Red
        Me.Label3.ConnectToListView = False
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.DefaultValue = ""
        Me.Label3.Font = Nothing
        Me.Label3.Location = New System.Drawing.Point(8, 58)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 17)
        Me.Label3.TabIndex = 2000025
        Me.Label3.TabStop = True
        Me.Label3.Tag = ""
        Me.Label3.Text = "District"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.BasePath = ""
        Me.Label5.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label5.BlinkFontColor = System.Drawing.Color.Red
        Me.Label5.ConnectToListView = False
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.DefaultValue = ""
        Me.Label5.Font = Nothing
        Me.Label5.Location = New System.Drawing.Point(8, 18)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 17)
        Me.Label5.TabIndex = 2000021
        Me.Label5.TabStop = True
        Me.Label5.Tag = ""
        Me.Label5.Text = "Address"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.BasePath = ""
        Me.Label20.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label20.BlinkFontColor = System.Drawing.Color.Red
        Me.Label20.ConnectToListView = False
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.DefaultValue = ""
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(254, 101)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 17)
        Me.Label20.TabIndex = 2000011
        Me.Label20.TabStop = True
        Me.Label20.Tag = ""
        Me.Label20.Text = "Confirmed On"
        Me.Label20.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.Label37)
        Me.GroupBox3.Controls.Add(Me.Label36)
        Me.GroupBox3.Controls.Add(Me.Label35)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.txt_displayname)
        Me.GroupBox3.Controls.Add(Me.txt_CompanyPAN)
        Me.GroupBox3.Controls.Add(Me.btn_prefill)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.txt_Confirm)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.txt_Password)
        Me.GroupBox3.Controls.Add(Me.Label57)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.txt_Login)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.txt_CIN)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txt_Name)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(9, 679)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox3.Size = New System.Drawing.Size(236, 186)
        Me.GroupBox3.TabIndex = 40
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Tag = "Login Details"
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.BasePath = ""
        Me.Label37.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label37.BlinkFontColor = System.Drawing.Color.Red
        Me.Label37.ConnectToListView = False
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.DefaultValue = ""
        Me.Label37.Font = Nothing
        Me.Label37.Location = New System.Drawing.Point(3, 75)
        Me.Label37.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(8, 17)
        Me.Label37.TabIndex = 2000026
        Me.Label37.TabStop = True
        Me.Label37.Tag = ""
        Me.Label37.Text = ":"
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.BasePath = ""
        Me.Label36.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label36.BlinkFontColor = System.Drawing.Color.Red
        Me.Label36.ConnectToListView = False
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.DefaultValue = ""
        Me.Label36.Font = Nothing
        Me.Label36.Location = New System.Drawing.Point(3, 124)
        Me.Label36.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(8, 17)
        Me.Label36.TabIndex = 2000029
        Me.Label36.TabStop = True
        Me.Label36.Tag = ""
        Me.Label36.Text = ":"
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.BasePath = ""
        Me.Label35.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label35.BlinkFontColor = System.Drawing.Color.Red
        Me.Label35.ConnectToListView = False
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.DefaultValue = ""
        Me.Label35.Font = Nothing
        Me.Label35.Location = New System.Drawing.Point(3, 107)
        Me.Label35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(8, 17)
        Me.Label35.TabIndex = 2000028
        Me.Label35.TabStop = True
        Me.Label35.Tag = ""
        Me.Label35.Text = ":"
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.BasePath = ""
        Me.Label33.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label33.BlinkFontColor = System.Drawing.Color.Red
        Me.Label33.ConnectToListView = False
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.DefaultValue = ""
        Me.Label33.Font = Nothing
        Me.Label33.Location = New System.Drawing.Point(3, 43)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(8, 17)
        Me.Label33.TabIndex = 2000030
        Me.Label33.TabStop = True
        Me.Label33.Tag = ""
        Me.Label33.Text = ":"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.BasePath = ""
        Me.Label32.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label32.BlinkFontColor = System.Drawing.Color.Red
        Me.Label32.ConnectToListView = False
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.DefaultValue = ""
        Me.Label32.Font = Nothing
        Me.Label32.Location = New System.Drawing.Point(3, 15)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(8, 17)
        Me.Label32.TabIndex = 2000020
        Me.Label32.TabStop = True
        Me.Label32.Tag = ""
        Me.Label32.Text = ":"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.BasePath = ""
        Me.Label31.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label31.BlinkFontColor = System.Drawing.Color.Red
        Me.Label31.ConnectToListView = False
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.DefaultValue = ""
        Me.Label31.Font = Nothing
        Me.Label31.Location = New System.Drawing.Point(3, 138)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(8, 17)
        Me.Label31.TabIndex = 2000031
        Me.Label31.TabStop = True
        Me.Label31.Tag = ""
        Me.Label31.Text = ":"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.BasePath = ""
        Me.Label30.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label30.BlinkFontColor = System.Drawing.Color.Red
        Me.Label30.ConnectToListView = False
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.DefaultValue = ""
        Me.Label30.Font = Nothing
        Me.Label30.Location = New System.Drawing.Point(3, 91)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(8, 17)
        Me.Label30.TabIndex = 2000027
        Me.Label30.TabStop = True
        Me.Label30.Tag = ""
        Me.Label30.Text = ":"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.BasePath = ""
        Me.Label29.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label29.BlinkFontColor = System.Drawing.Color.Red
        Me.Label29.ConnectToListView = False
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.DefaultValue = ""
        Me.Label29.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(9, 158)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(103, 17)
        Me.Label29.TabIndex = 2000021
        Me.Label29.TabStop = True
        Me.Label29.Tag = ""
        Me.Label29.Text = "Type Of Company"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.BasePath = ""
        Me.Label28.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label28.BlinkFontColor = System.Drawing.Color.Red
        Me.Label28.ConnectToListView = False
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.DefaultValue = ""
        Me.Label28.Font = Nothing
        Me.Label28.Location = New System.Drawing.Point(98, 157)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(8, 17)
        Me.Label28.TabIndex = 2000029
        Me.Label28.TabStop = True
        Me.Label28.Tag = ""
        Me.Label28.Text = ":"
        '
        'txt_displayname
        '
        Me.txt_displayname.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_displayname.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_displayname.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_displayname.ConnectToListView = False
        Me.txt_displayname.CustomInputTypeString = Nothing
        Me.txt_displayname.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_displayname.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_displayname.EnterForeColor = System.Drawing.Color.Black
        Me.txt_displayname.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_displayname.ForeColor = System.Drawing.Color.Black
        Me.txt_displayname.HelpString = ""
        Me.txt_displayname.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_displayname.IsValidated = False
        Me.txt_displayname.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_displayname.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_displayname.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_displayname.ListView = Nothing
        Me.txt_displayname.Location = New System.Drawing.Point(113, 40)
        Me.txt_displayname.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_displayname.MandatoryField = False
        Me.txt_displayname.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_displayname.Max = CType(0, Long)
        Me.txt_displayname.Min = CType(0, Long)
        Me.txt_displayname.Name = "txt_displayname"
        Me.txt_displayname.OnEnterBackMoveFocus = False
        Me.txt_displayname.OnLeftRightMoveFocus = False
        Me.txt_displayname.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_displayname.RegularExpression = Nothing
        Me.txt_displayname.RegularExpressionErrorMessage = Nothing
        Me.txt_displayname.SearchColumnIndex = 0
        Me.txt_displayname.ShowHelp = False
        Me.txt_displayname.ShowMessage = False
        Me.txt_displayname.Size = New System.Drawing.Size(112, 20)
        Me.txt_displayname.TabIndex = 13
        '
        'txt_CompanyPAN
        '
        Me.txt_CompanyPAN.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_CompanyPAN.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_CompanyPAN.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_CompanyPAN.ConnectToListView = False
        Me.txt_CompanyPAN.CustomInputTypeString = Nothing
        Me.txt_CompanyPAN.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_CompanyPAN.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_CompanyPAN.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CompanyPAN.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CompanyPAN.ForeColor = System.Drawing.Color.Black
        Me.txt_CompanyPAN.HelpString = ""
        Me.txt_CompanyPAN.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_CompanyPAN.IsValidated = False
        Me.txt_CompanyPAN.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_CompanyPAN.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_CompanyPAN.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CompanyPAN.ListView = Nothing
        Me.txt_CompanyPAN.Location = New System.Drawing.Point(112, 69)
        Me.txt_CompanyPAN.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_CompanyPAN.MandatoryField = False
        Me.txt_CompanyPAN.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_CompanyPAN.Max = CType(0, Long)
        Me.txt_CompanyPAN.Min = CType(0, Long)
        Me.txt_CompanyPAN.Name = "txt_CompanyPAN"
        Me.txt_CompanyPAN.OnEnterBackMoveFocus = False
        Me.txt_CompanyPAN.OnLeftRightMoveFocus = False
        Me.txt_CompanyPAN.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_CompanyPAN.RegularExpression = Nothing
        Me.txt_CompanyPAN.RegularExpressionErrorMessage = Nothing
        Me.txt_CompanyPAN.SearchColumnIndex = 0
        Me.txt_CompanyPAN.ShowHelp = False
        Me.txt_CompanyPAN.ShowMessage = False
        Me.txt_CompanyPAN.Size = New System.Drawing.Size(112, 20)
        Me.txt_CompanyPAN.TabIndex = 18
        Me.txt_CompanyPAN.Text_ = Nothing
        '
        'btn_prefill
        '
        Me.btn_prefill.BackgroundImage = Global.BSXBRL.My.Resources.Resources.Btn3
        Me.btn_prefill.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_prefill.Location = New System.Drawing.Point(158, 160)
        Me.btn_prefill.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.btn_prefill.Name = "btn_prefill"
        Me.btn_prefill.OnDisableImage = Nothing
        Me.btn_prefill.Size = New System.Drawing.Size(66, 20)
        Me.btn_prefill.TabIndex = 19
        Me.btn_prefill.Text = "Prefill"
        Me.btn_prefill.Text_399 = 106251
        Me.btn_prefill.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.BasePath = ""
        Me.Label18.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label18.BlinkFontColor = System.Drawing.Color.Red
        Me.Label18.ConnectToListView = False
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.DefaultValue = ""
        Me.Label18.Font = Nothing
        Me.Label18.Location = New System.Drawing.Point(9, 100)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(93, 17)
        Me.Label18.TabIndex = 2000019
        Me.Label18.TabStop = True
        Me.Label18.Tag = ""
        Me.Label18.Text = "Confirm Password"
        '
        'txt_Confirm
        '
        Me.txt_Confirm.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_Confirm.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_Confirm.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_Confirm.ConnectToListView = False
        Me.txt_Confirm.CustomInputTypeString = Nothing
        Me.txt_Confirm.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_Confirm.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_Confirm.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Confirm.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Confirm.ForeColor = System.Drawing.Color.Black
        Me.txt_Confirm.HelpString = ""
        Me.txt_Confirm.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_Confirm.IsValidated = False
        Me.txt_Confirm.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_Confirm.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_Confirm.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Confirm.ListView = Nothing
        Me.txt_Confirm.Location = New System.Drawing.Point(113, 97)
        Me.txt_Confirm.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_Confirm.MandatoryField = False
        Me.txt_Confirm.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_Confirm.Max = CType(0, Long)
        Me.txt_Confirm.Min = CType(0, Long)
        Me.txt_Confirm.Name = "txt_Confirm"
        Me.txt_Confirm.OnEnterBackMoveFocus = False
        Me.txt_Confirm.OnLeftRightMoveFocus = False
        Me.txt_Confirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txt_Confirm.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Confirm.RegularExpression = Nothing
        Me.txt_Confirm.RegularExpressionErrorMessage = Nothing
        Me.txt_Confirm.SearchColumnIndex = 0
        Me.txt_Confirm.ShowHelp = False
        Me.txt_Confirm.ShowMessage = False
        Me.txt_Confirm.Size = New System.Drawing.Size(112, 20)
        Me.txt_Confirm.TabIndex = 23
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.BasePath = ""
        Me.Label17.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label17.BlinkFontColor = System.Drawing.Color.Red
        Me.Label17.ConnectToListView = False
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.DefaultValue = ""
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(9, 83)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(71, 17)
        Me.Label17.TabIndex = 2000020
        Me.Label17.TabStop = True
        Me.Label17.Tag = ""
        Me.Label17.Text = "Password"
        '
        'txt_Password
        '
        Me.txt_Password.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_Password.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_Password.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_Password.ConnectToListView = False
        Me.txt_Password.CustomInputTypeString = Nothing
        Me.txt_Password.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_Password.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_Password.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Password.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Password.ForeColor = System.Drawing.Color.Black
        Me.txt_Password.HelpString = ""
        Me.txt_Password.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_Password.IsValidated = False
        Me.txt_Password.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_Password.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_Password.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Password.ListView = Nothing
        Me.txt_Password.Location = New System.Drawing.Point(113, 80)
        Me.txt_Password.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_Password.MandatoryField = False
        Me.txt_Password.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_Password.Max = CType(0, Long)
        Me.txt_Password.Min = CType(0, Long)
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.OnEnterBackMoveFocus = False
        Me.txt_Password.OnLeftRightMoveFocus = False
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txt_Password.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Password.RegularExpression = Nothing
        Me.txt_Password.RegularExpressionErrorMessage = Nothing
        Me.txt_Password.SearchColumnIndex = 0
        Me.txt_Password.ShowHelp = False
        Me.txt_Password.ShowMessage = False
        Me.txt_Password.Size = New System.Drawing.Size(112, 20)
        Me.txt_Password.TabIndex = 22
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.BasePath = ""
        Me.Label57.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label57.BlinkFontColor = System.Drawing.Color.Red
        Me.Label57.ConnectToListView = False
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.DefaultValue = ""
        Me.Label57.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(9, 140)
        Me.Label57.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(103, 17)
        Me.Label57.TabIndex = 2000025
        Me.Label57.TabStop = True
        Me.Label57.Tag = ""
        Me.Label57.Text = "Company Pan"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.BasePath = ""
        Me.Label16.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label16.BlinkFontColor = System.Drawing.Color.Red
        Me.Label16.ConnectToListView = False
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.DefaultValue = ""
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(9, 66)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 17)
        Me.Label16.TabIndex = 2000018
        Me.Label16.TabStop = True
        Me.Label16.Tag = ""
        Me.Label16.Text = "Login"
        '
        'txt_Login
        '
        Me.txt_Login.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_Login.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_Login.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_Login.ConnectToListView = False
        Me.txt_Login.CustomInputTypeString = Nothing
        Me.txt_Login.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_Login.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_Login.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Login.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Login.ForeColor = System.Drawing.Color.Black
        Me.txt_Login.HelpString = ""
        Me.txt_Login.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_Login.IsValidated = False
        Me.txt_Login.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_Login.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_Login.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Login.ListView = Nothing
        Me.txt_Login.Location = New System.Drawing.Point(113, 62)
        Me.txt_Login.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_Login.MandatoryField = False
        Me.txt_Login.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_Login.Max = CType(0, Long)
        Me.txt_Login.Min = CType(0, Long)
        Me.txt_Login.Name = "txt_Login"
        Me.txt_Login.OnEnterBackMoveFocus = False
        Me.txt_Login.OnLeftRightMoveFocus = False
        Me.txt_Login.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Login.RegularExpression = Nothing
        Me.txt_Login.RegularExpressionErrorMessage = Nothing
        Me.txt_Login.SearchColumnIndex = 0
        Me.txt_Login.ShowHelp = False
        Me.txt_Login.ShowMessage = False
        Me.txt_Login.Size = New System.Drawing.Size(112, 20)
        Me.txt_Login.TabIndex = 21
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.BasePath = ""
        Me.Label15.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label15.BlinkFontColor = System.Drawing.Color.Red
        Me.Label15.ConnectToListView = False
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.DefaultValue = ""
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(9, 47)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(38, 17)
        Me.Label15.TabIndex = 2000017
        Me.Label15.TabStop = True
        Me.Label15.Tag = ""
        Me.Label15.Text = "C.I.N"
        '
        'txt_CIN
        '
        Me.txt_CIN.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_CIN.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_CIN.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_CIN.ConnectToListView = False
        Me.txt_CIN.CustomInputTypeString = Nothing
        Me.txt_CIN.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_CIN.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_CIN.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CIN.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CIN.ForeColor = System.Drawing.Color.Black
        Me.txt_CIN.HelpString = ""
        Me.txt_CIN.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_CIN.IsValidated = False
        Me.txt_CIN.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_CIN.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_CIN.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CIN.ListView = Nothing
        Me.txt_CIN.Location = New System.Drawing.Point(113, 44)
        Me.txt_CIN.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_CIN.MandatoryField = False
        Me.txt_CIN.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_CIN.Max = CType(0, Long)
        Me.txt_CIN.Min = CType(0, Long)
        Me.txt_CIN.Name = "txt_CIN"
        Me.txt_CIN.OnEnterBackMoveFocus = False
        Me.txt_CIN.OnLeftRightMoveFocus = False
        Me.txt_CIN.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_CIN.RegularExpression = Nothing
        Me.txt_CIN.RegularExpressionErrorMessage = Nothing
        Me.txt_CIN.SearchColumnIndex = 0
        Me.txt_CIN.ShowHelp = False
        Me.txt_CIN.ShowMessage = False
        Me.txt_CIN.Size = New System.Drawing.Size(112, 20)
        Me.txt_CIN.TabIndex = 17
        Me.txt_CIN.Text_ = Nothing
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BasePath = ""
        Me.Label1.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label1.BlinkFontColor = System.Drawing.Color.Red
        Me.Label1.ConnectToListView = False
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.DefaultValue = ""
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 17)
        Me.Label1.TabIndex = 2000016
        Me.Label1.TabStop = True
        Me.Label1.Tag = ""
        Me.Label1.Text = "Name"
        '
        'txt_Name
        '
        Me.txt_Name.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_Name.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_Name.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_Name.ConnectToListView = False
        Me.txt_Name.CustomInputTypeString = Nothing
        Me.txt_Name.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_Name.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_Name.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Name.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Name.ForeColor = System.Drawing.Color.Black
        Me.txt_Name.HelpString = ""
        Me.txt_Name.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_Name.IsValidated = False
        Me.txt_Name.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_Name.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_Name.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Name.ListView = Nothing
        Me.txt_Name.Location = New System.Drawing.Point(113, 26)
        Me.txt_Name.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_Name.MandatoryField = False
        Me.txt_Name.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_Name.Max = CType(0, Long)
        Me.txt_Name.Min = CType(0, Long)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.OnEnterBackMoveFocus = False
        Me.txt_Name.OnLeftRightMoveFocus = False
        Me.txt_Name.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Name.RegularExpression = Nothing
        Me.txt_Name.RegularExpressionErrorMessage = Nothing
        Me.txt_Name.SearchColumnIndex = 0
        Me.txt_Name.ShowHelp = False
        Me.txt_Name.ShowMessage = False
        Me.txt_Name.Size = New System.Drawing.Size(112, 20)
        Me.txt_Name.TabIndex = 16
        Me.txt_Name.Text_ = Nothing
        '
        'btn_Save
        '
        Me.btn_Save.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btn_Save.BackgroundImage = CType(resources.GetObject("btn_Save.BackgroundImage"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Image = Global.BSXBRL.My.Resources.Resources.save1
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.Location = New System.Drawing.Point(333, 415)
        Me.btn_Save.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.OnDisableImage = Nothing
        Me.btn_Save.Size = New System.Drawing.Size(103, 31)
        Me.btn_Save.TabIndex = 41
        Me.btn_Save.Text = "&Save"
        Me.btn_Save.Text_399 = 9353
        Me.btn_Save.UseVisualStyleBackColor = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.txt_paidup)
        Me.GroupBox6.Controls.Add(Me.txt_authorized)
        Me.GroupBox6.Controls.Add(Me.Label43)
        Me.GroupBox6.Controls.Add(Me.Label38)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 170)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.GroupBox6.Size = New System.Drawing.Size(232, 49)
        Me.GroupBox6.TabIndex = 2000025
        Me.GroupBox6.TabStop = False
        '
        'txt_paidup
        '
        Me.txt_paidup.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_paidup.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_paidup.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_paidup.ConnectToListView = False
        Me.txt_paidup.CustomInputTypeString = Nothing
        Me.txt_paidup.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_paidup.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_paidup.EnterForeColor = System.Drawing.Color.Black
        Me.txt_paidup.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_paidup.ForeColor = System.Drawing.Color.Black
        Me.txt_paidup.HelpString = ""
        Me.txt_paidup.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_paidup.IsValidated = False
        Me.txt_paidup.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_paidup.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_paidup.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_paidup.ListView = Nothing
        Me.txt_paidup.Location = New System.Drawing.Point(111, 11)
        Me.txt_paidup.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_paidup.MandatoryField = False
        Me.txt_paidup.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_paidup.Max = CType(0, Long)
        Me.txt_paidup.Min = CType(0, Long)
        Me.txt_paidup.Name = "txt_paidup"
        Me.txt_paidup.OnEnterBackMoveFocus = False
        Me.txt_paidup.OnLeftRightMoveFocus = False
        Me.txt_paidup.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_paidup.RegularExpression = Nothing
        Me.txt_paidup.RegularExpressionErrorMessage = Nothing
        Me.txt_paidup.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txt_paidup.SearchColumnIndex = 0
        Me.txt_paidup.ShowHelp = False
        Me.txt_paidup.ShowMessage = False
        Me.txt_paidup.Size = New System.Drawing.Size(112, 20)
        Me.txt_paidup.TabIndex = 2
        Me.txt_paidup.Text_ = Nothing
        '
        'txt_authorized
        '
        Me.txt_authorized.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_authorized.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_authorized.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_authorized.ConnectToListView = False
        Me.txt_authorized.CustomInputTypeString = Nothing
        Me.txt_authorized.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_authorized.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_authorized.EnterForeColor = System.Drawing.Color.Black
        Me.txt_authorized.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_authorized.ForeColor = System.Drawing.Color.Black
        Me.txt_authorized.HelpString = ""
        Me.txt_authorized.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_authorized.IsValidated = False
        Me.txt_authorized.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_authorized.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_authorized.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_authorized.ListView = Nothing
        Me.txt_authorized.Location = New System.Drawing.Point(111, 31)
        Me.txt_authorized.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_authorized.MandatoryField = False
        Me.txt_authorized.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txt_authorized.Max = CType(0, Long)
        Me.txt_authorized.Min = CType(0, Long)
        Me.txt_authorized.Name = "txt_authorized"
        Me.txt_authorized.OnEnterBackMoveFocus = False
        Me.txt_authorized.OnLeftRightMoveFocus = False
        Me.txt_authorized.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_authorized.RegularExpression = Nothing
        Me.txt_authorized.RegularExpressionErrorMessage = Nothing
        Me.txt_authorized.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txt_authorized.SearchColumnIndex = 0
        Me.txt_authorized.ShowHelp = False
        Me.txt_authorized.ShowMessage = False
        Me.txt_authorized.Size = New System.Drawing.Size(112, 20)
        Me.txt_authorized.TabIndex = 3
        Me.txt_authorized.Text_ = Nothing
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.BasePath = ""
        Me.Label43.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label43.BlinkFontColor = System.Drawing.Color.Red
        Me.Label43.ConnectToListView = False
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.DefaultValue = ""
        Me.Label43.Font = Nothing
        Me.Label43.Location = New System.Drawing.Point(3, 14)
        Me.Label43.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(106, 17)
        Me.Label43.TabIndex = 2000018
        Me.Label43.TabStop = True
        Me.Label43.Tag = ""
        Me.Label43.Text = "Authorized Capital:"
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.BasePath = ""
        Me.Label38.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label38.BlinkFontColor = System.Drawing.Color.Red
        Me.Label38.ConnectToListView = False
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.DefaultValue = ""
        Me.Label38.Font = Nothing
        Me.Label38.Location = New System.Drawing.Point(3, 33)
        Me.Label38.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(52, 17)
        Me.Label38.TabIndex = 2000021
        Me.Label38.TabStop = True
        Me.Label38.Tag = ""
        Me.Label38.Text = "Paid up:"
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.BasePath = ""
        Me.Label19.BlinkColorChangeInterval = CType(2!, Single)
        Me.Label19.BlinkFontColor = System.Drawing.Color.Red
        Me.Label19.ConnectToListView = False
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.DefaultValue = ""
        Me.Label19.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(0, 472)
        Me.Label19.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.TabStop = True
        Me.Label19.Tag = ""
        Me.Label19.Text = "COMPANY"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmb_listedcom
        '
        Me.cmb_listedcom.BackColor = System.Drawing.Color.Cornsilk
        WebControlCS8.TipFont = Nothing
        WebControlCS8.TipText = Nothing
        WebControlCS8.Title = Nothing
        Me.cmb_listedcom.BaloonToolTip = WebControlCS8
        Me.cmb_listedcom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_listedcom.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.cmb_listedcom.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_listedcom.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_listedcom.ForeColor = System.Drawing.Color.Black
        Me.cmb_listedcom.IsValidated = False
        Me.cmb_listedcom.ListShowStarting = 0
        Me.cmb_listedcom.Items.AddRange(New Object() {"Listed", "Unlisted"})
        Me.cmb_listedcom.LeaveColor = System.Drawing.Color.Cornsilk
        Me.cmb_listedcom.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_listedcom.Location = New System.Drawing.Point(0, 486)
        Me.cmb_listedcom.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.cmb_listedcom.Name = "cmb_listedcom"
        Me.cmb_listedcom.OnLeftRightMoveFocus = False
        Me.cmb_listedcom.Size = New System.Drawing.Size(253, 19)
        Me.cmb_listedcom.TabIndex = 35
        Me.cmb_listedcom.Text = Nothing
        Me.cmb_listedcom.Text_Align = WebControl.WebCombo.MText_Align.Left
        Me.cmb_listedcom.Visible = False
        '
        'txt_EqNo
        '
        Me.txt_EqNo.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_EqNo.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_EqNo.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_EqNo.ConnectToListView = False
        Me.txt_EqNo.CustomInputTypeString = Nothing
        Me.txt_EqNo.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_EqNo.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_EqNo.EnterForeColor = System.Drawing.Color.Black
        Me.txt_EqNo.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EqNo.ForeColor = System.Drawing.Color.Black
        Me.txt_EqNo.HelpString = ""
        Me.txt_EqNo.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_EqNo.IsValidated = False
        Me.txt_EqNo.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_EqNo.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_EqNo.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_EqNo.ListView = Nothing
        Me.txt_EqNo.Location = New System.Drawing.Point(111, 29)
        Me.txt_EqNo.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_EqNo.MandatoryField = False
        Me.txt_EqNo.Max = CType(0, Long)
        Me.txt_EqNo.Min = CType(0, Long)
        Me.txt_EqNo.Name = "txt_EqNo"
        Me.txt_EqNo.OnEnterBackMoveFocus = False
        Me.txt_EqNo.OnLeftRightMoveFocus = False
        Me.txt_EqNo.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_EqNo.RegularExpression = Nothing
        Me.txt_EqNo.RegularExpressionErrorMessage = Nothing
        Me.txt_EqNo.SearchColumnIndex = 0
        Me.txt_EqNo.ShowHelp = False
        Me.txt_EqNo.ShowMessage = False
        Me.txt_EqNo.Size = New System.Drawing.Size(113, 20)
        Me.txt_EqNo.TabIndex = 0
        Me.txt_EqNo.Text_ = Nothing
        Me.txt_EqNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PrefNo
        '
        Me.txt_PrefNo.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_PrefNo.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_PrefNo.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_PrefNo.ConnectToListView = False
        Me.txt_PrefNo.CustomInputTypeString = Nothing
        Me.txt_PrefNo.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_PrefNo.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_PrefNo.EnterForeColor = System.Drawing.Color.Black
        Me.txt_PrefNo.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrefNo.ForeColor = System.Drawing.Color.Black
        Me.txt_PrefNo.HelpString = ""
        Me.txt_PrefNo.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_PrefNo.IsValidated = False
        Me.txt_PrefNo.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_PrefNo.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_PrefNo.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_PrefNo.ListView = Nothing
        Me.txt_PrefNo.Location = New System.Drawing.Point(111, 44)
        Me.txt_PrefNo.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_PrefNo.MandatoryField = False
        Me.txt_PrefNo.Max = CType(0, Long)
        Me.txt_PrefNo.Min = CType(0, Long)
        Me.txt_PrefNo.Name = "txt_PrefNo"
        Me.txt_PrefNo.OnEnterBackMoveFocus = False
        Me.txt_PrefNo.OnLeftRightMoveFocus = False
        Me.txt_PrefNo.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_PrefNo.RegularExpression = Nothing
        Me.txt_PrefNo.RegularExpressionErrorMessage = Nothing
        Me.txt_PrefNo.SearchColumnIndex = 0
        Me.txt_PrefNo.ShowHelp = False
        Me.txt_PrefNo.ShowMessage = False
        Me.txt_PrefNo.Size = New System.Drawing.Size(113, 20)
        Me.txt_PrefNo.TabIndex = 1
        Me.txt_PrefNo.Text_ = Nothing
        Me.txt_PrefNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_EqNominal
        '
        Me.txt_EqNominal.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_EqNominal.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_EqNominal.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_EqNominal.ConnectToListView = False
        Me.txt_EqNominal.CustomInputTypeString = Nothing
        Me.txt_EqNominal.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_EqNominal.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_EqNominal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_EqNominal.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EqNominal.ForeColor = System.Drawing.Color.Black
        Me.txt_EqNominal.HelpString = ""
        Me.txt_EqNominal.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_EqNominal.IsValidated = False
        Me.txt_EqNominal.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_EqNominal.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_EqNominal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_EqNominal.ListView = Nothing
        Me.txt_EqNominal.Location = New System.Drawing.Point(111, 14)
        Me.txt_EqNominal.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_EqNominal.MandatoryField = False
        Me.txt_EqNominal.Max = CType(0, Long)
        Me.txt_EqNominal.Min = CType(0, Long)
        Me.txt_EqNominal.Name = "txt_EqNominal"
        Me.txt_EqNominal.OnEnterBackMoveFocus = False
        Me.txt_EqNominal.OnLeftRightMoveFocus = False
        Me.txt_EqNominal.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_EqNominal.RegularExpression = Nothing
        Me.txt_EqNominal.RegularExpressionErrorMessage = Nothing
        Me.txt_EqNominal.SearchColumnIndex = 0
        Me.txt_EqNominal.ShowHelp = False
        Me.txt_EqNominal.ShowMessage = False
        Me.txt_EqNominal.Size = New System.Drawing.Size(113, 20)
        Me.txt_EqNominal.TabIndex = 2
        Me.txt_EqNominal.Text_ = Nothing
        Me.txt_EqNominal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_EqTotal
        '
        Me.txt_EqTotal.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_EqTotal.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_EqTotal.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_EqTotal.ConnectToListView = False
        Me.txt_EqTotal.CustomInputTypeString = Nothing
        Me.txt_EqTotal.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_EqTotal.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_EqTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_EqTotal.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EqTotal.ForeColor = System.Drawing.Color.Black
        Me.txt_EqTotal.HelpString = ""
        Me.txt_EqTotal.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_EqTotal.IsValidated = False
        Me.txt_EqTotal.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_EqTotal.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_EqTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_EqTotal.ListView = Nothing
        Me.txt_EqTotal.Location = New System.Drawing.Point(111, 59)
        Me.txt_EqTotal.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_EqTotal.MandatoryField = False
        Me.txt_EqTotal.Max = CType(0, Long)
        Me.txt_EqTotal.Min = CType(0, Long)
        Me.txt_EqTotal.Name = "txt_EqTotal"
        Me.txt_EqTotal.OnEnterBackMoveFocus = False
        Me.txt_EqTotal.OnLeftRightMoveFocus = False
        Me.txt_EqTotal.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_EqTotal.RegularExpression = Nothing
        Me.txt_EqTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_EqTotal.SearchColumnIndex = 0
        Me.txt_EqTotal.ShowHelp = False
        Me.txt_EqTotal.ShowMessage = False
        Me.txt_EqTotal.Size = New System.Drawing.Size(113, 20)
        Me.txt_EqTotal.TabIndex = 3
        Me.txt_EqTotal.Text_ = Nothing
        Me.txt_EqTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PrefNominal
        '
        Me.txt_PrefNominal.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_PrefNominal.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_PrefNominal.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_PrefNominal.ConnectToListView = False
        Me.txt_PrefNominal.CustomInputTypeString = Nothing
        Me.txt_PrefNominal.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_PrefNominal.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_PrefNominal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_PrefNominal.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrefNominal.ForeColor = System.Drawing.Color.Black
        Me.txt_PrefNominal.HelpString = ""
        Me.txt_PrefNominal.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_PrefNominal.IsValidated = False
        Me.txt_PrefNominal.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_PrefNominal.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_PrefNominal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_PrefNominal.ListView = Nothing
        Me.txt_PrefNominal.Location = New System.Drawing.Point(111, 74)
        Me.txt_PrefNominal.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_PrefNominal.MandatoryField = False
        Me.txt_PrefNominal.Max = CType(0, Long)
        Me.txt_PrefNominal.Min = CType(0, Long)
        Me.txt_PrefNominal.Name = "txt_PrefNominal"
        Me.txt_PrefNominal.OnEnterBackMoveFocus = False
        Me.txt_PrefNominal.OnLeftRightMoveFocus = False
        Me.txt_PrefNominal.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_PrefNominal.RegularExpression = Nothing
        Me.txt_PrefNominal.RegularExpressionErrorMessage = Nothing
        Me.txt_PrefNominal.SearchColumnIndex = 0
        Me.txt_PrefNominal.ShowHelp = False
        Me.txt_PrefNominal.ShowMessage = False
        Me.txt_PrefNominal.Size = New System.Drawing.Size(113, 20)
        Me.txt_PrefNominal.TabIndex = 4
        Me.txt_PrefNominal.Text_ = Nothing
        Me.txt_PrefNominal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PrefTotal
        '
        Me.txt_PrefTotal.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Custom
        Me.txt_PrefTotal.Backcolor = System.Drawing.Color.Cornsilk
        Me.txt_PrefTotal.Backcolor1 = System.Drawing.Color.Cornsilk
        Me.txt_PrefTotal.ConnectToListView = False
        Me.txt_PrefTotal.CustomInputTypeString = Nothing
        Me.txt_PrefTotal.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_PrefTotal.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_PrefTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_PrefTotal.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrefTotal.ForeColor = System.Drawing.Color.Black
        Me.txt_PrefTotal.HelpString = ""
        Me.txt_PrefTotal.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_PrefTotal.IsValidated = False
        Me.txt_PrefTotal.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_PrefTotal.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_PrefTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_PrefTotal.ListView = Nothing
        Me.txt_PrefTotal.Location = New System.Drawing.Point(111, 89)
        Me.txt_PrefTotal.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_PrefTotal.MandatoryField = False
        Me.txt_PrefTotal.Max = CType(0, Long)
        Me.txt_PrefTotal.Min = CType(0, Long)
        Me.txt_PrefTotal.Name = "txt_PrefTotal"
        Me.txt_PrefTotal.OnEnterBackMoveFocus = False
        Me.txt_PrefTotal.OnLeftRightMoveFocus = False
        Me.txt_PrefTotal.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_PrefTotal.RegularExpression = Nothing
        Me.txt_PrefTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_PrefTotal.SearchColumnIndex = 0
        Me.txt_PrefTotal.ShowHelp = False
        Me.txt_PrefTotal.ShowMessage = False
        Me.txt_PrefTotal.Size = New System.Drawing.Size(113, 20)
        Me.txt_PrefTotal.TabIndex = 5
        Me.txt_PrefTotal.Text_ = Nothing
        Me.txt_PrefTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmb_HCCountry
        '
        Me.cmb_HCCountry.BackColor = System.Drawing.Color.Cornsilk
        WebControlCS9.TipFont = Nothing
        WebControlCS9.TipText = Nothing
        WebControlCS9.Title = Nothing
        Me.cmb_HCCountry.BaloonToolTip = WebControlCS9
        Me.cmb_HCCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_HCCountry.Enabled = False
        Me.cmb_HCCountry.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.cmb_HCCountry.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_HCCountry.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_HCCountry.ForeColor = System.Drawing.Color.Black
        Me.cmb_HCCountry.IsValidated = False
        Me.cmb_HCCountry.LeaveColor = System.Drawing.Color.Cornsilk
        Me.cmb_HCCountry.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_HCCountry.Location = New System.Drawing.Point(111, 60)
        Me.cmb_HCCountry.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmb_HCCountry.Name = "cmb_HCCountry"
        Me.cmb_HCCountry.OnLeftRightMoveFocus = False
        Me.cmb_HCCountry.Size = New System.Drawing.Size(112, 21)
        Me.cmb_HCCountry.TabIndex = 2
        Me.cmb_HCCountry.Text = Nothing
        Me.cmb_HCCountry.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'txt_HCCIN
        '
        Me.txt_HCCIN.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.IAccountCode
        Me.txt_HCCIN.Backcolor = System.Drawing.Color.Gainsboro
        Me.txt_HCCIN.Backcolor1 = System.Drawing.Color.Gainsboro
        Me.txt_HCCIN.ConnectToListView = False
        Me.txt_HCCIN.CustomInputTypeString = Nothing
        Me.txt_HCCIN.Enabled = False
        Me.txt_HCCIN.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_HCCIN.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_HCCIN.EnterForeColor = System.Drawing.Color.Black
        Me.txt_HCCIN.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_HCCIN.ForeColor = System.Drawing.Color.Black
        Me.txt_HCCIN.HelpString = ""
        Me.txt_HCCIN.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_HCCIN.IsValidated = False
        Me.txt_HCCIN.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_HCCIN.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_HCCIN.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_HCCIN.ListView = Nothing
        Me.txt_HCCIN.Location = New System.Drawing.Point(111, 41)
        Me.txt_HCCIN.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_HCCIN.MandatoryField = False
        Me.txt_HCCIN.Max = CType(0, Long)
        Me.txt_HCCIN.Min = CType(0, Long)
        Me.txt_HCCIN.Name = "txt_HCCIN"
        Me.txt_HCCIN.OnEnterBackMoveFocus = False
        Me.txt_HCCIN.OnLeftRightMoveFocus = False
        Me.txt_HCCIN.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_HCCIN.RegularExpression = Nothing
        Me.txt_HCCIN.RegularExpressionErrorMessage = Nothing
        Me.txt_HCCIN.SearchColumnIndex = 0
        Me.txt_HCCIN.ShowHelp = False
        Me.txt_HCCIN.ShowMessage = False
        Me.txt_HCCIN.Size = New System.Drawing.Size(112, 20)
        Me.txt_HCCIN.TabIndex = 1
        Me.txt_HCCIN.Text_ = Nothing
        '
        'txt_HCName
        '
        Me.txt_HCName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.IAccountCode
        Me.txt_HCName.Backcolor = System.Drawing.Color.Gainsboro
        Me.txt_HCName.Backcolor1 = System.Drawing.Color.Gainsboro
        Me.txt_HCName.ConnectToListView = False
        Me.txt_HCName.CustomInputTypeString = Nothing
        Me.txt_HCName.Enabled = False
        Me.txt_HCName.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_HCName.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_HCName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_HCName.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_HCName.ForeColor = System.Drawing.Color.Black
        Me.txt_HCName.HelpString = ""
        Me.txt_HCName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_HCName.IsValidated = False
        Me.txt_HCName.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_HCName.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_HCName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_HCName.ListView = Nothing
        Me.txt_HCName.Location = New System.Drawing.Point(111, 22)
        Me.txt_HCName.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_HCName.MandatoryField = False
        Me.txt_HCName.Max = CType(0, Long)
        Me.txt_HCName.Min = CType(0, Long)
        Me.txt_HCName.Name = "txt_HCName"
        Me.txt_HCName.OnEnterBackMoveFocus = False
        Me.txt_HCName.OnLeftRightMoveFocus = False
        Me.txt_HCName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_HCName.RegularExpression = Nothing
        Me.txt_HCName.RegularExpressionErrorMessage = Nothing
        Me.txt_HCName.SearchColumnIndex = 0
        Me.txt_HCName.ShowHelp = False
        Me.txt_HCName.ShowMessage = False
        Me.txt_HCName.Size = New System.Drawing.Size(112, 20)
        Me.txt_HCName.TabIndex = 0
        Me.txt_HCName.Text_ = Nothing
        '
        'txt_HCSection
        '
        Me.txt_HCSection.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.IAccountCode
        Me.txt_HCSection.Backcolor = System.Drawing.Color.Gainsboro
        Me.txt_HCSection.Backcolor1 = System.Drawing.Color.Gainsboro
        Me.txt_HCSection.ConnectToListView = False
        Me.txt_HCSection.CustomInputTypeString = Nothing
        Me.txt_HCSection.Enabled = False
        Me.txt_HCSection.EnterColor = System.Drawing.Color.Cornsilk
        Me.txt_HCSection.EnterFocusColor = System.Drawing.SystemColors.ControlLight
        Me.txt_HCSection.EnterForeColor = System.Drawing.Color.Black
        Me.txt_HCSection.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_HCSection.ForeColor = System.Drawing.Color.Black
        Me.txt_HCSection.HelpString = ""
        Me.txt_HCSection.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Custom
        Me.txt_HCSection.IsValidated = False
        Me.txt_HCSection.LeaveColor = System.Drawing.Color.Cornsilk
        Me.txt_HCSection.LeaveFocusColor = System.Drawing.Color.Cornsilk
        Me.txt_HCSection.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_HCSection.ListView = Nothing
        Me.txt_HCSection.Location = New System.Drawing.Point(111, 3)
        Me.txt_HCSection.MandatoryColor = System.Drawing.Color.LightPink
        Me.txt_HCSection.MandatoryField = False
        Me.txt_HCSection.Max = CType(0, Long)
        Me.txt_HCSection.Min = CType(0, Long)
        Me.txt_HCSection.Name = "txt_HCSection"
        Me.txt_HCSection.OnEnterBackMoveFocus = False
        Me.txt_HCSection.OnLeftRightMoveFocus = False
        Me.txt_HCSection.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_HCSection.RegularExpression = Nothing
        Me.txt_HCSection.RegularExpressionErrorMessage = Nothing
        Me.txt_HCSection.SearchColumnIndex = 0
        Me.txt_HCSection.ShowHelp = False
        Me.txt_HCSection.ShowMessage = False
        Me.txt_HCSection.Size = New System.Drawing.Size(112, 20)
        Me.txt_HCSection.TabIndex = 33
        Me.txt_HCSection.Text_ = Nothing
        '
        'BackgroundWorker1
        '
        '
        'Frm_CompanyMas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(255, 505)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Name = "Frm_CompanyMas"
        Me.ShowIcon = False
        Me.Tag = "1001"
        Me.Text = "COMPANY"
        Me.GradientPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
