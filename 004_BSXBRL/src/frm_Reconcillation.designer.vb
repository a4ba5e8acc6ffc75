Partial Class frm_Reconcillation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim BaloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim BaloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_IncValTotal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumTotal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValSecurities = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumSecurities = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_IncValOtherShares = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumOtherShares = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValAmalgamation = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumAmalgamation = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValCash = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumCash = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValAllotment = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumAllotment = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValPlacement = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumPlacement = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValRights = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumRights = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValBonusShares = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumBonusShares = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValPublicOffering = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumPublicOffering = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txt_DecValTotal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_DecNumTotal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_DecValOtherShares = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_DecNumOtherShares = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_DecValBoughtBack = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_DecNumBoughtBack = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_DecValRedeemed = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_DecNumRedeemed = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_ClearAll = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txt_ValEnding = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_NumEnding = New Microsoft.Web.WebUtil.WebTextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txt_diffofvalue = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_diffnumshare = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_valueofsharecurryaer = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_numofcurrshare = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_ValOpening = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_NumOpening = New Microsoft.Web.WebUtil.WebTextBox()
        Me.cmb_Type = New WebControl.WebCombo()
        Me.cmb_Year = New WebControl.WebCombo()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(48, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 21)
        Me.Label9.TabIndex = 708
        Me.Label9.Text = "Year "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(576, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 21)
        Me.Label8.TabIndex = 542
        Me.Label8.Text = "Type of Statement"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(680, 40)
        Me.Label1.TabIndex = 600
        Me.Label1.Text = "Reconcillation of Share Capital"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txt_IncValTotal)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumTotal)
        Me.GroupBox1.Controls.Add(Me.txt_IncValSecurities)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumSecurities)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txt_IncValOtherShares)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumOtherShares)
        Me.GroupBox1.Controls.Add(Me.txt_IncValAmalgamation)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumAmalgamation)
        Me.GroupBox1.Controls.Add(Me.txt_IncValCash)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumCash)
        Me.GroupBox1.Controls.Add(Me.txt_IncValAllotment)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumAllotment)
        Me.GroupBox1.Controls.Add(Me.txt_IncValPlacement)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumPlacement)
        Me.GroupBox1.Controls.Add(Me.txt_IncValRights)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumRights)
        Me.GroupBox1.Controls.Add(Me.txt_IncValBonusShares)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumBonusShares)
        Me.GroupBox1.Controls.Add(Me.txt_IncValPublicOffering)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumPublicOffering)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(16, 224)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(864, 320)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Increase/Decrease"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(24, 56)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 21)
        Me.Label17.TabIndex = 721
        Me.Label17.Text = "Particulars "
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(509, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 21)
        Me.Label16.TabIndex = 721
        Me.Label16.Text = "No of Shares"
        '
        'txt_IncValTotal
        '
        Me.txt_IncValTotal.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValTotal.Backcolor = System.Drawing.Color.White
        Me.txt_IncValTotal.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValTotal.ConnectToListView = False
        Me.txt_IncValTotal.CustomInputTypeString = Nothing
        Me.txt_IncValTotal.EnterColor = System.Drawing.Color.White
        Me.txt_IncValTotal.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValTotal.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValTotal.HelpString = ""
        Me.txt_IncValTotal.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValTotal.IsValidated = False
        Me.txt_IncValTotal.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValTotal.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValTotal.ListView = Nothing
        Me.txt_IncValTotal.Location = New System.Drawing.Point(605, 255)
        Me.txt_IncValTotal.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValTotal.MandatoryField = False
        Me.txt_IncValTotal.Max = CType(0, Long)
        Me.txt_IncValTotal.Min = CType(0, Long)
        Me.txt_IncValTotal.Name = "txt_IncValTotal"
        Me.txt_IncValTotal.OnEnterBackMoveFocus = False
        Me.txt_IncValTotal.OnLeftRightMoveFocus = False
        Me.txt_IncValTotal.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValTotal.RegularExpression = Nothing
        Me.txt_IncValTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValTotal.SearchColumnIndex = 0
        Me.txt_IncValTotal.ShowHelp = False
        Me.txt_IncValTotal.ShowMessage = False
        Me.txt_IncValTotal.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValTotal.TabIndex = 154
        Me.txt_IncValTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumTotal
        '
        Me.txt_IncNumTotal.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumTotal.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumTotal.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumTotal.ConnectToListView = False
        Me.txt_IncNumTotal.CustomInputTypeString = Nothing
        Me.txt_IncNumTotal.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumTotal.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumTotal.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumTotal.HelpString = ""
        Me.txt_IncNumTotal.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumTotal.IsValidated = False
        Me.txt_IncNumTotal.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumTotal.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumTotal.ListView = Nothing
        Me.txt_IncNumTotal.Location = New System.Drawing.Point(509, 255)
        Me.txt_IncNumTotal.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumTotal.MandatoryField = False
        Me.txt_IncNumTotal.Max = CType(0, Long)
        Me.txt_IncNumTotal.Min = CType(0, Long)
        Me.txt_IncNumTotal.Name = "txt_IncNumTotal"
        Me.txt_IncNumTotal.OnEnterBackMoveFocus = False
        Me.txt_IncNumTotal.OnLeftRightMoveFocus = False
        Me.txt_IncNumTotal.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumTotal.RegularExpression = Nothing
        Me.txt_IncNumTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumTotal.SearchColumnIndex = 0
        Me.txt_IncNumTotal.ShowHelp = False
        Me.txt_IncNumTotal.ShowMessage = False
        Me.txt_IncNumTotal.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumTotal.TabIndex = 153
        Me.txt_IncNumTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncValSecurities
        '
        Me.txt_IncValSecurities.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValSecurities.Backcolor = System.Drawing.Color.White
        Me.txt_IncValSecurities.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValSecurities.ConnectToListView = False
        Me.txt_IncValSecurities.CustomInputTypeString = Nothing
        Me.txt_IncValSecurities.EnterColor = System.Drawing.Color.White
        Me.txt_IncValSecurities.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValSecurities.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValSecurities.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValSecurities.HelpString = ""
        Me.txt_IncValSecurities.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValSecurities.IsValidated = False
        Me.txt_IncValSecurities.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValSecurities.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValSecurities.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValSecurities.ListView = Nothing
        Me.txt_IncValSecurities.Location = New System.Drawing.Point(605, 63)
        Me.txt_IncValSecurities.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValSecurities.MandatoryField = False
        Me.txt_IncValSecurities.Max = CType(0, Long)
        Me.txt_IncValSecurities.Min = CType(0, Long)
        Me.txt_IncValSecurities.Name = "txt_IncValSecurities"
        Me.txt_IncValSecurities.OnEnterBackMoveFocus = False
        Me.txt_IncValSecurities.OnLeftRightMoveFocus = False
        Me.txt_IncValSecurities.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValSecurities.RegularExpression = Nothing
        Me.txt_IncValSecurities.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValSecurities.SearchColumnIndex = 0
        Me.txt_IncValSecurities.ShowHelp = False
        Me.txt_IncValSecurities.ShowMessage = False
        Me.txt_IncValSecurities.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValSecurities.TabIndex = 132
        Me.txt_IncValSecurities.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumSecurities
        '
        Me.txt_IncNumSecurities.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumSecurities.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumSecurities.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumSecurities.ConnectToListView = False
        Me.txt_IncNumSecurities.CustomInputTypeString = Nothing
        Me.txt_IncNumSecurities.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumSecurities.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumSecurities.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumSecurities.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumSecurities.HelpString = ""
        Me.txt_IncNumSecurities.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumSecurities.IsValidated = False
        Me.txt_IncNumSecurities.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumSecurities.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumSecurities.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumSecurities.ListView = Nothing
        Me.txt_IncNumSecurities.Location = New System.Drawing.Point(509, 63)
        Me.txt_IncNumSecurities.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumSecurities.MandatoryField = False
        Me.txt_IncNumSecurities.Max = CType(0, Long)
        Me.txt_IncNumSecurities.Min = CType(0, Long)
        Me.txt_IncNumSecurities.Name = "txt_IncNumSecurities"
        Me.txt_IncNumSecurities.OnEnterBackMoveFocus = False
        Me.txt_IncNumSecurities.OnLeftRightMoveFocus = False
        Me.txt_IncNumSecurities.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumSecurities.RegularExpression = Nothing
        Me.txt_IncNumSecurities.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumSecurities.SearchColumnIndex = 0
        Me.txt_IncNumSecurities.ShowHelp = False
        Me.txt_IncNumSecurities.ShowMessage = False
        Me.txt_IncNumSecurities.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumSecurities.TabIndex = 131
        Me.txt_IncNumSecurities.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(24, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(664, 21)
        Me.Label15.TabIndex = 549
        Me.Label15.Text = "INCREASE/DECREASE DURING YEAR"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(24, 303)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(168, 21)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Share Public Offering"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(24, 95)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(168, 21)
        Me.Label14.TabIndex = 546
        Me.Label14.Text = "Securities Added"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(24, 263)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(168, 21)
        Me.Label10.TabIndex = 135
        Me.Label10.Text = "Cash"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(24, 223)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(168, 21)
        Me.Label13.TabIndex = 150
        Me.Label13.Text = "Issue of Shares - Placement"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(24, 183)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(168, 21)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "Issue of Shares - Rights"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(24, 143)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(168, 21)
        Me.Label12.TabIndex = 140
        Me.Label12.Text = "Issue of Shares - Allotment"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(168, 21)
        Me.Label6.TabIndex = 120
        Me.Label6.Text = "Other Shares Added"
        '
        'txt_IncValOtherShares
        '
        Me.txt_IncValOtherShares.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValOtherShares.Backcolor = System.Drawing.Color.White
        Me.txt_IncValOtherShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValOtherShares.ConnectToListView = False
        Me.txt_IncValOtherShares.CustomInputTypeString = Nothing
        Me.txt_IncValOtherShares.EnterColor = System.Drawing.Color.White
        Me.txt_IncValOtherShares.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValOtherShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValOtherShares.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValOtherShares.HelpString = ""
        Me.txt_IncValOtherShares.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValOtherShares.IsValidated = False
        Me.txt_IncValOtherShares.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValOtherShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValOtherShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValOtherShares.ListView = Nothing
        Me.txt_IncValOtherShares.Location = New System.Drawing.Point(605, 63)
        Me.txt_IncValOtherShares.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValOtherShares.MandatoryField = False
        Me.txt_IncValOtherShares.Max = CType(0, Long)
        Me.txt_IncValOtherShares.Min = CType(0, Long)
        Me.txt_IncValOtherShares.Name = "txt_IncValOtherShares"
        Me.txt_IncValOtherShares.OnEnterBackMoveFocus = False
        Me.txt_IncValOtherShares.OnLeftRightMoveFocus = False
        Me.txt_IncValOtherShares.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValOtherShares.RegularExpression = Nothing
        Me.txt_IncValOtherShares.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValOtherShares.SearchColumnIndex = 0
        Me.txt_IncValOtherShares.ShowHelp = False
        Me.txt_IncValOtherShares.ShowMessage = False
        Me.txt_IncValOtherShares.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValOtherShares.TabIndex = 121
        Me.txt_IncValOtherShares.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumOtherShares
        '
        Me.txt_IncNumOtherShares.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumOtherShares.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.ConnectToListView = False
        Me.txt_IncNumOtherShares.CustomInputTypeString = Nothing
        Me.txt_IncNumOtherShares.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumOtherShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumOtherShares.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumOtherShares.HelpString = ""
        Me.txt_IncNumOtherShares.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumOtherShares.IsValidated = False
        Me.txt_IncNumOtherShares.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumOtherShares.ListView = Nothing
        Me.txt_IncNumOtherShares.Location = New System.Drawing.Point(509, 63)
        Me.txt_IncNumOtherShares.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumOtherShares.MandatoryField = False
        Me.txt_IncNumOtherShares.Max = CType(0, Long)
        Me.txt_IncNumOtherShares.Min = CType(0, Long)
        Me.txt_IncNumOtherShares.Name = "txt_IncNumOtherShares"
        Me.txt_IncNumOtherShares.OnEnterBackMoveFocus = False
        Me.txt_IncNumOtherShares.OnLeftRightMoveFocus = False
        Me.txt_IncNumOtherShares.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumOtherShares.RegularExpression = Nothing
        Me.txt_IncNumOtherShares.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumOtherShares.SearchColumnIndex = 0
        Me.txt_IncNumOtherShares.ShowHelp = False
        Me.txt_IncNumOtherShares.ShowMessage = False
        Me.txt_IncNumOtherShares.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumOtherShares.TabIndex = 119
        Me.txt_IncNumOtherShares.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncValAmalgamation
        '
        Me.txt_IncValAmalgamation.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValAmalgamation.Backcolor = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.ConnectToListView = False
        Me.txt_IncValAmalgamation.CustomInputTypeString = Nothing
        Me.txt_IncValAmalgamation.EnterColor = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValAmalgamation.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValAmalgamation.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValAmalgamation.HelpString = ""
        Me.txt_IncValAmalgamation.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValAmalgamation.IsValidated = False
        Me.txt_IncValAmalgamation.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValAmalgamation.ListView = Nothing
        Me.txt_IncValAmalgamation.Location = New System.Drawing.Point(605, 280)
        Me.txt_IncValAmalgamation.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValAmalgamation.MandatoryField = False
        Me.txt_IncValAmalgamation.Max = CType(0, Long)
        Me.txt_IncValAmalgamation.Min = CType(0, Long)
        Me.txt_IncValAmalgamation.Name = "txt_IncValAmalgamation"
        Me.txt_IncValAmalgamation.OnEnterBackMoveFocus = False
        Me.txt_IncValAmalgamation.OnLeftRightMoveFocus = False
        Me.txt_IncValAmalgamation.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValAmalgamation.RegularExpression = Nothing
        Me.txt_IncValAmalgamation.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValAmalgamation.SearchColumnIndex = 0
        Me.txt_IncValAmalgamation.ShowHelp = False
        Me.txt_IncValAmalgamation.ShowMessage = False
        Me.txt_IncValAmalgamation.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValAmalgamation.TabIndex = 138
        Me.txt_IncValAmalgamation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumAmalgamation
        '
        Me.txt_IncNumAmalgamation.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumAmalgamation.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.ConnectToListView = False
        Me.txt_IncNumAmalgamation.CustomInputTypeString = Nothing
        Me.txt_IncNumAmalgamation.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumAmalgamation.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAmalgamation.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAmalgamation.HelpString = ""
        Me.txt_IncNumAmalgamation.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumAmalgamation.IsValidated = False
        Me.txt_IncNumAmalgamation.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAmalgamation.ListView = Nothing
        Me.txt_IncNumAmalgamation.Location = New System.Drawing.Point(509, 280)
        Me.txt_IncNumAmalgamation.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumAmalgamation.MandatoryField = False
        Me.txt_IncNumAmalgamation.Max = CType(0, Long)
        Me.txt_IncNumAmalgamation.Min = CType(0, Long)
        Me.txt_IncNumAmalgamation.Name = "txt_IncNumAmalgamation"
        Me.txt_IncNumAmalgamation.OnEnterBackMoveFocus = False
        Me.txt_IncNumAmalgamation.OnLeftRightMoveFocus = False
        Me.txt_IncNumAmalgamation.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumAmalgamation.RegularExpression = Nothing
        Me.txt_IncNumAmalgamation.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumAmalgamation.SearchColumnIndex = 0
        Me.txt_IncNumAmalgamation.ShowHelp = False
        Me.txt_IncNumAmalgamation.ShowMessage = False
        Me.txt_IncNumAmalgamation.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumAmalgamation.TabIndex = 137
        Me.txt_IncNumAmalgamation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncValCash
        '
        Me.txt_IncValCash.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValCash.Backcolor = System.Drawing.Color.White
        Me.txt_IncValCash.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValCash.ConnectToListView = False
        Me.txt_IncValCash.CustomInputTypeString = Nothing
        Me.txt_IncValCash.EnterColor = System.Drawing.Color.White
        Me.txt_IncValCash.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValCash.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValCash.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValCash.HelpString = ""
        Me.txt_IncValCash.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValCash.IsValidated = False
        Me.txt_IncValCash.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValCash.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValCash.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValCash.ListView = Nothing
        Me.txt_IncValCash.Location = New System.Drawing.Point(605, 255)
        Me.txt_IncValCash.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValCash.MandatoryField = False
        Me.txt_IncValCash.Max = CType(0, Long)
        Me.txt_IncValCash.Min = CType(0, Long)
        Me.txt_IncValCash.Name = "txt_IncValCash"
        Me.txt_IncValCash.OnEnterBackMoveFocus = False
        Me.txt_IncValCash.OnLeftRightMoveFocus = False
        Me.txt_IncValCash.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValCash.RegularExpression = Nothing
        Me.txt_IncValCash.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValCash.SearchColumnIndex = 0
        Me.txt_IncValCash.ShowHelp = False
        Me.txt_IncValCash.ShowMessage = False
        Me.txt_IncValCash.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValCash.TabIndex = 136
        Me.txt_IncValCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumCash
        '
        Me.txt_IncNumCash.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumCash.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumCash.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumCash.ConnectToListView = False
        Me.txt_IncNumCash.CustomInputTypeString = Nothing
        Me.txt_IncNumCash.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumCash.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumCash.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumCash.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumCash.HelpString = ""
        Me.txt_IncNumCash.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumCash.IsValidated = False
        Me.txt_IncNumCash.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumCash.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumCash.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumCash.ListView = Nothing
        Me.txt_IncNumCash.Location = New System.Drawing.Point(509, 255)
        Me.txt_IncNumCash.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumCash.MandatoryField = False
        Me.txt_IncNumCash.Max = CType(0, Long)
        Me.txt_IncNumCash.Min = CType(0, Long)
        Me.txt_IncNumCash.Name = "txt_IncNumCash"
        Me.txt_IncNumCash.OnEnterBackMoveFocus = False
        Me.txt_IncNumCash.OnLeftRightMoveFocus = False
        Me.txt_IncNumCash.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumCash.RegularExpression = Nothing
        Me.txt_IncNumCash.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumCash.SearchColumnIndex = 0
        Me.txt_IncNumCash.ShowHelp = False
        Me.txt_IncNumCash.ShowMessage = False
        Me.txt_IncNumCash.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumCash.TabIndex = 134
        Me.txt_IncNumCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncValAllotment
        '
        Me.txt_IncValAllotment.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValAllotment.Backcolor = System.Drawing.Color.White
        Me.txt_IncValAllotment.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValAllotment.ConnectToListView = False
        Me.txt_IncValAllotment.CustomInputTypeString = Nothing
        Me.txt_IncValAllotment.EnterColor = System.Drawing.Color.White
        Me.txt_IncValAllotment.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValAllotment.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValAllotment.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValAllotment.HelpString = ""
        Me.txt_IncValAllotment.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValAllotment.IsValidated = False
        Me.txt_IncValAllotment.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValAllotment.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValAllotment.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValAllotment.ListView = Nothing
        Me.txt_IncValAllotment.Location = New System.Drawing.Point(605, 135)
        Me.txt_IncValAllotment.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValAllotment.MandatoryField = False
        Me.txt_IncValAllotment.Max = CType(0, Long)
        Me.txt_IncValAllotment.Min = CType(0, Long)
        Me.txt_IncValAllotment.Name = "txt_IncValAllotment"
        Me.txt_IncValAllotment.OnEnterBackMoveFocus = False
        Me.txt_IncValAllotment.OnLeftRightMoveFocus = False
        Me.txt_IncValAllotment.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValAllotment.RegularExpression = Nothing
        Me.txt_IncValAllotment.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValAllotment.SearchColumnIndex = 0
        Me.txt_IncValAllotment.ShowHelp = False
        Me.txt_IncValAllotment.ShowMessage = False
        Me.txt_IncValAllotment.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValAllotment.TabIndex = 126
        Me.txt_IncValAllotment.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumAllotment
        '
        Me.txt_IncNumAllotment.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumAllotment.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumAllotment.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumAllotment.ConnectToListView = False
        Me.txt_IncNumAllotment.CustomInputTypeString = Nothing
        Me.txt_IncNumAllotment.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumAllotment.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumAllotment.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAllotment.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAllotment.HelpString = ""
        Me.txt_IncNumAllotment.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumAllotment.IsValidated = False
        Me.txt_IncNumAllotment.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumAllotment.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumAllotment.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAllotment.ListView = Nothing
        Me.txt_IncNumAllotment.Location = New System.Drawing.Point(509, 135)
        Me.txt_IncNumAllotment.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumAllotment.MandatoryField = False
        Me.txt_IncNumAllotment.Max = CType(0, Long)
        Me.txt_IncNumAllotment.Min = CType(0, Long)
        Me.txt_IncNumAllotment.Name = "txt_IncNumAllotment"
        Me.txt_IncNumAllotment.OnEnterBackMoveFocus = False
        Me.txt_IncNumAllotment.OnLeftRightMoveFocus = False
        Me.txt_IncNumAllotment.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumAllotment.RegularExpression = Nothing
        Me.txt_IncNumAllotment.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumAllotment.SearchColumnIndex = 0
        Me.txt_IncNumAllotment.ShowHelp = False
        Me.txt_IncNumAllotment.ShowMessage = False
        Me.txt_IncNumAllotment.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumAllotment.TabIndex = 125
        Me.txt_IncNumAllotment.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncValPlacement
        '
        Me.txt_IncValPlacement.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValPlacement.Backcolor = System.Drawing.Color.White
        Me.txt_IncValPlacement.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValPlacement.ConnectToListView = False
        Me.txt_IncValPlacement.CustomInputTypeString = Nothing
        Me.txt_IncValPlacement.EnterColor = System.Drawing.Color.White
        Me.txt_IncValPlacement.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValPlacement.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValPlacement.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValPlacement.HelpString = ""
        Me.txt_IncValPlacement.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValPlacement.IsValidated = False
        Me.txt_IncValPlacement.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValPlacement.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValPlacement.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValPlacement.ListView = Nothing
        Me.txt_IncValPlacement.Location = New System.Drawing.Point(605, 223)
        Me.txt_IncValPlacement.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValPlacement.MandatoryField = False
        Me.txt_IncValPlacement.Max = CType(0, Long)
        Me.txt_IncValPlacement.Min = CType(0, Long)
        Me.txt_IncValPlacement.Name = "txt_IncValPlacement"
        Me.txt_IncValPlacement.OnEnterBackMoveFocus = False
        Me.txt_IncValPlacement.OnLeftRightMoveFocus = False
        Me.txt_IncValPlacement.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValPlacement.RegularExpression = Nothing
        Me.txt_IncValPlacement.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValPlacement.SearchColumnIndex = 0
        Me.txt_IncValPlacement.ShowHelp = False
        Me.txt_IncValPlacement.ShowMessage = False
        Me.txt_IncValPlacement.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValPlacement.TabIndex = 130
        Me.txt_IncValPlacement.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumPlacement
        '
        Me.txt_IncNumPlacement.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumPlacement.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumPlacement.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumPlacement.ConnectToListView = False
        Me.txt_IncNumPlacement.CustomInputTypeString = Nothing
        Me.txt_IncNumPlacement.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumPlacement.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumPlacement.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPlacement.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPlacement.HelpString = ""
        Me.txt_IncNumPlacement.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumPlacement.IsValidated = False
        Me.txt_IncNumPlacement.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumPlacement.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumPlacement.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPlacement.ListView = Nothing
        Me.txt_IncNumPlacement.Location = New System.Drawing.Point(509, 223)
        Me.txt_IncNumPlacement.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumPlacement.MandatoryField = False
        Me.txt_IncNumPlacement.Max = CType(0, Long)
        Me.txt_IncNumPlacement.Min = CType(0, Long)
        Me.txt_IncNumPlacement.Name = "txt_IncNumPlacement"
        Me.txt_IncNumPlacement.OnEnterBackMoveFocus = False
        Me.txt_IncNumPlacement.OnLeftRightMoveFocus = False
        Me.txt_IncNumPlacement.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumPlacement.RegularExpression = Nothing
        Me.txt_IncNumPlacement.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumPlacement.SearchColumnIndex = 0
        Me.txt_IncNumPlacement.ShowHelp = False
        Me.txt_IncNumPlacement.ShowMessage = False
        Me.txt_IncNumPlacement.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumPlacement.TabIndex = 129
        Me.txt_IncNumPlacement.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncValRights
        '
        Me.txt_IncValRights.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValRights.Backcolor = System.Drawing.Color.White
        Me.txt_IncValRights.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValRights.ConnectToListView = False
        Me.txt_IncValRights.CustomInputTypeString = Nothing
        Me.txt_IncValRights.EnterColor = System.Drawing.Color.White
        Me.txt_IncValRights.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValRights.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValRights.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValRights.HelpString = ""
        Me.txt_IncValRights.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValRights.IsValidated = False
        Me.txt_IncValRights.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValRights.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValRights.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValRights.ListView = Nothing
        Me.txt_IncValRights.Location = New System.Drawing.Point(605, 183)
        Me.txt_IncValRights.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValRights.MandatoryField = False
        Me.txt_IncValRights.Max = CType(0, Long)
        Me.txt_IncValRights.Min = CType(0, Long)
        Me.txt_IncValRights.Name = "txt_IncValRights"
        Me.txt_IncValRights.OnEnterBackMoveFocus = False
        Me.txt_IncValRights.OnLeftRightMoveFocus = False
        Me.txt_IncValRights.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValRights.RegularExpression = Nothing
        Me.txt_IncValRights.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValRights.SearchColumnIndex = 0
        Me.txt_IncValRights.ShowHelp = False
        Me.txt_IncValRights.ShowMessage = False
        Me.txt_IncValRights.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValRights.TabIndex = 134
        Me.txt_IncValRights.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumRights
        '
        Me.txt_IncNumRights.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumRights.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumRights.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumRights.ConnectToListView = False
        Me.txt_IncNumRights.CustomInputTypeString = Nothing
        Me.txt_IncNumRights.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumRights.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumRights.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumRights.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumRights.HelpString = ""
        Me.txt_IncNumRights.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumRights.IsValidated = False
        Me.txt_IncNumRights.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumRights.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumRights.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumRights.ListView = Nothing
        Me.txt_IncNumRights.Location = New System.Drawing.Point(509, 183)
        Me.txt_IncNumRights.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumRights.MandatoryField = False
        Me.txt_IncNumRights.Max = CType(0, Long)
        Me.txt_IncNumRights.Min = CType(0, Long)
        Me.txt_IncNumRights.Name = "txt_IncNumRights"
        Me.txt_IncNumRights.OnEnterBackMoveFocus = False
        Me.txt_IncNumRights.OnLeftRightMoveFocus = False
        Me.txt_IncNumRights.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumRights.RegularExpression = Nothing
        Me.txt_IncNumRights.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumRights.SearchColumnIndex = 0
        Me.txt_IncNumRights.ShowHelp = False
        Me.txt_IncNumRights.ShowMessage = False
        Me.txt_IncNumRights.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumRights.TabIndex = 133
        Me.txt_IncNumRights.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncValBonusShares
        '
        Me.txt_IncValBonusShares.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValBonusShares.Backcolor = System.Drawing.Color.White
        Me.txt_IncValBonusShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValBonusShares.ConnectToListView = False
        Me.txt_IncValBonusShares.CustomInputTypeString = Nothing
        Me.txt_IncValBonusShares.EnterColor = System.Drawing.Color.White
        Me.txt_IncValBonusShares.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValBonusShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValBonusShares.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValBonusShares.HelpString = ""
        Me.txt_IncValBonusShares.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValBonusShares.IsValidated = False
        Me.txt_IncValBonusShares.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValBonusShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValBonusShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValBonusShares.ListView = Nothing
        Me.txt_IncValBonusShares.Location = New System.Drawing.Point(605, 95)
        Me.txt_IncValBonusShares.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValBonusShares.MandatoryField = False
        Me.txt_IncValBonusShares.Max = CType(0, Long)
        Me.txt_IncValBonusShares.Min = CType(0, Long)
        Me.txt_IncValBonusShares.Name = "txt_IncValBonusShares"
        Me.txt_IncValBonusShares.OnEnterBackMoveFocus = False
        Me.txt_IncValBonusShares.OnLeftRightMoveFocus = False
        Me.txt_IncValBonusShares.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValBonusShares.RegularExpression = Nothing
        Me.txt_IncValBonusShares.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValBonusShares.SearchColumnIndex = 0
        Me.txt_IncValBonusShares.ShowHelp = False
        Me.txt_IncValBonusShares.ShowMessage = False
        Me.txt_IncValBonusShares.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValBonusShares.TabIndex = 123
        Me.txt_IncValBonusShares.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumBonusShares
        '
        Me.txt_IncNumBonusShares.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumBonusShares.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.ConnectToListView = False
        Me.txt_IncNumBonusShares.CustomInputTypeString = Nothing
        Me.txt_IncNumBonusShares.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumBonusShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumBonusShares.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumBonusShares.HelpString = ""
        Me.txt_IncNumBonusShares.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumBonusShares.IsValidated = False
        Me.txt_IncNumBonusShares.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumBonusShares.ListView = Nothing
        Me.txt_IncNumBonusShares.Location = New System.Drawing.Point(509, 95)
        Me.txt_IncNumBonusShares.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumBonusShares.MandatoryField = False
        Me.txt_IncNumBonusShares.Max = CType(0, Long)
        Me.txt_IncNumBonusShares.Min = CType(0, Long)
        Me.txt_IncNumBonusShares.Name = "txt_IncNumBonusShares"
        Me.txt_IncNumBonusShares.OnEnterBackMoveFocus = False
        Me.txt_IncNumBonusShares.OnLeftRightMoveFocus = False
        Me.txt_IncNumBonusShares.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumBonusShares.RegularExpression = Nothing
        Me.txt_IncNumBonusShares.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumBonusShares.SearchColumnIndex = 0
        Me.txt_IncNumBonusShares.ShowHelp = False
        Me.txt_IncNumBonusShares.ShowMessage = False
        Me.txt_IncNumBonusShares.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumBonusShares.TabIndex = 122
        Me.txt_IncNumBonusShares.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncValPublicOffering
        '
        Me.txt_IncValPublicOffering.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncValPublicOffering.Backcolor = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.ConnectToListView = False
        Me.txt_IncValPublicOffering.CustomInputTypeString = Nothing
        Me.txt_IncValPublicOffering.EnterColor = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncValPublicOffering.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValPublicOffering.ForeColor = System.Drawing.Color.Black
        Me.txt_IncValPublicOffering.HelpString = ""
        Me.txt_IncValPublicOffering.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncValPublicOffering.IsValidated = False
        Me.txt_IncValPublicOffering.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValPublicOffering.ListView = Nothing
        Me.txt_IncValPublicOffering.Location = New System.Drawing.Point(605, 303)
        Me.txt_IncValPublicOffering.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncValPublicOffering.MandatoryField = False
        Me.txt_IncValPublicOffering.Max = CType(0, Long)
        Me.txt_IncValPublicOffering.Min = CType(0, Long)
        Me.txt_IncValPublicOffering.Name = "txt_IncValPublicOffering"
        Me.txt_IncValPublicOffering.OnEnterBackMoveFocus = False
        Me.txt_IncValPublicOffering.OnLeftRightMoveFocus = False
        Me.txt_IncValPublicOffering.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncValPublicOffering.RegularExpression = Nothing
        Me.txt_IncValPublicOffering.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValPublicOffering.SearchColumnIndex = 0
        Me.txt_IncValPublicOffering.ShowHelp = False
        Me.txt_IncValPublicOffering.ShowMessage = False
        Me.txt_IncValPublicOffering.Size = New System.Drawing.Size(216, 21)
        Me.txt_IncValPublicOffering.TabIndex = 142
        Me.txt_IncValPublicOffering.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_IncNumPublicOffering
        '
        Me.txt_IncNumPublicOffering.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_IncNumPublicOffering.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.ConnectToListView = False
        Me.txt_IncNumPublicOffering.CustomInputTypeString = Nothing
        Me.txt_IncNumPublicOffering.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_IncNumPublicOffering.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPublicOffering.ForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPublicOffering.HelpString = ""
        Me.txt_IncNumPublicOffering.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_IncNumPublicOffering.IsValidated = False
        Me.txt_IncNumPublicOffering.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPublicOffering.ListView = Nothing
        Me.txt_IncNumPublicOffering.Location = New System.Drawing.Point(509, 303)
        Me.txt_IncNumPublicOffering.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_IncNumPublicOffering.MandatoryField = False
        Me.txt_IncNumPublicOffering.Max = CType(0, Long)
        Me.txt_IncNumPublicOffering.Min = CType(0, Long)
        Me.txt_IncNumPublicOffering.Name = "txt_IncNumPublicOffering"
        Me.txt_IncNumPublicOffering.OnEnterBackMoveFocus = False
        Me.txt_IncNumPublicOffering.OnLeftRightMoveFocus = False
        Me.txt_IncNumPublicOffering.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_IncNumPublicOffering.RegularExpression = Nothing
        Me.txt_IncNumPublicOffering.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumPublicOffering.SearchColumnIndex = 0
        Me.txt_IncNumPublicOffering.ShowHelp = False
        Me.txt_IncNumPublicOffering.ShowMessage = False
        Me.txt_IncNumPublicOffering.Size = New System.Drawing.Size(90, 21)
        Me.txt_IncNumPublicOffering.TabIndex = 141
        Me.txt_IncNumPublicOffering.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(48, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(384, 21)
        Me.Label2.TabIndex = 708
        Me.Label2.Text = "Currency : "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(576, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 21)
        Me.Label3.TabIndex = 708
        Me.Label3.Text = "Units"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt_DecValTotal)
        Me.GroupBox2.Controls.Add(Me.txt_DecNumTotal)
        Me.GroupBox2.Controls.Add(Me.txt_DecValOtherShares)
        Me.GroupBox2.Controls.Add(Me.txt_DecNumOtherShares)
        Me.GroupBox2.Controls.Add(Me.txt_DecValBoughtBack)
        Me.GroupBox2.Controls.Add(Me.txt_DecNumBoughtBack)
        Me.GroupBox2.Controls.Add(Me.txt_DecValRedeemed)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.txt_DecNumRedeemed)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(16, 560)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(864, 152)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Decrease"
        '
        'txt_DecValTotal
        '
        Me.txt_DecValTotal.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_DecValTotal.Backcolor = System.Drawing.Color.White
        Me.txt_DecValTotal.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecValTotal.ConnectToListView = False
        Me.txt_DecValTotal.CustomInputTypeString = Nothing
        Me.txt_DecValTotal.EnterColor = System.Drawing.Color.White
        Me.txt_DecValTotal.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_DecValTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecValTotal.ForeColor = System.Drawing.Color.Black
        Me.txt_DecValTotal.HelpString = ""
        Me.txt_DecValTotal.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_DecValTotal.IsValidated = False
        Me.txt_DecValTotal.LeaveColor = System.Drawing.Color.White
        Me.txt_DecValTotal.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecValTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecValTotal.ListView = Nothing
        Me.txt_DecValTotal.Location = New System.Drawing.Point(605, 119)
        Me.txt_DecValTotal.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_DecValTotal.MandatoryField = False
        Me.txt_DecValTotal.Max = CType(0, Long)
        Me.txt_DecValTotal.Min = CType(0, Long)
        Me.txt_DecValTotal.Name = "txt_DecValTotal"
        Me.txt_DecValTotal.OnEnterBackMoveFocus = False
        Me.txt_DecValTotal.OnLeftRightMoveFocus = False
        Me.txt_DecValTotal.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_DecValTotal.RegularExpression = Nothing
        Me.txt_DecValTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_DecValTotal.SearchColumnIndex = 0
        Me.txt_DecValTotal.ShowHelp = False
        Me.txt_DecValTotal.ShowMessage = False
        Me.txt_DecValTotal.Size = New System.Drawing.Size(216, 21)
        Me.txt_DecValTotal.TabIndex = 160
        Me.txt_DecValTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_DecNumTotal
        '
        Me.txt_DecNumTotal.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_DecNumTotal.Backcolor = System.Drawing.Color.White
        Me.txt_DecNumTotal.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecNumTotal.ConnectToListView = False
        Me.txt_DecNumTotal.CustomInputTypeString = Nothing
        Me.txt_DecNumTotal.EnterColor = System.Drawing.Color.White
        Me.txt_DecNumTotal.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_DecNumTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecNumTotal.ForeColor = System.Drawing.Color.Black
        Me.txt_DecNumTotal.HelpString = ""
        Me.txt_DecNumTotal.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_DecNumTotal.IsValidated = False
        Me.txt_DecNumTotal.LeaveColor = System.Drawing.Color.White
        Me.txt_DecNumTotal.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecNumTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecNumTotal.ListView = Nothing
        Me.txt_DecNumTotal.Location = New System.Drawing.Point(509, 119)
        Me.txt_DecNumTotal.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_DecNumTotal.MandatoryField = False
        Me.txt_DecNumTotal.Max = CType(0, Long)
        Me.txt_DecNumTotal.Min = CType(0, Long)
        Me.txt_DecNumTotal.Name = "txt_DecNumTotal"
        Me.txt_DecNumTotal.OnEnterBackMoveFocus = False
        Me.txt_DecNumTotal.OnLeftRightMoveFocus = False
        Me.txt_DecNumTotal.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_DecNumTotal.RegularExpression = Nothing
        Me.txt_DecNumTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_DecNumTotal.SearchColumnIndex = 0
        Me.txt_DecNumTotal.ShowHelp = False
        Me.txt_DecNumTotal.ShowMessage = False
        Me.txt_DecNumTotal.Size = New System.Drawing.Size(90, 21)
        Me.txt_DecNumTotal.TabIndex = 161
        Me.txt_DecNumTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_DecValOtherShares
        '
        Me.txt_DecValOtherShares.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_DecValOtherShares.Backcolor = System.Drawing.Color.White
        Me.txt_DecValOtherShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecValOtherShares.ConnectToListView = False
        Me.txt_DecValOtherShares.CustomInputTypeString = Nothing
        Me.txt_DecValOtherShares.EnterColor = System.Drawing.Color.White
        Me.txt_DecValOtherShares.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_DecValOtherShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecValOtherShares.ForeColor = System.Drawing.Color.Black
        Me.txt_DecValOtherShares.HelpString = ""
        Me.txt_DecValOtherShares.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_DecValOtherShares.IsValidated = False
        Me.txt_DecValOtherShares.LeaveColor = System.Drawing.Color.White
        Me.txt_DecValOtherShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecValOtherShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecValOtherShares.ListView = Nothing
        Me.txt_DecValOtherShares.Location = New System.Drawing.Point(605, 23)
        Me.txt_DecValOtherShares.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_DecValOtherShares.MandatoryField = False
        Me.txt_DecValOtherShares.Max = CType(0, Long)
        Me.txt_DecValOtherShares.Min = CType(0, Long)
        Me.txt_DecValOtherShares.Name = "txt_DecValOtherShares"
        Me.txt_DecValOtherShares.OnEnterBackMoveFocus = False
        Me.txt_DecValOtherShares.OnLeftRightMoveFocus = False
        Me.txt_DecValOtherShares.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_DecValOtherShares.RegularExpression = Nothing
        Me.txt_DecValOtherShares.RegularExpressionErrorMessage = Nothing
        Me.txt_DecValOtherShares.SearchColumnIndex = 0
        Me.txt_DecValOtherShares.ShowHelp = False
        Me.txt_DecValOtherShares.ShowMessage = False
        Me.txt_DecValOtherShares.Size = New System.Drawing.Size(216, 21)
        Me.txt_DecValOtherShares.TabIndex = 157
        Me.txt_DecValOtherShares.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_DecNumOtherShares
        '
        Me.txt_DecNumOtherShares.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_DecNumOtherShares.Backcolor = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.ConnectToListView = False
        Me.txt_DecNumOtherShares.CustomInputTypeString = Nothing
        Me.txt_DecNumOtherShares.EnterColor = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_DecNumOtherShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecNumOtherShares.ForeColor = System.Drawing.Color.Black
        Me.txt_DecNumOtherShares.HelpString = ""
        Me.txt_DecNumOtherShares.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_DecNumOtherShares.IsValidated = False
        Me.txt_DecNumOtherShares.LeaveColor = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecNumOtherShares.ListView = Nothing
        Me.txt_DecNumOtherShares.Location = New System.Drawing.Point(509, 23)
        Me.txt_DecNumOtherShares.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_DecNumOtherShares.MandatoryField = False
        Me.txt_DecNumOtherShares.Max = CType(0, Long)
        Me.txt_DecNumOtherShares.Min = CType(0, Long)
        Me.txt_DecNumOtherShares.Name = "txt_DecNumOtherShares"
        Me.txt_DecNumOtherShares.OnEnterBackMoveFocus = False
        Me.txt_DecNumOtherShares.OnLeftRightMoveFocus = False
        Me.txt_DecNumOtherShares.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_DecNumOtherShares.RegularExpression = Nothing
        Me.txt_DecNumOtherShares.RegularExpressionErrorMessage = Nothing
        Me.txt_DecNumOtherShares.SearchColumnIndex = 0
        Me.txt_DecNumOtherShares.ShowHelp = False
        Me.txt_DecNumOtherShares.ShowMessage = False
        Me.txt_DecNumOtherShares.Size = New System.Drawing.Size(90, 21)
        Me.txt_DecNumOtherShares.TabIndex = 155
        Me.txt_DecNumOtherShares.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_DecValBoughtBack
        '
        Me.txt_DecValBoughtBack.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_DecValBoughtBack.Backcolor = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.ConnectToListView = False
        Me.txt_DecValBoughtBack.CustomInputTypeString = Nothing
        Me.txt_DecValBoughtBack.EnterColor = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_DecValBoughtBack.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecValBoughtBack.ForeColor = System.Drawing.Color.Black
        Me.txt_DecValBoughtBack.HelpString = ""
        Me.txt_DecValBoughtBack.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_DecValBoughtBack.IsValidated = False
        Me.txt_DecValBoughtBack.LeaveColor = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecValBoughtBack.ListView = Nothing
        Me.txt_DecValBoughtBack.Location = New System.Drawing.Point(605, 87)
        Me.txt_DecValBoughtBack.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_DecValBoughtBack.MandatoryField = False
        Me.txt_DecValBoughtBack.Max = CType(0, Long)
        Me.txt_DecValBoughtBack.Min = CType(0, Long)
        Me.txt_DecValBoughtBack.Name = "txt_DecValBoughtBack"
        Me.txt_DecValBoughtBack.OnEnterBackMoveFocus = False
        Me.txt_DecValBoughtBack.OnLeftRightMoveFocus = False
        Me.txt_DecValBoughtBack.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_DecValBoughtBack.RegularExpression = Nothing
        Me.txt_DecValBoughtBack.RegularExpressionErrorMessage = Nothing
        Me.txt_DecValBoughtBack.SearchColumnIndex = 0
        Me.txt_DecValBoughtBack.ShowHelp = False
        Me.txt_DecValBoughtBack.ShowMessage = False
        Me.txt_DecValBoughtBack.Size = New System.Drawing.Size(216, 21)
        Me.txt_DecValBoughtBack.TabIndex = 159
        Me.txt_DecValBoughtBack.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_DecNumBoughtBack
        '
        Me.txt_DecNumBoughtBack.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_DecNumBoughtBack.Backcolor = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.ConnectToListView = False
        Me.txt_DecNumBoughtBack.CustomInputTypeString = Nothing
        Me.txt_DecNumBoughtBack.EnterColor = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_DecNumBoughtBack.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecNumBoughtBack.ForeColor = System.Drawing.Color.Black
        Me.txt_DecNumBoughtBack.HelpString = ""
        Me.txt_DecNumBoughtBack.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_DecNumBoughtBack.IsValidated = False
        Me.txt_DecNumBoughtBack.LeaveColor = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecNumBoughtBack.ListView = Nothing
        Me.txt_DecNumBoughtBack.Location = New System.Drawing.Point(509, 87)
        Me.txt_DecNumBoughtBack.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_DecNumBoughtBack.MandatoryField = False
        Me.txt_DecNumBoughtBack.Max = CType(0, Long)
        Me.txt_DecNumBoughtBack.Min = CType(0, Long)
        Me.txt_DecNumBoughtBack.Name = "txt_DecNumBoughtBack"
        Me.txt_DecNumBoughtBack.OnEnterBackMoveFocus = False
        Me.txt_DecNumBoughtBack.OnLeftRightMoveFocus = False
        Me.txt_DecNumBoughtBack.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_DecNumBoughtBack.RegularExpression = Nothing
        Me.txt_DecNumBoughtBack.RegularExpressionErrorMessage = Nothing
        Me.txt_DecNumBoughtBack.SearchColumnIndex = 0
        Me.txt_DecNumBoughtBack.ShowHelp = False
        Me.txt_DecNumBoughtBack.ShowMessage = False
        Me.txt_DecNumBoughtBack.Size = New System.Drawing.Size(90, 21)
        Me.txt_DecNumBoughtBack.TabIndex = 158
        Me.txt_DecNumBoughtBack.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_DecValRedeemed
        '
        Me.txt_DecValRedeemed.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_DecValRedeemed.Backcolor = System.Drawing.Color.White
        Me.txt_DecValRedeemed.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecValRedeemed.ConnectToListView = False
        Me.txt_DecValRedeemed.CustomInputTypeString = Nothing
        Me.txt_DecValRedeemed.EnterColor = System.Drawing.Color.White
        Me.txt_DecValRedeemed.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_DecValRedeemed.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecValRedeemed.ForeColor = System.Drawing.Color.Black
        Me.txt_DecValRedeemed.HelpString = ""
        Me.txt_DecValRedeemed.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_DecValRedeemed.IsValidated = False
        Me.txt_DecValRedeemed.LeaveColor = System.Drawing.Color.White
        Me.txt_DecValRedeemed.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecValRedeemed.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecValRedeemed.ListView = Nothing
        Me.txt_DecValRedeemed.Location = New System.Drawing.Point(605, 55)
        Me.txt_DecValRedeemed.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_DecValRedeemed.MandatoryField = False
        Me.txt_DecValRedeemed.Max = CType(0, Long)
        Me.txt_DecValRedeemed.Min = CType(0, Long)
        Me.txt_DecValRedeemed.Name = "txt_DecValRedeemed"
        Me.txt_DecValRedeemed.OnEnterBackMoveFocus = False
        Me.txt_DecValRedeemed.OnLeftRightMoveFocus = False
        Me.txt_DecValRedeemed.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_DecValRedeemed.RegularExpression = Nothing
        Me.txt_DecValRedeemed.RegularExpressionErrorMessage = Nothing
        Me.txt_DecValRedeemed.SearchColumnIndex = 0
        Me.txt_DecValRedeemed.ShowHelp = False
        Me.txt_DecValRedeemed.ShowMessage = False
        Me.txt_DecValRedeemed.Size = New System.Drawing.Size(216, 21)
        Me.txt_DecValRedeemed.TabIndex = 164
        Me.txt_DecValRedeemed.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(509, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(90, 21)
        Me.Label21.TabIndex = 713
        Me.Label21.Text = "No of Shares"
        '
        'txt_DecNumRedeemed
        '
        Me.txt_DecNumRedeemed.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_DecNumRedeemed.Backcolor = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.ConnectToListView = False
        Me.txt_DecNumRedeemed.CustomInputTypeString = Nothing
        Me.txt_DecNumRedeemed.EnterColor = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_DecNumRedeemed.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecNumRedeemed.ForeColor = System.Drawing.Color.Black
        Me.txt_DecNumRedeemed.HelpString = ""
        Me.txt_DecNumRedeemed.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_DecNumRedeemed.IsValidated = False
        Me.txt_DecNumRedeemed.LeaveColor = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecNumRedeemed.ListView = Nothing
        Me.txt_DecNumRedeemed.Location = New System.Drawing.Point(509, 55)
        Me.txt_DecNumRedeemed.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_DecNumRedeemed.MandatoryField = False
        Me.txt_DecNumRedeemed.Max = CType(0, Long)
        Me.txt_DecNumRedeemed.Min = CType(0, Long)
        Me.txt_DecNumRedeemed.Name = "txt_DecNumRedeemed"
        Me.txt_DecNumRedeemed.OnEnterBackMoveFocus = False
        Me.txt_DecNumRedeemed.OnLeftRightMoveFocus = False
        Me.txt_DecNumRedeemed.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_DecNumRedeemed.RegularExpression = Nothing
        Me.txt_DecNumRedeemed.RegularExpressionErrorMessage = Nothing
        Me.txt_DecNumRedeemed.SearchColumnIndex = 0
        Me.txt_DecNumRedeemed.ShowHelp = False
        Me.txt_DecNumRedeemed.ShowMessage = False
        Me.txt_DecNumRedeemed.Size = New System.Drawing.Size(90, 21)
        Me.txt_DecNumRedeemed.TabIndex = 163
        Me.txt_DecNumRedeemed.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(24, 56)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(168, 21)
        Me.Label20.TabIndex = 134
        Me.Label20.Text = "Redeemed"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(24, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(168, 21)
        Me.Label18.TabIndex = 124
        Me.Label18.Text = "Other Shares Added"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(24, 88)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(168, 21)
        Me.Label19.TabIndex = 135
        Me.Label19.Text = "Bought Back"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(576, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 21)
        Me.Label4.TabIndex = 713
        Me.Label4.Text = "Rm"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(48, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(384, 21)
        Me.Label5.TabIndex = 713
        Me.Label5.Text = "(State Minus Figure where applicable)"
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(792, 824)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(88, 24)
        Me.btn_Close.TabIndex = 7
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = False
        '
        'btn_ClearAll
        '
        Me.btn_ClearAll.Location = New System.Drawing.Point(600, 824)
        Me.btn_ClearAll.Name = "btn_ClearAll"
        Me.btn_ClearAll.Size = New System.Drawing.Size(88, 24)
        Me.btn_ClearAll.TabIndex = 5
        Me.btn_ClearAll.Text = "Clear"
        Me.btn_ClearAll.UseVisualStyleBackColor = False
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(696, 824)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(88, 24)
        Me.btn_Save.TabIndex = 6
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txt_ValEnding)
        Me.GroupBox3.Controls.Add(Me.txt_NumEnding)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 760)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(864, 56)
        Me.GroupBox3.TabIndex = 168
        Me.GroupBox3.TabStop = False
        '
        'txt_ValEnding
        '
        Me.txt_ValEnding.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_ValEnding.Backcolor = System.Drawing.Color.White
        Me.txt_ValEnding.Backcolor1 = System.Drawing.Color.White
        Me.txt_ValEnding.ConnectToListView = False
        Me.txt_ValEnding.CustomInputTypeString = Nothing
        Me.txt_ValEnding.EnterColor = System.Drawing.Color.White
        Me.txt_ValEnding.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_ValEnding.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ValEnding.ForeColor = System.Drawing.Color.Black
        Me.txt_ValEnding.HelpString = ""
        Me.txt_ValEnding.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_ValEnding.IsValidated = False
        Me.txt_ValEnding.LeaveColor = System.Drawing.Color.White
        Me.txt_ValEnding.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_ValEnding.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ValEnding.ListView = Nothing
        Me.txt_ValEnding.Location = New System.Drawing.Point(605, 24)
        Me.txt_ValEnding.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_ValEnding.MandatoryField = False
        Me.txt_ValEnding.Max = CType(0, Long)
        Me.txt_ValEnding.Min = CType(0, Long)
        Me.txt_ValEnding.Name = "txt_ValEnding"
        Me.txt_ValEnding.OnEnterBackMoveFocus = False
        Me.txt_ValEnding.OnLeftRightMoveFocus = False
        Me.txt_ValEnding.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_ValEnding.ReadOnly = True
        Me.txt_ValEnding.RegularExpression = Nothing
        Me.txt_ValEnding.RegularExpressionErrorMessage = Nothing
        Me.txt_ValEnding.SearchColumnIndex = 0
        Me.txt_ValEnding.ShowHelp = False
        Me.txt_ValEnding.ShowMessage = False
        Me.txt_ValEnding.Size = New System.Drawing.Size(216, 21)
        Me.txt_ValEnding.TabIndex = 160
        Me.txt_ValEnding.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_NumEnding
        '
        Me.txt_NumEnding.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_NumEnding.Backcolor = System.Drawing.Color.White
        Me.txt_NumEnding.Backcolor1 = System.Drawing.Color.White
        Me.txt_NumEnding.ConnectToListView = False
        Me.txt_NumEnding.CustomInputTypeString = Nothing
        Me.txt_NumEnding.EnterColor = System.Drawing.Color.White
        Me.txt_NumEnding.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_NumEnding.EnterForeColor = System.Drawing.Color.Black
        Me.txt_NumEnding.ForeColor = System.Drawing.Color.Black
        Me.txt_NumEnding.HelpString = ""
        Me.txt_NumEnding.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_NumEnding.IsValidated = False
        Me.txt_NumEnding.LeaveColor = System.Drawing.Color.White
        Me.txt_NumEnding.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_NumEnding.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_NumEnding.ListView = Nothing
        Me.txt_NumEnding.Location = New System.Drawing.Point(509, 24)
        Me.txt_NumEnding.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_NumEnding.MandatoryField = False
        Me.txt_NumEnding.Max = CType(0, Long)
        Me.txt_NumEnding.Min = CType(0, Long)
        Me.txt_NumEnding.Name = "txt_NumEnding"
        Me.txt_NumEnding.OnEnterBackMoveFocus = False
        Me.txt_NumEnding.OnLeftRightMoveFocus = False
        Me.txt_NumEnding.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_NumEnding.ReadOnly = True
        Me.txt_NumEnding.RegularExpression = Nothing
        Me.txt_NumEnding.RegularExpressionErrorMessage = Nothing
        Me.txt_NumEnding.SearchColumnIndex = 0
        Me.txt_NumEnding.ShowHelp = False
        Me.txt_NumEnding.ShowMessage = False
        Me.txt_NumEnding.Size = New System.Drawing.Size(90, 21)
        Me.txt_NumEnding.TabIndex = 159
        Me.txt_NumEnding.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txt_diffofvalue)
        Me.GroupBox4.Controls.Add(Me.txt_diffnumshare)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.txt_valueofsharecurryaer)
        Me.GroupBox4.Controls.Add(Me.txt_numofcurrshare)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Location = New System.Drawing.Point(16, 824)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(560, 90)
        Me.GroupBox4.TabIndex = 169
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Different Between Currency"
        '
        'txt_diffofvalue
        '
        Me.txt_diffofvalue.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_diffofvalue.Backcolor = System.Drawing.Color.White
        Me.txt_diffofvalue.Backcolor1 = System.Drawing.Color.White
        Me.txt_diffofvalue.ConnectToListView = False
        Me.txt_diffofvalue.CustomInputTypeString = Nothing
        Me.txt_diffofvalue.EnterColor = System.Drawing.Color.White
        Me.txt_diffofvalue.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_diffofvalue.EnterForeColor = System.Drawing.Color.Black
        Me.txt_diffofvalue.ForeColor = System.Drawing.Color.Black
        Me.txt_diffofvalue.HelpString = ""
        Me.txt_diffofvalue.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_diffofvalue.IsValidated = False
        Me.txt_diffofvalue.LeaveColor = System.Drawing.Color.White
        Me.txt_diffofvalue.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_diffofvalue.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_diffofvalue.ListView = Nothing
        Me.txt_diffofvalue.Location = New System.Drawing.Point(179, 56)
        Me.txt_diffofvalue.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_diffofvalue.MandatoryField = False
        Me.txt_diffofvalue.Max = CType(0, Long)
        Me.txt_diffofvalue.Min = CType(0, Long)
        Me.txt_diffofvalue.Name = "txt_diffofvalue"
        Me.txt_diffofvalue.OnEnterBackMoveFocus = False
        Me.txt_diffofvalue.OnLeftRightMoveFocus = False
        Me.txt_diffofvalue.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_diffofvalue.ReadOnly = True
        Me.txt_diffofvalue.RegularExpression = Nothing
        Me.txt_diffofvalue.RegularExpressionErrorMessage = Nothing
        Me.txt_diffofvalue.SearchColumnIndex = 0
        Me.txt_diffofvalue.ShowHelp = False
        Me.txt_diffofvalue.ShowMessage = False
        Me.txt_diffofvalue.Size = New System.Drawing.Size(216, 21)
        Me.txt_diffofvalue.TabIndex = 167
        Me.txt_diffofvalue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_diffnumshare
        '
        Me.txt_diffnumshare.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_diffnumshare.Backcolor = System.Drawing.Color.White
        Me.txt_diffnumshare.Backcolor1 = System.Drawing.Color.White
        Me.txt_diffnumshare.ConnectToListView = False
        Me.txt_diffnumshare.CustomInputTypeString = Nothing
        Me.txt_diffnumshare.EnterColor = System.Drawing.Color.White
        Me.txt_diffnumshare.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_diffnumshare.EnterForeColor = System.Drawing.Color.Black
        Me.txt_diffnumshare.ForeColor = System.Drawing.Color.Black
        Me.txt_diffnumshare.HelpString = ""
        Me.txt_diffnumshare.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_diffnumshare.IsValidated = False
        Me.txt_diffnumshare.LeaveColor = System.Drawing.Color.White
        Me.txt_diffnumshare.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_diffnumshare.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_diffnumshare.ListView = Nothing
        Me.txt_diffnumshare.Location = New System.Drawing.Point(179, 24)
        Me.txt_diffnumshare.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_diffnumshare.MandatoryField = False
        Me.txt_diffnumshare.Max = CType(0, Long)
        Me.txt_diffnumshare.Min = CType(0, Long)
        Me.txt_diffnumshare.Name = "txt_diffnumshare"
        Me.txt_diffnumshare.OnEnterBackMoveFocus = False
        Me.txt_diffnumshare.OnLeftRightMoveFocus = False
        Me.txt_diffnumshare.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_diffnumshare.ReadOnly = True
        Me.txt_diffnumshare.RegularExpression = Nothing
        Me.txt_diffnumshare.RegularExpressionErrorMessage = Nothing
        Me.txt_diffnumshare.SearchColumnIndex = 0
        Me.txt_diffnumshare.ShowHelp = False
        Me.txt_diffnumshare.ShowMessage = False
        Me.txt_diffnumshare.Size = New System.Drawing.Size(90, 21)
        Me.txt_diffnumshare.TabIndex = 166
        Me.txt_diffnumshare.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(16, 24)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(168, 21)
        Me.Label25.TabIndex = 724
        Me.Label25.Text = "No of Shares"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(298, 56)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 21)
        Me.Label24.TabIndex = 726
        Me.Label24.Text = "Currency II"
        '
        'txt_valueofsharecurryaer
        '
        Me.txt_valueofsharecurryaer.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_valueofsharecurryaer.Backcolor = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.Backcolor1 = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.ConnectToListView = False
        Me.txt_valueofsharecurryaer.CustomInputTypeString = Nothing
        Me.txt_valueofsharecurryaer.EnterColor = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_valueofsharecurryaer.EnterForeColor = System.Drawing.Color.Black
        Me.txt_valueofsharecurryaer.ForeColor = System.Drawing.Color.Black
        Me.txt_valueofsharecurryaer.HelpString = ""
        Me.txt_valueofsharecurryaer.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_valueofsharecurryaer.IsValidated = False
        Me.txt_valueofsharecurryaer.LeaveColor = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_valueofsharecurryaer.ListView = Nothing
        Me.txt_valueofsharecurryaer.Location = New System.Drawing.Point(378, 56)
        Me.txt_valueofsharecurryaer.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_valueofsharecurryaer.MandatoryField = False
        Me.txt_valueofsharecurryaer.Max = CType(0, Long)
        Me.txt_valueofsharecurryaer.Min = CType(0, Long)
        Me.txt_valueofsharecurryaer.Name = "txt_valueofsharecurryaer"
        Me.txt_valueofsharecurryaer.OnEnterBackMoveFocus = False
        Me.txt_valueofsharecurryaer.OnLeftRightMoveFocus = False
        Me.txt_valueofsharecurryaer.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_valueofsharecurryaer.ReadOnly = True
        Me.txt_valueofsharecurryaer.RegularExpression = Nothing
        Me.txt_valueofsharecurryaer.RegularExpressionErrorMessage = Nothing
        Me.txt_valueofsharecurryaer.SearchColumnIndex = 0
        Me.txt_valueofsharecurryaer.ShowHelp = False
        Me.txt_valueofsharecurryaer.ShowMessage = False
        Me.txt_valueofsharecurryaer.Size = New System.Drawing.Size(160, 21)
        Me.txt_valueofsharecurryaer.TabIndex = 169
        Me.txt_valueofsharecurryaer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_numofcurrshare
        '
        Me.txt_numofcurrshare.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_numofcurrshare.Backcolor = System.Drawing.Color.White
        Me.txt_numofcurrshare.Backcolor1 = System.Drawing.Color.White
        Me.txt_numofcurrshare.ConnectToListView = False
        Me.txt_numofcurrshare.CustomInputTypeString = Nothing
        Me.txt_numofcurrshare.EnterColor = System.Drawing.Color.White
        Me.txt_numofcurrshare.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_numofcurrshare.EnterForeColor = System.Drawing.Color.Black
        Me.txt_numofcurrshare.ForeColor = System.Drawing.Color.Black
        Me.txt_numofcurrshare.HelpString = ""
        Me.txt_numofcurrshare.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_numofcurrshare.IsValidated = False
        Me.txt_numofcurrshare.LeaveColor = System.Drawing.Color.White
        Me.txt_numofcurrshare.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_numofcurrshare.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_numofcurrshare.ListView = Nothing
        Me.txt_numofcurrshare.Location = New System.Drawing.Point(378, 24)
        Me.txt_numofcurrshare.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_numofcurrshare.MandatoryField = False
        Me.txt_numofcurrshare.Max = CType(0, Long)
        Me.txt_numofcurrshare.Min = CType(0, Long)
        Me.txt_numofcurrshare.Name = "txt_numofcurrshare"
        Me.txt_numofcurrshare.OnEnterBackMoveFocus = False
        Me.txt_numofcurrshare.OnLeftRightMoveFocus = False
        Me.txt_numofcurrshare.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_numofcurrshare.ReadOnly = True
        Me.txt_numofcurrshare.RegularExpression = Nothing
        Me.txt_numofcurrshare.RegularExpressionErrorMessage = Nothing
        Me.txt_numofcurrshare.SearchColumnIndex = 0
        Me.txt_numofcurrshare.ShowHelp = False
        Me.txt_numofcurrshare.ShowMessage = False
        Me.txt_numofcurrshare.Size = New System.Drawing.Size(160, 21)
        Me.txt_numofcurrshare.TabIndex = 168
        Me.txt_numofcurrshare.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(298, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(72, 21)
        Me.Label23.TabIndex = 725
        Me.Label23.Text = "Currency I"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(16, 56)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(168, 21)
        Me.Label22.TabIndex = 127
        Me.Label22.Text = "Value (RM)"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(48, 192)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(528, 21)
        Me.Label26.TabIndex = 170
        Me.Label26.Text = "At end of financial period"
        Me.Label26.Visible = False
        '
        'txt_ValOpening
        '
        Me.txt_ValOpening.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_ValOpening.Backcolor = System.Drawing.Color.White
        Me.txt_ValOpening.Backcolor1 = System.Drawing.Color.White
        Me.txt_ValOpening.ConnectToListView = False
        Me.txt_ValOpening.CustomInputTypeString = Nothing
        Me.txt_ValOpening.EnterColor = System.Drawing.Color.White
        Me.txt_ValOpening.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_ValOpening.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ValOpening.ForeColor = System.Drawing.Color.Black
        Me.txt_ValOpening.HelpString = ""
        Me.txt_ValOpening.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_ValOpening.IsValidated = False
        Me.txt_ValOpening.LeaveColor = System.Drawing.Color.White
        Me.txt_ValOpening.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_ValOpening.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ValOpening.ListView = Nothing
        Me.txt_ValOpening.Location = New System.Drawing.Point(605, 160)
        Me.txt_ValOpening.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_ValOpening.MandatoryField = False
        Me.txt_ValOpening.Max = CType(0, Long)
        Me.txt_ValOpening.Min = CType(0, Long)
        Me.txt_ValOpening.Name = "txt_ValOpening"
        Me.txt_ValOpening.OnEnterBackMoveFocus = False
        Me.txt_ValOpening.OnLeftRightMoveFocus = False
        Me.txt_ValOpening.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_ValOpening.RegularExpression = Nothing
        Me.txt_ValOpening.RegularExpressionErrorMessage = Nothing
        Me.txt_ValOpening.SearchColumnIndex = 0
        Me.txt_ValOpening.ShowHelp = False
        Me.txt_ValOpening.ShowMessage = False
        Me.txt_ValOpening.Size = New System.Drawing.Size(216, 21)
        Me.txt_ValOpening.TabIndex = 171
        Me.txt_ValOpening.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_NumOpening
        '
        Me.txt_NumOpening.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.AUTOFORMATCURRENCY
        Me.txt_NumOpening.Backcolor = System.Drawing.Color.White
        Me.txt_NumOpening.Backcolor1 = System.Drawing.Color.White
        Me.txt_NumOpening.ConnectToListView = False
        Me.txt_NumOpening.CustomInputTypeString = Nothing
        Me.txt_NumOpening.EnterColor = System.Drawing.Color.White
        Me.txt_NumOpening.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_NumOpening.EnterForeColor = System.Drawing.Color.Black
        Me.txt_NumOpening.ForeColor = System.Drawing.Color.Black
        Me.txt_NumOpening.HelpString = ""
        Me.txt_NumOpening.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.INTEGER
        Me.txt_NumOpening.IsValidated = False
        Me.txt_NumOpening.LeaveColor = System.Drawing.Color.White
        Me.txt_NumOpening.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_NumOpening.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_NumOpening.ListView = Nothing
        Me.txt_NumOpening.Location = New System.Drawing.Point(509, 160)
        Me.txt_NumOpening.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_NumOpening.MandatoryField = False
        Me.txt_NumOpening.Max = CType(0, Long)
        Me.txt_NumOpening.Min = CType(0, Long)
        Me.txt_NumOpening.Name = "txt_NumOpening"
        Me.txt_NumOpening.OnEnterBackMoveFocus = False
        Me.txt_NumOpening.OnLeftRightMoveFocus = False
        Me.txt_NumOpening.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NO_PRECISION
        Me.txt_NumOpening.RegularExpression = Nothing
        Me.txt_NumOpening.RegularExpressionErrorMessage = Nothing
        Me.txt_NumOpening.SearchColumnIndex = 0
        Me.txt_NumOpening.ShowHelp = False
        Me.txt_NumOpening.ShowMessage = False
        Me.txt_NumOpening.Size = New System.Drawing.Size(90, 21)
        Me.txt_NumOpening.TabIndex = 170
        Me.txt_NumOpening.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cmb_Type
        '
        Me.cmb_Type.BackColor = System.Drawing.Color.White
        BaloonToolTip1.BackColor = CType(0, Long)
        BaloonToolTip1.Centered = False
        BaloonToolTip1.DelayTime = 500
        BaloonToolTip1.ForeColor = CType(0, Long)
        BaloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip1.PopupOnDemand = False
        BaloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip1.TipFont = Nothing
        BaloonToolTip1.TipText = Nothing
        BaloonToolTip1.Title = Nothing
        BaloonToolTip1.VisibleTime = 5000
        Me.cmb_Type.BaloonToolTip = BaloonToolTip1
        Me.cmb_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Type.EnterColor = System.Drawing.Color.LightYellow
        Me.cmb_Type.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Type.ForeColor = System.Drawing.Color.Black
        Me.cmb_Type.IsValueChanged = True
        Me.cmb_Type.LeaveColor = System.Drawing.Color.White
        Me.cmb_Type.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Type.Location = New System.Drawing.Point(696, 72)
        Me.cmb_Type.Name = "cmb_Type"
        Me.cmb_Type.Size = New System.Drawing.Size(184, 21)
        Me.cmb_Type.TabIndex = 1
        Me.cmb_Type.Text_Align = WebControl.WebCombo.MText_Align.left
        '
        'cmb_Year
        '
        Me.cmb_Year.BackColor = System.Drawing.Color.White
        BaloonToolTip2.BackColor = CType(0, Long)
        BaloonToolTip2.Centered = False
        BaloonToolTip2.DelayTime = 500
        BaloonToolTip2.ForeColor = CType(0, Long)
        BaloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip2.PopupOnDemand = False
        BaloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip2.TipFont = Nothing
        BaloonToolTip2.TipText = Nothing
        BaloonToolTip2.Title = Nothing
        BaloonToolTip2.VisibleTime = 5000
        Me.cmb_Year.BaloonToolTip = BaloonToolTip2
        Me.cmb_Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Year.EnterColor = System.Drawing.Color.LightYellow
        Me.cmb_Year.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Year.ForeColor = System.Drawing.Color.Black
        Me.cmb_Year.IsValueChanged = False
        Me.cmb_Year.Items.AddRange(New Object() {"2011", "2012", "2013"})
        Me.cmb_Year.LeaveColor = System.Drawing.Color.White
        Me.cmb_Year.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Year.Location = New System.Drawing.Point(120, 72)
        Me.cmb_Year.Name = "cmb_Year"
        Me.cmb_Year.Size = New System.Drawing.Size(184, 21)
        Me.cmb_Year.TabIndex = 0
        Me.cmb_Year.Text_Align = WebControl.WebCombo.MText_Align.left
        '
        'frm_Reconcillation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(893, 862)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_ClearAll)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_ValOpening)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txt_NumOpening)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmb_Type)
        Me.Controls.Add(Me.cmb_Year)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_Reconcillation"
        Me.Text = "Reconcillation"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
