Partial Class frm_Reconcillation_2015
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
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
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_IncValEmployee = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumEmployee = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValOtherShares = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumOtherShares = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValAmalgamation = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumAmalgamation = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValCash = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumCash = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValOthAllotment = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumOthAllotment = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValAllotment = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumAllotment = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncValOthPlacement = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IncNumOthPlacement = New Microsoft.Web.WebUtil.WebTextBox()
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
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 15)
        Me.Label9.TabIndex = 166
        Me.Label9.Text = "公司:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(17, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 15)
        Me.Label8.TabIndex = 167
        Me.Label8.Text = "股票類別:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(25, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 15)
        Me.Label1.TabIndex = 168
        Me.Label1.Text = "年份:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txt_IncValTotal)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumTotal)
        Me.GroupBox1.Controls.Add(Me.txt_IncValSecurities)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumSecurities)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txt_IncValEmployee)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumEmployee)
        Me.GroupBox1.Controls.Add(Me.txt_IncValOtherShares)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumOtherShares)
        Me.GroupBox1.Controls.Add(Me.txt_IncValAmalgamation)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumAmalgamation)
        Me.GroupBox1.Controls.Add(Me.txt_IncValCash)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumCash)
        Me.GroupBox1.Controls.Add(Me.txt_IncValOthAllotment)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumOthAllotment)
        Me.GroupBox1.Controls.Add(Me.txt_IncValAllotment)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumAllotment)
        Me.GroupBox1.Controls.Add(Me.txt_IncValOthPlacement)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumOthPlacement)
        Me.GroupBox1.Controls.Add(Me.txt_IncValPlacement)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumPlacement)
        Me.GroupBox1.Controls.Add(Me.txt_IncValRights)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumRights)
        Me.GroupBox1.Controls.Add(Me.txt_IncValBonusShares)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumBonusShares)
        Me.GroupBox1.Controls.Add(Me.txt_IncValPublicOffering)
        Me.GroupBox1.Controls.Add(Me.txt_IncNumPublicOffering)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(401, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(389, 252)
        Me.GroupBox1.TabIndex = 88
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "增加:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(6, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(54, 15)
        Me.Label17.TabIndex = 175
        Me.Label17.Text = "總數目"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(6, 40)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 15)
        Me.Label16.TabIndex = 176
        Me.Label16.Text = "面值"
        '
        'txt_IncValTotal
        '
        Me.txt_IncValTotal.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValTotal.Backcolor = System.Drawing.Color.White
        Me.txt_IncValTotal.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValTotal.ConnectToListView = False
        Me.txt_IncValTotal.CustomInputTypeString = Nothing
        Me.txt_IncValTotal.EnterColor = System.Drawing.Color.White
        Me.txt_IncValTotal.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValTotal.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValTotal.HelpString = ""
        Me.txt_IncValTotal.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValTotal.IsValidated = False
        Me.txt_IncValTotal.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValTotal.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValTotal.ListView = Nothing
        Me.txt_IncValTotal.Location = New System.Drawing.Point(203, 16)
        Me.txt_IncValTotal.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValTotal.MandatoryField = False
        Me.txt_IncValTotal.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValTotal.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValTotal.Name = "txt_IncValTotal"
        Me.txt_IncValTotal.OnEnterBackMoveFocus = False
        Me.txt_IncValTotal.OnLeftRightMoveFocus = False
        Me.txt_IncValTotal.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValTotal.RegularExpression = Nothing
        Me.txt_IncValTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValTotal.SearchColumnIndex = 0
        Me.txt_IncValTotal.ShowHelp = False
        Me.txt_IncValTotal.ShowMessage = False
        Me.txt_IncValTotal.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValTotal.TabIndex = 177
        Me.txt_IncValTotal.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumTotal
        '
        Me.txt_IncNumTotal.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumTotal.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumTotal.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumTotal.ConnectToListView = False
        Me.txt_IncNumTotal.CustomInputTypeString = Nothing
        Me.txt_IncNumTotal.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumTotal.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumTotal.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumTotal.HelpString = ""
        Me.txt_IncNumTotal.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumTotal.IsValidated = False
        Me.txt_IncNumTotal.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumTotal.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumTotal.ListView = Nothing
        Me.txt_IncNumTotal.Location = New System.Drawing.Point(68, 16)
        Me.txt_IncNumTotal.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumTotal.MandatoryField = False
        Me.txt_IncNumTotal.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumTotal.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumTotal.Name = "txt_IncNumTotal"
        Me.txt_IncNumTotal.OnEnterBackMoveFocus = False
        Me.txt_IncNumTotal.OnLeftRightMoveFocus = False
        Me.txt_IncNumTotal.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumTotal.RegularExpression = Nothing
        Me.txt_IncNumTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumTotal.SearchColumnIndex = 0
        Me.txt_IncNumTotal.ShowHelp = False
        Me.txt_IncNumTotal.ShowMessage = False
        Me.txt_IncNumTotal.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumTotal.TabIndex = 177
        Me.txt_IncNumTotal.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValSecurities
        '
        Me.txt_IncValSecurities.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValSecurities.Backcolor = System.Drawing.Color.White
        Me.txt_IncValSecurities.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValSecurities.ConnectToListView = False
        Me.txt_IncValSecurities.CustomInputTypeString = Nothing
        Me.txt_IncValSecurities.EnterColor = System.Drawing.Color.White
        Me.txt_IncValSecurities.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValSecurities.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValSecurities.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValSecurities.HelpString = ""
        Me.txt_IncValSecurities.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValSecurities.IsValidated = False
        Me.txt_IncValSecurities.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValSecurities.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValSecurities.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValSecurities.ListView = Nothing
        Me.txt_IncValSecurities.Location = New System.Drawing.Point(203, 37)
        Me.txt_IncValSecurities.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValSecurities.MandatoryField = False
        Me.txt_IncValSecurities.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValSecurities.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValSecurities.Name = "txt_IncValSecurities"
        Me.txt_IncValSecurities.OnEnterBackMoveFocus = False
        Me.txt_IncValSecurities.OnLeftRightMoveFocus = False
        Me.txt_IncValSecurities.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValSecurities.RegularExpression = Nothing
        Me.txt_IncValSecurities.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValSecurities.SearchColumnIndex = 0
        Me.txt_IncValSecurities.ShowHelp = False
        Me.txt_IncValSecurities.ShowMessage = False
        Me.txt_IncValSecurities.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValSecurities.TabIndex = 177
        Me.txt_IncValSecurities.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumSecurities
        '
        Me.txt_IncNumSecurities.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumSecurities.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumSecurities.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumSecurities.ConnectToListView = False
        Me.txt_IncNumSecurities.CustomInputTypeString = Nothing
        Me.txt_IncNumSecurities.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumSecurities.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumSecurities.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumSecurities.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumSecurities.HelpString = ""
        Me.txt_IncNumSecurities.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumSecurities.IsValidated = False
        Me.txt_IncNumSecurities.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumSecurities.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumSecurities.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumSecurities.ListView = Nothing
        Me.txt_IncNumSecurities.Location = New System.Drawing.Point(68, 37)
        Me.txt_IncNumSecurities.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumSecurities.MandatoryField = False
        Me.txt_IncNumSecurities.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumSecurities.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumSecurities.Name = "txt_IncNumSecurities"
        Me.txt_IncNumSecurities.OnEnterBackMoveFocus = False
        Me.txt_IncNumSecurities.OnLeftRightMoveFocus = False
        Me.txt_IncNumSecurities.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumSecurities.RegularExpression = Nothing
        Me.txt_IncNumSecurities.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumSecurities.SearchColumnIndex = 0
        Me.txt_IncNumSecurities.ShowHelp = False
        Me.txt_IncNumSecurities.ShowMessage = False
        Me.txt_IncNumSecurities.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumSecurities.TabIndex = 177
        Me.txt_IncNumSecurities.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(6, 61)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(39, 15)
        Me.Label29.TabIndex = 174
        Me.Label29.Text = "項目:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(6, 82)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 15)
        Me.Label15.TabIndex = 175
        Me.Label15.Text = "數目(B)"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(6, 103)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(51, 15)
        Me.Label27.TabIndex = 175
        Me.Label27.Text = "金額(A):"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 138)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 15)
        Me.Label11.TabIndex = 175
        Me.Label11.Text = "合併/收購(RR)"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 185)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 15)
        Me.Label14.TabIndex = 175
        Me.Label14.Text = "現金"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 213)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 15)
        Me.Label10.TabIndex = 175
        Me.Label10.Text = "向其他人配發(E)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 231)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 15)
        Me.Label13.TabIndex = 178
        Me.Label13.Text = "配發(其他)(F)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 15)
        Me.Label7.TabIndex = 175
        Me.Label7.Text = "配發(股票)"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(6, 270)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(89, 15)
        Me.Label28.TabIndex = 175
        Me.Label28.Text = "股份放棄(GG)"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 201)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(122, 15)
        Me.Label12.TabIndex = 179
        Me.Label12.Text = "向其他人配發(股票)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 15)
        Me.Label6.TabIndex = 178
        Me.Label6.Text = "供股(II)"
        '
        'txt_IncValEmployee
        '
        Me.txt_IncValEmployee.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValEmployee.Backcolor = System.Drawing.Color.White
        Me.txt_IncValEmployee.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValEmployee.ConnectToListView = False
        Me.txt_IncValEmployee.CustomInputTypeString = Nothing
        Me.txt_IncValEmployee.EnterColor = System.Drawing.Color.White
        Me.txt_IncValEmployee.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValEmployee.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValEmployee.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValEmployee.HelpString = ""
        Me.txt_IncValEmployee.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValEmployee.IsValidated = False
        Me.txt_IncValEmployee.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValEmployee.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValEmployee.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValEmployee.ListView = Nothing
        Me.txt_IncValEmployee.Location = New System.Drawing.Point(203, 231)
        Me.txt_IncValEmployee.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValEmployee.MandatoryField = False
        Me.txt_IncValEmployee.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValEmployee.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValEmployee.Name = "txt_IncValEmployee"
        Me.txt_IncValEmployee.OnEnterBackMoveFocus = False
        Me.txt_IncValEmployee.OnLeftRightMoveFocus = False
        Me.txt_IncValEmployee.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValEmployee.RegularExpression = Nothing
        Me.txt_IncValEmployee.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValEmployee.SearchColumnIndex = 0
        Me.txt_IncValEmployee.ShowHelp = False
        Me.txt_IncValEmployee.ShowMessage = False
        Me.txt_IncValEmployee.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValEmployee.TabIndex = 177
        Me.txt_IncValEmployee.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumEmployee
        '
        Me.txt_IncNumEmployee.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumEmployee.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumEmployee.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumEmployee.ConnectToListView = False
        Me.txt_IncNumEmployee.CustomInputTypeString = Nothing
        Me.txt_IncNumEmployee.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumEmployee.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumEmployee.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumEmployee.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumEmployee.HelpString = ""
        Me.txt_IncNumEmployee.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumEmployee.IsValidated = False
        Me.txt_IncNumEmployee.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumEmployee.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumEmployee.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumEmployee.ListView = Nothing
        Me.txt_IncNumEmployee.Location = New System.Drawing.Point(68, 231)
        Me.txt_IncNumEmployee.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumEmployee.MandatoryField = False
        Me.txt_IncNumEmployee.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumEmployee.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumEmployee.Name = "txt_IncNumEmployee"
        Me.txt_IncNumEmployee.OnEnterBackMoveFocus = False
        Me.txt_IncNumEmployee.OnLeftRightMoveFocus = False
        Me.txt_IncNumEmployee.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumEmployee.RegularExpression = Nothing
        Me.txt_IncNumEmployee.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumEmployee.SearchColumnIndex = 0
        Me.txt_IncNumEmployee.ShowHelp = False
        Me.txt_IncNumEmployee.ShowMessage = False
        Me.txt_IncNumEmployee.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumEmployee.TabIndex = 177
        Me.txt_IncNumEmployee.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValOtherShares
        '
        Me.txt_IncValOtherShares.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValOtherShares.Backcolor = System.Drawing.Color.White
        Me.txt_IncValOtherShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValOtherShares.ConnectToListView = False
        Me.txt_IncValOtherShares.CustomInputTypeString = Nothing
        Me.txt_IncValOtherShares.EnterColor = System.Drawing.Color.White
        Me.txt_IncValOtherShares.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValOtherShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValOtherShares.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValOtherShares.HelpString = ""
        Me.txt_IncValOtherShares.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValOtherShares.IsValidated = False
        Me.txt_IncValOtherShares.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValOtherShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValOtherShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValOtherShares.ListView = Nothing
        Me.txt_IncValOtherShares.Location = New System.Drawing.Point(203, 252)
        Me.txt_IncValOtherShares.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValOtherShares.MandatoryField = False
        Me.txt_IncValOtherShares.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValOtherShares.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValOtherShares.Name = "txt_IncValOtherShares"
        Me.txt_IncValOtherShares.OnEnterBackMoveFocus = False
        Me.txt_IncValOtherShares.OnLeftRightMoveFocus = False
        Me.txt_IncValOtherShares.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValOtherShares.RegularExpression = Nothing
        Me.txt_IncValOtherShares.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValOtherShares.SearchColumnIndex = 0
        Me.txt_IncValOtherShares.ShowHelp = False
        Me.txt_IncValOtherShares.ShowMessage = False
        Me.txt_IncValOtherShares.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValOtherShares.TabIndex = 177
        Me.txt_IncValOtherShares.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumOtherShares
        '
        Me.txt_IncNumOtherShares.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumOtherShares.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.ConnectToListView = False
        Me.txt_IncNumOtherShares.CustomInputTypeString = Nothing
        Me.txt_IncNumOtherShares.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumOtherShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumOtherShares.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumOtherShares.HelpString = ""
        Me.txt_IncNumOtherShares.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumOtherShares.IsValidated = False
        Me.txt_IncNumOtherShares.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumOtherShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumOtherShares.ListView = Nothing
        Me.txt_IncNumOtherShares.Location = New System.Drawing.Point(68, 252)
        Me.txt_IncNumOtherShares.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumOtherShares.MandatoryField = False
        Me.txt_IncNumOtherShares.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumOtherShares.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumOtherShares.Name = "txt_IncNumOtherShares"
        Me.txt_IncNumOtherShares.OnEnterBackMoveFocus = False
        Me.txt_IncNumOtherShares.OnLeftRightMoveFocus = False
        Me.txt_IncNumOtherShares.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumOtherShares.RegularExpression = Nothing
        Me.txt_IncNumOtherShares.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumOtherShares.SearchColumnIndex = 0
        Me.txt_IncNumOtherShares.ShowHelp = False
        Me.txt_IncNumOtherShares.ShowMessage = False
        Me.txt_IncNumOtherShares.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumOtherShares.TabIndex = 177
        Me.txt_IncNumOtherShares.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValAmalgamation
        '
        Me.txt_IncValAmalgamation.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValAmalgamation.Backcolor = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.ConnectToListView = False
        Me.txt_IncValAmalgamation.CustomInputTypeString = Nothing
        Me.txt_IncValAmalgamation.EnterColor = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValAmalgamation.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValAmalgamation.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValAmalgamation.HelpString = ""
        Me.txt_IncValAmalgamation.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValAmalgamation.IsValidated = False
        Me.txt_IncValAmalgamation.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValAmalgamation.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValAmalgamation.ListView = Nothing
        Me.txt_IncValAmalgamation.Location = New System.Drawing.Point(203, 135)
        Me.txt_IncValAmalgamation.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValAmalgamation.MandatoryField = False
        Me.txt_IncValAmalgamation.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValAmalgamation.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValAmalgamation.Name = "txt_IncValAmalgamation"
        Me.txt_IncValAmalgamation.OnEnterBackMoveFocus = False
        Me.txt_IncValAmalgamation.OnLeftRightMoveFocus = False
        Me.txt_IncValAmalgamation.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValAmalgamation.RegularExpression = Nothing
        Me.txt_IncValAmalgamation.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValAmalgamation.SearchColumnIndex = 0
        Me.txt_IncValAmalgamation.ShowHelp = False
        Me.txt_IncValAmalgamation.ShowMessage = False
        Me.txt_IncValAmalgamation.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValAmalgamation.TabIndex = 177
        Me.txt_IncValAmalgamation.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumAmalgamation
        '
        Me.txt_IncNumAmalgamation.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumAmalgamation.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.ConnectToListView = False
        Me.txt_IncNumAmalgamation.CustomInputTypeString = Nothing
        Me.txt_IncNumAmalgamation.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumAmalgamation.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAmalgamation.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumAmalgamation.HelpString = ""
        Me.txt_IncNumAmalgamation.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumAmalgamation.IsValidated = False
        Me.txt_IncNumAmalgamation.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumAmalgamation.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAmalgamation.ListView = Nothing
        Me.txt_IncNumAmalgamation.Location = New System.Drawing.Point(68, 135)
        Me.txt_IncNumAmalgamation.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumAmalgamation.MandatoryField = False
        Me.txt_IncNumAmalgamation.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumAmalgamation.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumAmalgamation.Name = "txt_IncNumAmalgamation"
        Me.txt_IncNumAmalgamation.OnEnterBackMoveFocus = False
        Me.txt_IncNumAmalgamation.OnLeftRightMoveFocus = False
        Me.txt_IncNumAmalgamation.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumAmalgamation.RegularExpression = Nothing
        Me.txt_IncNumAmalgamation.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumAmalgamation.SearchColumnIndex = 0
        Me.txt_IncNumAmalgamation.ShowHelp = False
        Me.txt_IncNumAmalgamation.ShowMessage = False
        Me.txt_IncNumAmalgamation.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumAmalgamation.TabIndex = 177
        Me.txt_IncNumAmalgamation.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValCash
        '
        Me.txt_IncValCash.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValCash.Backcolor = System.Drawing.Color.White
        Me.txt_IncValCash.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValCash.ConnectToListView = False
        Me.txt_IncValCash.CustomInputTypeString = Nothing
        Me.txt_IncValCash.EnterColor = System.Drawing.Color.White
        Me.txt_IncValCash.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValCash.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValCash.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValCash.HelpString = ""
        Me.txt_IncValCash.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValCash.IsValidated = False
        Me.txt_IncValCash.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValCash.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValCash.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValCash.ListView = Nothing
        Me.txt_IncValCash.Location = New System.Drawing.Point(203, 182)
        Me.txt_IncValCash.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValCash.MandatoryField = False
        Me.txt_IncValCash.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValCash.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValCash.Name = "txt_IncValCash"
        Me.txt_IncValCash.OnEnterBackMoveFocus = False
        Me.txt_IncValCash.OnLeftRightMoveFocus = False
        Me.txt_IncValCash.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValCash.RegularExpression = Nothing
        Me.txt_IncValCash.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValCash.SearchColumnIndex = 0
        Me.txt_IncValCash.ShowHelp = False
        Me.txt_IncValCash.ShowMessage = False
        Me.txt_IncValCash.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValCash.TabIndex = 177
        Me.txt_IncValCash.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumCash
        '
        Me.txt_IncNumCash.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumCash.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumCash.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumCash.ConnectToListView = False
        Me.txt_IncNumCash.CustomInputTypeString = Nothing
        Me.txt_IncNumCash.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumCash.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumCash.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumCash.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumCash.HelpString = ""
        Me.txt_IncNumCash.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumCash.IsValidated = False
        Me.txt_IncNumCash.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumCash.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumCash.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumCash.ListView = Nothing
        Me.txt_IncNumCash.Location = New System.Drawing.Point(68, 182)
        Me.txt_IncNumCash.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumCash.MandatoryField = False
        Me.txt_IncNumCash.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumCash.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumCash.Name = "txt_IncNumCash"
        Me.txt_IncNumCash.OnEnterBackMoveFocus = False
        Me.txt_IncNumCash.OnLeftRightMoveFocus = False
        Me.txt_IncNumCash.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumCash.RegularExpression = Nothing
        Me.txt_IncNumCash.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumCash.SearchColumnIndex = 0
        Me.txt_IncNumCash.ShowHelp = False
        Me.txt_IncNumCash.ShowMessage = False
        Me.txt_IncNumCash.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumCash.TabIndex = 177
        Me.txt_IncNumCash.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValOthAllotment
        '
        Me.txt_IncValOthAllotment.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValOthAllotment.Backcolor = System.Drawing.Color.White
        Me.txt_IncValOthAllotment.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValOthAllotment.ConnectToListView = False
        Me.txt_IncValOthAllotment.CustomInputTypeString = Nothing
        Me.txt_IncValOthAllotment.EnterColor = System.Drawing.Color.White
        Me.txt_IncValOthAllotment.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValOthAllotment.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValOthAllotment.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValOthAllotment.HelpString = ""
        Me.txt_IncValOthAllotment.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValOthAllotment.IsValidated = False
        Me.txt_IncValOthAllotment.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValOthAllotment.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValOthAllotment.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValOthAllotment.ListView = Nothing
        Me.txt_IncValOthAllotment.Location = New System.Drawing.Point(203, 207)
        Me.txt_IncValOthAllotment.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValOthAllotment.MandatoryField = False
        Me.txt_IncValOthAllotment.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValOthAllotment.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValOthAllotment.Name = "txt_IncValOthAllotment"
        Me.txt_IncValOthAllotment.OnEnterBackMoveFocus = False
        Me.txt_IncValOthAllotment.OnLeftRightMoveFocus = False
        Me.txt_IncValOthAllotment.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValOthAllotment.RegularExpression = Nothing
        Me.txt_IncValOthAllotment.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValOthAllotment.SearchColumnIndex = 0
        Me.txt_IncValOthAllotment.ShowHelp = False
        Me.txt_IncValOthAllotment.ShowMessage = False
        Me.txt_IncValOthAllotment.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValOthAllotment.TabIndex = 177
        Me.txt_IncValOthAllotment.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumOthAllotment
        '
        Me.txt_IncNumOthAllotment.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumOthAllotment.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumOthAllotment.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumOthAllotment.ConnectToListView = False
        Me.txt_IncNumOthAllotment.CustomInputTypeString = Nothing
        Me.txt_IncNumOthAllotment.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumOthAllotment.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumOthAllotment.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumOthAllotment.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumOthAllotment.HelpString = ""
        Me.txt_IncNumOthAllotment.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumOthAllotment.IsValidated = False
        Me.txt_IncNumOthAllotment.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumOthAllotment.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumOthAllotment.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumOthAllotment.ListView = Nothing
        Me.txt_IncNumOthAllotment.Location = New System.Drawing.Point(68, 207)
        Me.txt_IncNumOthAllotment.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumOthAllotment.MandatoryField = False
        Me.txt_IncNumOthAllotment.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumOthAllotment.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumOthAllotment.Name = "txt_IncNumOthAllotment"
        Me.txt_IncNumOthAllotment.OnEnterBackMoveFocus = False
        Me.txt_IncNumOthAllotment.OnLeftRightMoveFocus = False
        Me.txt_IncNumOthAllotment.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumOthAllotment.RegularExpression = Nothing
        Me.txt_IncNumOthAllotment.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumOthAllotment.SearchColumnIndex = 0
        Me.txt_IncNumOthAllotment.ShowHelp = False
        Me.txt_IncNumOthAllotment.ShowMessage = False
        Me.txt_IncNumOthAllotment.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumOthAllotment.TabIndex = 177
        Me.txt_IncNumOthAllotment.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValAllotment
        '
        Me.txt_IncValAllotment.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValAllotment.Backcolor = System.Drawing.Color.White
        Me.txt_IncValAllotment.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValAllotment.ConnectToListView = False
        Me.txt_IncValAllotment.CustomInputTypeString = Nothing
        Me.txt_IncValAllotment.EnterColor = System.Drawing.Color.White
        Me.txt_IncValAllotment.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValAllotment.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValAllotment.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValAllotment.HelpString = ""
        Me.txt_IncValAllotment.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValAllotment.IsValidated = False
        Me.txt_IncValAllotment.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValAllotment.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValAllotment.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValAllotment.ListView = Nothing
        Me.txt_IncValAllotment.Location = New System.Drawing.Point(203, 160)
        Me.txt_IncValAllotment.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValAllotment.MandatoryField = False
        Me.txt_IncValAllotment.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValAllotment.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValAllotment.Name = "txt_IncValAllotment"
        Me.txt_IncValAllotment.OnEnterBackMoveFocus = False
        Me.txt_IncValAllotment.OnLeftRightMoveFocus = False
        Me.txt_IncValAllotment.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValAllotment.RegularExpression = Nothing
        Me.txt_IncValAllotment.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValAllotment.SearchColumnIndex = 0
        Me.txt_IncValAllotment.ShowHelp = False
        Me.txt_IncValAllotment.ShowMessage = False
        Me.txt_IncValAllotment.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValAllotment.TabIndex = 177
        Me.txt_IncValAllotment.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumAllotment
        '
        Me.txt_IncNumAllotment.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumAllotment.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumAllotment.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumAllotment.ConnectToListView = False
        Me.txt_IncNumAllotment.CustomInputTypeString = Nothing
        Me.txt_IncNumAllotment.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumAllotment.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumAllotment.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAllotment.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumAllotment.HelpString = ""
        Me.txt_IncNumAllotment.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumAllotment.IsValidated = False
        Me.txt_IncNumAllotment.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumAllotment.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumAllotment.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumAllotment.ListView = Nothing
        Me.txt_IncNumAllotment.Location = New System.Drawing.Point(68, 160)
        Me.txt_IncNumAllotment.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumAllotment.MandatoryField = False
        Me.txt_IncNumAllotment.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumAllotment.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumAllotment.Name = "txt_IncNumAllotment"
        Me.txt_IncNumAllotment.OnEnterBackMoveFocus = False
        Me.txt_IncNumAllotment.OnLeftRightMoveFocus = False
        Me.txt_IncNumAllotment.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumAllotment.RegularExpression = Nothing
        Me.txt_IncNumAllotment.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumAllotment.SearchColumnIndex = 0
        Me.txt_IncNumAllotment.ShowHelp = False
        Me.txt_IncNumAllotment.ShowMessage = False
        Me.txt_IncNumAllotment.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumAllotment.TabIndex = 177
        Me.txt_IncNumAllotment.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValOthPlacement
        '
        Me.txt_IncValOthPlacement.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValOthPlacement.Backcolor = System.Drawing.Color.White
        Me.txt_IncValOthPlacement.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValOthPlacement.ConnectToListView = False
        Me.txt_IncValOthPlacement.CustomInputTypeString = Nothing
        Me.txt_IncValOthPlacement.EnterColor = System.Drawing.Color.White
        Me.txt_IncValOthPlacement.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValOthPlacement.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValOthPlacement.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValOthPlacement.HelpString = ""
        Me.txt_IncValOthPlacement.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValOthPlacement.IsValidated = False
        Me.txt_IncValOthPlacement.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValOthPlacement.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValOthPlacement.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValOthPlacement.ListView = Nothing
        Me.txt_IncValOthPlacement.Location = New System.Drawing.Point(203, 112)
        Me.txt_IncValOthPlacement.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValOthPlacement.MandatoryField = False
        Me.txt_IncValOthPlacement.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValOthPlacement.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValOthPlacement.Name = "txt_IncValOthPlacement"
        Me.txt_IncValOthPlacement.OnEnterBackMoveFocus = False
        Me.txt_IncValOthPlacement.OnLeftRightMoveFocus = False
        Me.txt_IncValOthPlacement.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValOthPlacement.RegularExpression = Nothing
        Me.txt_IncValOthPlacement.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValOthPlacement.SearchColumnIndex = 0
        Me.txt_IncValOthPlacement.ShowHelp = False
        Me.txt_IncValOthPlacement.ShowMessage = False
        Me.txt_IncValOthPlacement.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValOthPlacement.TabIndex = 177
        Me.txt_IncValOthPlacement.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumOthPlacement
        '
        Me.txt_IncNumOthPlacement.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumOthPlacement.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumOthPlacement.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumOthPlacement.ConnectToListView = False
        Me.txt_IncNumOthPlacement.CustomInputTypeString = Nothing
        Me.txt_IncNumOthPlacement.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumOthPlacement.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumOthPlacement.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumOthPlacement.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumOthPlacement.HelpString = ""
        Me.txt_IncNumOthPlacement.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumOthPlacement.IsValidated = False
        Me.txt_IncNumOthPlacement.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumOthPlacement.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumOthPlacement.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumOthPlacement.ListView = Nothing
        Me.txt_IncNumOthPlacement.Location = New System.Drawing.Point(68, 112)
        Me.txt_IncNumOthPlacement.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumOthPlacement.MandatoryField = False
        Me.txt_IncNumOthPlacement.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumOthPlacement.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumOthPlacement.Name = "txt_IncNumOthPlacement"
        Me.txt_IncNumOthPlacement.OnEnterBackMoveFocus = False
        Me.txt_IncNumOthPlacement.OnLeftRightMoveFocus = False
        Me.txt_IncNumOthPlacement.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumOthPlacement.RegularExpression = Nothing
        Me.txt_IncNumOthPlacement.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumOthPlacement.SearchColumnIndex = 0
        Me.txt_IncNumOthPlacement.ShowHelp = False
        Me.txt_IncNumOthPlacement.ShowMessage = False
        Me.txt_IncNumOthPlacement.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumOthPlacement.TabIndex = 177
        Me.txt_IncNumOthPlacement.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValPlacement
        '
        Me.txt_IncValPlacement.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValPlacement.Backcolor = System.Drawing.Color.White
        Me.txt_IncValPlacement.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValPlacement.ConnectToListView = False
        Me.txt_IncValPlacement.CustomInputTypeString = Nothing
        Me.txt_IncValPlacement.EnterColor = System.Drawing.Color.White
        Me.txt_IncValPlacement.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValPlacement.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValPlacement.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValPlacement.HelpString = ""
        Me.txt_IncValPlacement.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValPlacement.IsValidated = False
        Me.txt_IncValPlacement.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValPlacement.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValPlacement.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValPlacement.ListView = Nothing
        Me.txt_IncValPlacement.Location = New System.Drawing.Point(203, 87)
        Me.txt_IncValPlacement.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValPlacement.MandatoryField = False
        Me.txt_IncValPlacement.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValPlacement.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValPlacement.Name = "txt_IncValPlacement"
        Me.txt_IncValPlacement.OnEnterBackMoveFocus = False
        Me.txt_IncValPlacement.OnLeftRightMoveFocus = False
        Me.txt_IncValPlacement.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValPlacement.RegularExpression = Nothing
        Me.txt_IncValPlacement.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValPlacement.SearchColumnIndex = 0
        Me.txt_IncValPlacement.ShowHelp = False
        Me.txt_IncValPlacement.ShowMessage = False
        Me.txt_IncValPlacement.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValPlacement.TabIndex = 177
        Me.txt_IncValPlacement.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumPlacement
        '
        Me.txt_IncNumPlacement.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumPlacement.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumPlacement.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumPlacement.ConnectToListView = False
        Me.txt_IncNumPlacement.CustomInputTypeString = Nothing
        Me.txt_IncNumPlacement.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumPlacement.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumPlacement.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPlacement.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumPlacement.HelpString = ""
        Me.txt_IncNumPlacement.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumPlacement.IsValidated = False
        Me.txt_IncNumPlacement.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumPlacement.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumPlacement.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPlacement.ListView = Nothing
        Me.txt_IncNumPlacement.Location = New System.Drawing.Point(68, 87)
        Me.txt_IncNumPlacement.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumPlacement.MandatoryField = False
        Me.txt_IncNumPlacement.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumPlacement.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumPlacement.Name = "txt_IncNumPlacement"
        Me.txt_IncNumPlacement.OnEnterBackMoveFocus = False
        Me.txt_IncNumPlacement.OnLeftRightMoveFocus = False
        Me.txt_IncNumPlacement.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumPlacement.RegularExpression = Nothing
        Me.txt_IncNumPlacement.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumPlacement.SearchColumnIndex = 0
        Me.txt_IncNumPlacement.ShowHelp = False
        Me.txt_IncNumPlacement.ShowMessage = False
        Me.txt_IncNumPlacement.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumPlacement.TabIndex = 177
        Me.txt_IncNumPlacement.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValRights
        '
        Me.txt_IncValRights.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValRights.Backcolor = System.Drawing.Color.White
        Me.txt_IncValRights.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValRights.ConnectToListView = False
        Me.txt_IncValRights.CustomInputTypeString = Nothing
        Me.txt_IncValRights.EnterColor = System.Drawing.Color.White
        Me.txt_IncValRights.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValRights.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValRights.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValRights.HelpString = ""
        Me.txt_IncValRights.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValRights.IsValidated = False
        Me.txt_IncValRights.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValRights.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValRights.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValRights.ListView = Nothing
        Me.txt_IncValRights.Location = New System.Drawing.Point(203, 62)
        Me.txt_IncValRights.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValRights.MandatoryField = False
        Me.txt_IncValRights.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValRights.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValRights.Name = "txt_IncValRights"
        Me.txt_IncValRights.OnEnterBackMoveFocus = False
        Me.txt_IncValRights.OnLeftRightMoveFocus = False
        Me.txt_IncValRights.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValRights.RegularExpression = Nothing
        Me.txt_IncValRights.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValRights.SearchColumnIndex = 0
        Me.txt_IncValRights.ShowHelp = False
        Me.txt_IncValRights.ShowMessage = False
        Me.txt_IncValRights.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValRights.TabIndex = 177
        Me.txt_IncValRights.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumRights
        '
        Me.txt_IncNumRights.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumRights.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumRights.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumRights.ConnectToListView = False
        Me.txt_IncNumRights.CustomInputTypeString = Nothing
        Me.txt_IncNumRights.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumRights.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumRights.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumRights.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumRights.HelpString = ""
        Me.txt_IncNumRights.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumRights.IsValidated = False
        Me.txt_IncNumRights.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumRights.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumRights.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumRights.ListView = Nothing
        Me.txt_IncNumRights.Location = New System.Drawing.Point(68, 62)
        Me.txt_IncNumRights.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumRights.MandatoryField = False
        Me.txt_IncNumRights.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumRights.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumRights.Name = "txt_IncNumRights"
        Me.txt_IncNumRights.OnEnterBackMoveFocus = False
        Me.txt_IncNumRights.OnLeftRightMoveFocus = False
        Me.txt_IncNumRights.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumRights.RegularExpression = Nothing
        Me.txt_IncNumRights.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumRights.SearchColumnIndex = 0
        Me.txt_IncNumRights.ShowHelp = False
        Me.txt_IncNumRights.ShowMessage = False
        Me.txt_IncNumRights.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumRights.TabIndex = 177
        Me.txt_IncNumRights.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValBonusShares
        '
        Me.txt_IncValBonusShares.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValBonusShares.Backcolor = System.Drawing.Color.White
        Me.txt_IncValBonusShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValBonusShares.ConnectToListView = False
        Me.txt_IncValBonusShares.CustomInputTypeString = Nothing
        Me.txt_IncValBonusShares.EnterColor = System.Drawing.Color.White
        Me.txt_IncValBonusShares.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValBonusShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValBonusShares.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValBonusShares.HelpString = ""
        Me.txt_IncValBonusShares.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValBonusShares.IsValidated = False
        Me.txt_IncValBonusShares.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValBonusShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValBonusShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValBonusShares.ListView = Nothing
        Me.txt_IncValBonusShares.Location = New System.Drawing.Point(203, 207)
        Me.txt_IncValBonusShares.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValBonusShares.MandatoryField = False
        Me.txt_IncValBonusShares.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValBonusShares.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValBonusShares.Name = "txt_IncValBonusShares"
        Me.txt_IncValBonusShares.OnEnterBackMoveFocus = False
        Me.txt_IncValBonusShares.OnLeftRightMoveFocus = False
        Me.txt_IncValBonusShares.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValBonusShares.RegularExpression = Nothing
        Me.txt_IncValBonusShares.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValBonusShares.SearchColumnIndex = 0
        Me.txt_IncValBonusShares.ShowHelp = False
        Me.txt_IncValBonusShares.ShowMessage = False
        Me.txt_IncValBonusShares.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValBonusShares.TabIndex = 177
        Me.txt_IncValBonusShares.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumBonusShares
        '
        Me.txt_IncNumBonusShares.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumBonusShares.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.ConnectToListView = False
        Me.txt_IncNumBonusShares.CustomInputTypeString = Nothing
        Me.txt_IncNumBonusShares.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumBonusShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumBonusShares.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumBonusShares.HelpString = ""
        Me.txt_IncNumBonusShares.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumBonusShares.IsValidated = False
        Me.txt_IncNumBonusShares.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumBonusShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumBonusShares.ListView = Nothing
        Me.txt_IncNumBonusShares.Location = New System.Drawing.Point(68, 207)
        Me.txt_IncNumBonusShares.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumBonusShares.MandatoryField = False
        Me.txt_IncNumBonusShares.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumBonusShares.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumBonusShares.Name = "txt_IncNumBonusShares"
        Me.txt_IncNumBonusShares.OnEnterBackMoveFocus = False
        Me.txt_IncNumBonusShares.OnLeftRightMoveFocus = False
        Me.txt_IncNumBonusShares.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumBonusShares.RegularExpression = Nothing
        Me.txt_IncNumBonusShares.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumBonusShares.SearchColumnIndex = 0
        Me.txt_IncNumBonusShares.ShowHelp = False
        Me.txt_IncNumBonusShares.ShowMessage = False
        Me.txt_IncNumBonusShares.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumBonusShares.TabIndex = 177
        Me.txt_IncNumBonusShares.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncValPublicOffering
        '
        Me.txt_IncValPublicOffering.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncValPublicOffering.Backcolor = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.ConnectToListView = False
        Me.txt_IncValPublicOffering.CustomInputTypeString = Nothing
        Me.txt_IncValPublicOffering.EnterColor = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncValPublicOffering.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncValPublicOffering.Forecolor = System.Drawing.Color.Black
        Me.txt_IncValPublicOffering.HelpString = ""
        Me.txt_IncValPublicOffering.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncValPublicOffering.IsValidated = False
        Me.txt_IncValPublicOffering.LeaveColor = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncValPublicOffering.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncValPublicOffering.ListView = Nothing
        Me.txt_IncValPublicOffering.Location = New System.Drawing.Point(203, 182)
        Me.txt_IncValPublicOffering.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncValPublicOffering.MandatoryField = False
        Me.txt_IncValPublicOffering.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncValPublicOffering.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncValPublicOffering.Name = "txt_IncValPublicOffering"
        Me.txt_IncValPublicOffering.OnEnterBackMoveFocus = False
        Me.txt_IncValPublicOffering.OnLeftRightMoveFocus = False
        Me.txt_IncValPublicOffering.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncValPublicOffering.RegularExpression = Nothing
        Me.txt_IncValPublicOffering.RegularExpressionErrorMessage = Nothing
        Me.txt_IncValPublicOffering.SearchColumnIndex = 0
        Me.txt_IncValPublicOffering.ShowHelp = False
        Me.txt_IncValPublicOffering.ShowMessage = False
        Me.txt_IncValPublicOffering.Size = New System.Drawing.Size(176, 20)
        Me.txt_IncValPublicOffering.TabIndex = 177
        Me.txt_IncValPublicOffering.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IncNumPublicOffering
        '
        Me.txt_IncNumPublicOffering.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IncNumPublicOffering.Backcolor = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.Backcolor1 = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.ConnectToListView = False
        Me.txt_IncNumPublicOffering.CustomInputTypeString = Nothing
        Me.txt_IncNumPublicOffering.EnterColor = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_IncNumPublicOffering.EnterForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPublicOffering.Forecolor = System.Drawing.Color.Black
        Me.txt_IncNumPublicOffering.HelpString = ""
        Me.txt_IncNumPublicOffering.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IncNumPublicOffering.IsValidated = False
        Me.txt_IncNumPublicOffering.LeaveColor = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_IncNumPublicOffering.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_IncNumPublicOffering.ListView = Nothing
        Me.txt_IncNumPublicOffering.Location = New System.Drawing.Point(68, 182)
        Me.txt_IncNumPublicOffering.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_IncNumPublicOffering.MandatoryField = False
        Me.txt_IncNumPublicOffering.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_IncNumPublicOffering.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_IncNumPublicOffering.Name = "txt_IncNumPublicOffering"
        Me.txt_IncNumPublicOffering.OnEnterBackMoveFocus = False
        Me.txt_IncNumPublicOffering.OnLeftRightMoveFocus = False
        Me.txt_IncNumPublicOffering.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IncNumPublicOffering.RegularExpression = Nothing
        Me.txt_IncNumPublicOffering.RegularExpressionErrorMessage = Nothing
        Me.txt_IncNumPublicOffering.SearchColumnIndex = 0
        Me.txt_IncNumPublicOffering.ShowHelp = False
        Me.txt_IncNumPublicOffering.ShowMessage = False
        Me.txt_IncNumPublicOffering.Size = New System.Drawing.Size(130, 20)
        Me.txt_IncNumPublicOffering.TabIndex = 177
        Me.txt_IncNumPublicOffering.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 15)
        Me.Label2.TabIndex = 160
        Me.Label2.Text = "年初結餘"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 15)
        Me.Label3.TabIndex = 161
        Me.Label3.Text = "年末結餘"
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
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(401, 263)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(389, 108)
        Me.GroupBox2.TabIndex = 89
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "減少:"
        '
        'txt_DecValTotal
        '
        Me.txt_DecValTotal.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_DecValTotal.Backcolor = System.Drawing.Color.White
        Me.txt_DecValTotal.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecValTotal.ConnectToListView = False
        Me.txt_DecValTotal.CustomInputTypeString = Nothing
        Me.txt_DecValTotal.EnterColor = System.Drawing.Color.White
        Me.txt_DecValTotal.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_DecValTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecValTotal.Forecolor = System.Drawing.Color.Black
        Me.txt_DecValTotal.HelpString = ""
        Me.txt_DecValTotal.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_DecValTotal.IsValidated = False
        Me.txt_DecValTotal.LeaveColor = System.Drawing.Color.White
        Me.txt_DecValTotal.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecValTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecValTotal.ListView = Nothing
        Me.txt_DecValTotal.Location = New System.Drawing.Point(206, 16)
        Me.txt_DecValTotal.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_DecValTotal.MandatoryField = False
        Me.txt_DecValTotal.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_DecValTotal.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_DecValTotal.Name = "txt_DecValTotal"
        Me.txt_DecValTotal.OnEnterBackMoveFocus = False
        Me.txt_DecValTotal.OnLeftRightMoveFocus = False
        Me.txt_DecValTotal.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_DecValTotal.RegularExpression = Nothing
        Me.txt_DecValTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_DecValTotal.SearchColumnIndex = 0
        Me.txt_DecValTotal.ShowHelp = False
        Me.txt_DecValTotal.ShowMessage = False
        Me.txt_DecValTotal.Size = New System.Drawing.Size(176, 20)
        Me.txt_DecValTotal.TabIndex = 177
        Me.txt_DecValTotal.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DecNumTotal
        '
        Me.txt_DecNumTotal.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_DecNumTotal.Backcolor = System.Drawing.Color.White
        Me.txt_DecNumTotal.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecNumTotal.ConnectToListView = False
        Me.txt_DecNumTotal.CustomInputTypeString = Nothing
        Me.txt_DecNumTotal.EnterColor = System.Drawing.Color.White
        Me.txt_DecNumTotal.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_DecNumTotal.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecNumTotal.Forecolor = System.Drawing.Color.Black
        Me.txt_DecNumTotal.HelpString = ""
        Me.txt_DecNumTotal.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_DecNumTotal.IsValidated = False
        Me.txt_DecNumTotal.LeaveColor = System.Drawing.Color.White
        Me.txt_DecNumTotal.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecNumTotal.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecNumTotal.ListView = Nothing
        Me.txt_DecNumTotal.Location = New System.Drawing.Point(71, 16)
        Me.txt_DecNumTotal.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_DecNumTotal.MandatoryField = False
        Me.txt_DecNumTotal.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_DecNumTotal.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_DecNumTotal.Name = "txt_DecNumTotal"
        Me.txt_DecNumTotal.OnEnterBackMoveFocus = False
        Me.txt_DecNumTotal.OnLeftRightMoveFocus = False
        Me.txt_DecNumTotal.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_DecNumTotal.RegularExpression = Nothing
        Me.txt_DecNumTotal.RegularExpressionErrorMessage = Nothing
        Me.txt_DecNumTotal.SearchColumnIndex = 0
        Me.txt_DecNumTotal.ShowHelp = False
        Me.txt_DecNumTotal.ShowMessage = False
        Me.txt_DecNumTotal.Size = New System.Drawing.Size(130, 20)
        Me.txt_DecNumTotal.TabIndex = 177
        Me.txt_DecNumTotal.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DecValOtherShares
        '
        Me.txt_DecValOtherShares.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_DecValOtherShares.Backcolor = System.Drawing.Color.White
        Me.txt_DecValOtherShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecValOtherShares.ConnectToListView = False
        Me.txt_DecValOtherShares.CustomInputTypeString = Nothing
        Me.txt_DecValOtherShares.EnterColor = System.Drawing.Color.White
        Me.txt_DecValOtherShares.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_DecValOtherShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecValOtherShares.Forecolor = System.Drawing.Color.Black
        Me.txt_DecValOtherShares.HelpString = ""
        Me.txt_DecValOtherShares.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_DecValOtherShares.IsValidated = False
        Me.txt_DecValOtherShares.LeaveColor = System.Drawing.Color.White
        Me.txt_DecValOtherShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecValOtherShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecValOtherShares.ListView = Nothing
        Me.txt_DecValOtherShares.Location = New System.Drawing.Point(206, 37)
        Me.txt_DecValOtherShares.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_DecValOtherShares.MandatoryField = False
        Me.txt_DecValOtherShares.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_DecValOtherShares.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_DecValOtherShares.Name = "txt_DecValOtherShares"
        Me.txt_DecValOtherShares.OnEnterBackMoveFocus = False
        Me.txt_DecValOtherShares.OnLeftRightMoveFocus = False
        Me.txt_DecValOtherShares.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_DecValOtherShares.RegularExpression = Nothing
        Me.txt_DecValOtherShares.RegularExpressionErrorMessage = Nothing
        Me.txt_DecValOtherShares.SearchColumnIndex = 0
        Me.txt_DecValOtherShares.ShowHelp = False
        Me.txt_DecValOtherShares.ShowMessage = False
        Me.txt_DecValOtherShares.Size = New System.Drawing.Size(176, 20)
        Me.txt_DecValOtherShares.TabIndex = 177
        Me.txt_DecValOtherShares.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DecNumOtherShares
        '
        Me.txt_DecNumOtherShares.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_DecNumOtherShares.Backcolor = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.ConnectToListView = False
        Me.txt_DecNumOtherShares.CustomInputTypeString = Nothing
        Me.txt_DecNumOtherShares.EnterColor = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_DecNumOtherShares.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecNumOtherShares.Forecolor = System.Drawing.Color.Black
        Me.txt_DecNumOtherShares.HelpString = ""
        Me.txt_DecNumOtherShares.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_DecNumOtherShares.IsValidated = False
        Me.txt_DecNumOtherShares.LeaveColor = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecNumOtherShares.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecNumOtherShares.ListView = Nothing
        Me.txt_DecNumOtherShares.Location = New System.Drawing.Point(71, 37)
        Me.txt_DecNumOtherShares.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_DecNumOtherShares.MandatoryField = False
        Me.txt_DecNumOtherShares.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_DecNumOtherShares.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_DecNumOtherShares.Name = "txt_DecNumOtherShares"
        Me.txt_DecNumOtherShares.OnEnterBackMoveFocus = False
        Me.txt_DecNumOtherShares.OnLeftRightMoveFocus = False
        Me.txt_DecNumOtherShares.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_DecNumOtherShares.RegularExpression = Nothing
        Me.txt_DecNumOtherShares.RegularExpressionErrorMessage = Nothing
        Me.txt_DecNumOtherShares.SearchColumnIndex = 0
        Me.txt_DecNumOtherShares.ShowHelp = False
        Me.txt_DecNumOtherShares.ShowMessage = False
        Me.txt_DecNumOtherShares.Size = New System.Drawing.Size(130, 20)
        Me.txt_DecNumOtherShares.TabIndex = 177
        Me.txt_DecNumOtherShares.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DecValBoughtBack
        '
        Me.txt_DecValBoughtBack.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_DecValBoughtBack.Backcolor = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.ConnectToListView = False
        Me.txt_DecValBoughtBack.CustomInputTypeString = Nothing
        Me.txt_DecValBoughtBack.EnterColor = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_DecValBoughtBack.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecValBoughtBack.Forecolor = System.Drawing.Color.Black
        Me.txt_DecValBoughtBack.HelpString = ""
        Me.txt_DecValBoughtBack.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_DecValBoughtBack.IsValidated = False
        Me.txt_DecValBoughtBack.LeaveColor = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecValBoughtBack.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecValBoughtBack.ListView = Nothing
        Me.txt_DecValBoughtBack.Location = New System.Drawing.Point(206, 58)
        Me.txt_DecValBoughtBack.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_DecValBoughtBack.MandatoryField = False
        Me.txt_DecValBoughtBack.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_DecValBoughtBack.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_DecValBoughtBack.Name = "txt_DecValBoughtBack"
        Me.txt_DecValBoughtBack.OnEnterBackMoveFocus = False
        Me.txt_DecValBoughtBack.OnLeftRightMoveFocus = False
        Me.txt_DecValBoughtBack.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_DecValBoughtBack.RegularExpression = Nothing
        Me.txt_DecValBoughtBack.RegularExpressionErrorMessage = Nothing
        Me.txt_DecValBoughtBack.SearchColumnIndex = 0
        Me.txt_DecValBoughtBack.ShowHelp = False
        Me.txt_DecValBoughtBack.ShowMessage = False
        Me.txt_DecValBoughtBack.Size = New System.Drawing.Size(176, 20)
        Me.txt_DecValBoughtBack.TabIndex = 177
        Me.txt_DecValBoughtBack.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DecNumBoughtBack
        '
        Me.txt_DecNumBoughtBack.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_DecNumBoughtBack.Backcolor = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.ConnectToListView = False
        Me.txt_DecNumBoughtBack.CustomInputTypeString = Nothing
        Me.txt_DecNumBoughtBack.EnterColor = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_DecNumBoughtBack.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecNumBoughtBack.Forecolor = System.Drawing.Color.Black
        Me.txt_DecNumBoughtBack.HelpString = ""
        Me.txt_DecNumBoughtBack.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_DecNumBoughtBack.IsValidated = False
        Me.txt_DecNumBoughtBack.LeaveColor = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecNumBoughtBack.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecNumBoughtBack.ListView = Nothing
        Me.txt_DecNumBoughtBack.Location = New System.Drawing.Point(71, 58)
        Me.txt_DecNumBoughtBack.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_DecNumBoughtBack.MandatoryField = False
        Me.txt_DecNumBoughtBack.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_DecNumBoughtBack.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_DecNumBoughtBack.Name = "txt_DecNumBoughtBack"
        Me.txt_DecNumBoughtBack.OnEnterBackMoveFocus = False
        Me.txt_DecNumBoughtBack.OnLeftRightMoveFocus = False
        Me.txt_DecNumBoughtBack.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_DecNumBoughtBack.RegularExpression = Nothing
        Me.txt_DecNumBoughtBack.RegularExpressionErrorMessage = Nothing
        Me.txt_DecNumBoughtBack.SearchColumnIndex = 0
        Me.txt_DecNumBoughtBack.ShowHelp = False
        Me.txt_DecNumBoughtBack.ShowMessage = False
        Me.txt_DecNumBoughtBack.Size = New System.Drawing.Size(130, 20)
        Me.txt_DecNumBoughtBack.TabIndex = 177
        Me.txt_DecNumBoughtBack.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DecValRedeemed
        '
        Me.txt_DecValRedeemed.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_DecValRedeemed.Backcolor = System.Drawing.Color.White
        Me.txt_DecValRedeemed.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecValRedeemed.ConnectToListView = False
        Me.txt_DecValRedeemed.CustomInputTypeString = Nothing
        Me.txt_DecValRedeemed.EnterColor = System.Drawing.Color.White
        Me.txt_DecValRedeemed.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_DecValRedeemed.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecValRedeemed.Forecolor = System.Drawing.Color.Black
        Me.txt_DecValRedeemed.HelpString = ""
        Me.txt_DecValRedeemed.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_DecValRedeemed.IsValidated = False
        Me.txt_DecValRedeemed.LeaveColor = System.Drawing.Color.White
        Me.txt_DecValRedeemed.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecValRedeemed.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecValRedeemed.ListView = Nothing
        Me.txt_DecValRedeemed.Location = New System.Drawing.Point(206, 82)
        Me.txt_DecValRedeemed.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_DecValRedeemed.MandatoryField = False
        Me.txt_DecValRedeemed.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_DecValRedeemed.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_DecValRedeemed.Name = "txt_DecValRedeemed"
        Me.txt_DecValRedeemed.OnEnterBackMoveFocus = False
        Me.txt_DecValRedeemed.OnLeftRightMoveFocus = False
        Me.txt_DecValRedeemed.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_DecValRedeemed.RegularExpression = Nothing
        Me.txt_DecValRedeemed.RegularExpressionErrorMessage = Nothing
        Me.txt_DecValRedeemed.SearchColumnIndex = 0
        Me.txt_DecValRedeemed.ShowHelp = False
        Me.txt_DecValRedeemed.ShowMessage = False
        Me.txt_DecValRedeemed.Size = New System.Drawing.Size(176, 20)
        Me.txt_DecValRedeemed.TabIndex = 177
        Me.txt_DecValRedeemed.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(9, 87)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(38, 15)
        Me.Label21.TabIndex = 178
        Me.Label21.Text = "贖回"
        '
        'txt_DecNumRedeemed
        '
        Me.txt_DecNumRedeemed.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_DecNumRedeemed.Backcolor = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.Backcolor1 = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.ConnectToListView = False
        Me.txt_DecNumRedeemed.CustomInputTypeString = Nothing
        Me.txt_DecNumRedeemed.EnterColor = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_DecNumRedeemed.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DecNumRedeemed.Forecolor = System.Drawing.Color.Black
        Me.txt_DecNumRedeemed.HelpString = ""
        Me.txt_DecNumRedeemed.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_DecNumRedeemed.IsValidated = False
        Me.txt_DecNumRedeemed.LeaveColor = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DecNumRedeemed.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DecNumRedeemed.ListView = Nothing
        Me.txt_DecNumRedeemed.Location = New System.Drawing.Point(71, 82)
        Me.txt_DecNumRedeemed.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_DecNumRedeemed.MandatoryField = False
        Me.txt_DecNumRedeemed.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_DecNumRedeemed.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_DecNumRedeemed.Name = "txt_DecNumRedeemed"
        Me.txt_DecNumRedeemed.OnEnterBackMoveFocus = False
        Me.txt_DecNumRedeemed.OnLeftRightMoveFocus = False
        Me.txt_DecNumRedeemed.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_DecNumRedeemed.RegularExpression = Nothing
        Me.txt_DecNumRedeemed.RegularExpressionErrorMessage = Nothing
        Me.txt_DecNumRedeemed.SearchColumnIndex = 0
        Me.txt_DecNumRedeemed.ShowHelp = False
        Me.txt_DecNumRedeemed.ShowMessage = False
        Me.txt_DecNumRedeemed.Size = New System.Drawing.Size(130, 20)
        Me.txt_DecNumRedeemed.TabIndex = 177
        Me.txt_DecNumRedeemed.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(6, 108)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(135, 15)
        Me.Label20.TabIndex = 178
        Me.Label20.Text = "買回/購買及放棄(股份)"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(9, 39)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(107, 15)
        Me.Label18.TabIndex = 178
        Me.Label18.Text = "其他股權補償元素"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(6, 61)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(135, 15)
        Me.Label19.TabIndex = 178
        Me.Label19.Text = "買回/購買及放棄(股份)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(19, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 15)
        Me.Label4.TabIndex = 170
        Me.Label4.Text = "已發行股數"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(19, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 15)
        Me.Label5.TabIndex = 171
        Me.Label5.Text = "內庫所持股"
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(653, 395)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(70, 22)
        Me.btn_Close.TabIndex = 340
        Me.btn_Close.Text = "關閉(X)"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_ClearAll
        '
        Me.btn_ClearAll.Location = New System.Drawing.Point(241, 394)
        Me.btn_ClearAll.Name = "btn_ClearAll"
        Me.btn_ClearAll.Size = New System.Drawing.Size(70, 22)
        Me.btn_ClearAll.TabIndex = 70
        Me.btn_ClearAll.Text = "清除(C)"
        Me.btn_ClearAll.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(475, 394)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(70, 22)
        Me.btn_Save.TabIndex = 70
        Me.btn_Save.Text = "儲存(H)"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txt_ValEnding)
        Me.GroupBox3.Controls.Add(Me.txt_NumEnding)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(801, 262)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(219, 108)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        '
        'txt_ValEnding
        '
        Me.txt_ValEnding.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_ValEnding.Backcolor = System.Drawing.Color.White
        Me.txt_ValEnding.Backcolor1 = System.Drawing.Color.White
        Me.txt_ValEnding.ConnectToListView = False
        Me.txt_ValEnding.CustomInputTypeString = Nothing
        Me.txt_ValEnding.EnterColor = System.Drawing.Color.White
        Me.txt_ValEnding.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_ValEnding.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ValEnding.Forecolor = System.Drawing.Color.Black
        Me.txt_ValEnding.HelpString = ""
        Me.txt_ValEnding.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_ValEnding.IsValidated = False
        Me.txt_ValEnding.LeaveColor = System.Drawing.Color.White
        Me.txt_ValEnding.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_ValEnding.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ValEnding.ListView = Nothing
        Me.txt_ValEnding.Location = New System.Drawing.Point(15, 86)
        Me.txt_ValEnding.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_ValEnding.MandatoryField = False
        Me.txt_ValEnding.Max = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txt_ValEnding.Min = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_ValEnding.Name = "txt_ValEnding"
        Me.txt_ValEnding.OnEnterBackMoveFocus = False
        Me.txt_ValEnding.OnLeftRightMoveFocus = False
        Me.txt_ValEnding.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_ValEnding.ReadOnly = True
        Me.txt_ValEnding.RegularExpression = Nothing
        Me.txt_ValEnding.RegularExpressionErrorMessage = Nothing
        Me.txt_ValEnding.SearchColumnIndex = 0
        Me.txt_ValEnding.ShowHelp = False
        Me.txt_ValEnding.ShowMessage = False
        Me.txt_ValEnding.Size = New System.Drawing.Size(190, 20)
        Me.txt_ValEnding.TabIndex = 177
        Me.txt_ValEnding.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NumEnding
        '
        Me.txt_NumEnding.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_NumEnding.Backcolor = System.Drawing.Color.White
        Me.txt_NumEnding.Backcolor1 = System.Drawing.Color.White
        Me.txt_NumEnding.ConnectToListView = False
        Me.txt_NumEnding.CustomInputTypeString = Nothing
        Me.txt_NumEnding.EnterColor = System.Drawing.Color.White
        Me.txt_NumEnding.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_NumEnding.EnterForeColor = System.Drawing.Color.Black
        Me.txt_NumEnding.Forecolor = System.Drawing.Color.Black
        Me.txt_NumEnding.HelpString = ""
        Me.txt_NumEnding.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_NumEnding.IsValidated = False
        Me.txt_NumEnding.LeaveColor = System.Drawing.Color.White
        Me.txt_NumEnding.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_NumEnding.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_NumEnding.ListView = Nothing
        Me.txt_NumEnding.Location = New System.Drawing.Point(15, 55)
        Me.txt_NumEnding.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_NumEnding.MandatoryField = False
        Me.txt_NumEnding.Max = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txt_NumEnding.Min = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_NumEnding.Name = "txt_NumEnding"
        Me.txt_NumEnding.OnEnterBackMoveFocus = False
        Me.txt_NumEnding.OnLeftRightMoveFocus = False
        Me.txt_NumEnding.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_NumEnding.ReadOnly = True
        Me.txt_NumEnding.RegularExpression = Nothing
        Me.txt_NumEnding.RegularExpressionErrorMessage = Nothing
        Me.txt_NumEnding.SearchColumnIndex = 0
        Me.txt_NumEnding.ShowHelp = False
        Me.txt_NumEnding.ShowMessage = False
        Me.txt_NumEnding.Size = New System.Drawing.Size(190, 20)
        Me.txt_NumEnding.TabIndex = 177
        Me.txt_NumEnding.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.GroupBox4.Location = New System.Drawing.Point(801, 7)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(219, 252)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "差異:"
        '
        'txt_diffofvalue
        '
        Me.txt_diffofvalue.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_diffofvalue.Backcolor = System.Drawing.Color.White
        Me.txt_diffofvalue.Backcolor1 = System.Drawing.Color.White
        Me.txt_diffofvalue.ConnectToListView = False
        Me.txt_diffofvalue.CustomInputTypeString = Nothing
        Me.txt_diffofvalue.EnterColor = System.Drawing.Color.White
        Me.txt_diffofvalue.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_diffofvalue.EnterForeColor = System.Drawing.Color.Black
        Me.txt_diffofvalue.Forecolor = System.Drawing.Color.Black
        Me.txt_diffofvalue.HelpString = ""
        Me.txt_diffofvalue.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_diffofvalue.IsValidated = False
        Me.txt_diffofvalue.LeaveColor = System.Drawing.Color.White
        Me.txt_diffofvalue.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_diffofvalue.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_diffofvalue.ListView = Nothing
        Me.txt_diffofvalue.Location = New System.Drawing.Point(15, 207)
        Me.txt_diffofvalue.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_diffofvalue.MandatoryField = False
        Me.txt_diffofvalue.Max = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txt_diffofvalue.Min = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_diffofvalue.Name = "txt_diffofvalue"
        Me.txt_diffofvalue.OnEnterBackMoveFocus = False
        Me.txt_diffofvalue.OnLeftRightMoveFocus = False
        Me.txt_diffofvalue.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_diffofvalue.ReadOnly = True
        Me.txt_diffofvalue.RegularExpression = Nothing
        Me.txt_diffofvalue.RegularExpressionErrorMessage = Nothing
        Me.txt_diffofvalue.SearchColumnIndex = 0
        Me.txt_diffofvalue.ShowHelp = False
        Me.txt_diffofvalue.ShowMessage = False
        Me.txt_diffofvalue.Size = New System.Drawing.Size(190, 20)
        Me.txt_diffofvalue.TabIndex = 177
        Me.txt_diffofvalue.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_diffnumshare
        '
        Me.txt_diffnumshare.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_diffnumshare.Backcolor = System.Drawing.Color.White
        Me.txt_diffnumshare.Backcolor1 = System.Drawing.Color.White
        Me.txt_diffnumshare.ConnectToListView = False
        Me.txt_diffnumshare.CustomInputTypeString = Nothing
        Me.txt_diffnumshare.EnterColor = System.Drawing.Color.White
        Me.txt_diffnumshare.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_diffnumshare.EnterForeColor = System.Drawing.Color.Black
        Me.txt_diffnumshare.Forecolor = System.Drawing.Color.Black
        Me.txt_diffnumshare.HelpString = ""
        Me.txt_diffnumshare.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_diffnumshare.IsValidated = False
        Me.txt_diffnumshare.LeaveColor = System.Drawing.Color.White
        Me.txt_diffnumshare.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_diffnumshare.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_diffnumshare.ListView = Nothing
        Me.txt_diffnumshare.Location = New System.Drawing.Point(15, 176)
        Me.txt_diffnumshare.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_diffnumshare.MandatoryField = False
        Me.txt_diffnumshare.Max = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txt_diffnumshare.Min = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_diffnumshare.Name = "txt_diffnumshare"
        Me.txt_diffnumshare.OnEnterBackMoveFocus = False
        Me.txt_diffnumshare.OnLeftRightMoveFocus = False
        Me.txt_diffnumshare.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_diffnumshare.ReadOnly = True
        Me.txt_diffnumshare.RegularExpression = Nothing
        Me.txt_diffnumshare.RegularExpressionErrorMessage = Nothing
        Me.txt_diffnumshare.SearchColumnIndex = 0
        Me.txt_diffnumshare.ShowHelp = False
        Me.txt_diffnumshare.ShowMessage = False
        Me.txt_diffnumshare.Size = New System.Drawing.Size(190, 20)
        Me.txt_diffnumshare.TabIndex = 177
        Me.txt_diffnumshare.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(9, 191)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(82, 15)
        Me.Label25.TabIndex = 178
        Me.Label25.Text = "數額差異(C-G)"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(9, 160)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(97, 15)
        Me.Label24.TabIndex = 178
        Me.Label24.Text = "股份數目差異(B-F)"
        '
        'txt_valueofsharecurryaer
        '
        Me.txt_valueofsharecurryaer.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_valueofsharecurryaer.Backcolor = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.Backcolor1 = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.ConnectToListView = False
        Me.txt_valueofsharecurryaer.CustomInputTypeString = Nothing
        Me.txt_valueofsharecurryaer.EnterColor = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_valueofsharecurryaer.EnterForeColor = System.Drawing.Color.Black
        Me.txt_valueofsharecurryaer.Forecolor = System.Drawing.Color.Black
        Me.txt_valueofsharecurryaer.HelpString = ""
        Me.txt_valueofsharecurryaer.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_valueofsharecurryaer.IsValidated = False
        Me.txt_valueofsharecurryaer.LeaveColor = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_valueofsharecurryaer.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_valueofsharecurryaer.ListView = Nothing
        Me.txt_valueofsharecurryaer.Location = New System.Drawing.Point(15, 123)
        Me.txt_valueofsharecurryaer.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_valueofsharecurryaer.MandatoryField = False
        Me.txt_valueofsharecurryaer.Max = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txt_valueofsharecurryaer.Min = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_valueofsharecurryaer.Name = "txt_valueofsharecurryaer"
        Me.txt_valueofsharecurryaer.OnEnterBackMoveFocus = False
        Me.txt_valueofsharecurryaer.OnLeftRightMoveFocus = False
        Me.txt_valueofsharecurryaer.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_valueofsharecurryaer.ReadOnly = True
        Me.txt_valueofsharecurryaer.RegularExpression = Nothing
        Me.txt_valueofsharecurryaer.RegularExpressionErrorMessage = Nothing
        Me.txt_valueofsharecurryaer.SearchColumnIndex = 0
        Me.txt_valueofsharecurryaer.ShowHelp = False
        Me.txt_valueofsharecurryaer.ShowMessage = False
        Me.txt_valueofsharecurryaer.Size = New System.Drawing.Size(190, 20)
        Me.txt_valueofsharecurryaer.TabIndex = 177
        Me.txt_valueofsharecurryaer.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_numofcurrshare
        '
        Me.txt_numofcurrshare.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_numofcurrshare.Backcolor = System.Drawing.Color.White
        Me.txt_numofcurrshare.Backcolor1 = System.Drawing.Color.White
        Me.txt_numofcurrshare.ConnectToListView = False
        Me.txt_numofcurrshare.CustomInputTypeString = Nothing
        Me.txt_numofcurrshare.EnterColor = System.Drawing.Color.White
        Me.txt_numofcurrshare.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_numofcurrshare.EnterForeColor = System.Drawing.Color.Black
        Me.txt_numofcurrshare.Forecolor = System.Drawing.Color.Black
        Me.txt_numofcurrshare.HelpString = ""
        Me.txt_numofcurrshare.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_numofcurrshare.IsValidated = False
        Me.txt_numofcurrshare.LeaveColor = System.Drawing.Color.White
        Me.txt_numofcurrshare.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_numofcurrshare.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_numofcurrshare.ListView = Nothing
        Me.txt_numofcurrshare.Location = New System.Drawing.Point(15, 92)
        Me.txt_numofcurrshare.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_numofcurrshare.MandatoryField = False
        Me.txt_numofcurrshare.Max = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txt_numofcurrshare.Min = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_numofcurrshare.Name = "txt_numofcurrshare"
        Me.txt_numofcurrshare.OnEnterBackMoveFocus = False
        Me.txt_numofcurrshare.OnLeftRightMoveFocus = False
        Me.txt_numofcurrshare.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_numofcurrshare.ReadOnly = True
        Me.txt_numofcurrshare.RegularExpression = Nothing
        Me.txt_numofcurrshare.RegularExpressionErrorMessage = Nothing
        Me.txt_numofcurrshare.SearchColumnIndex = 0
        Me.txt_numofcurrshare.ShowHelp = False
        Me.txt_numofcurrshare.ShowMessage = False
        Me.txt_numofcurrshare.Size = New System.Drawing.Size(190, 20)
        Me.txt_numofcurrshare.TabIndex = 177
        Me.txt_numofcurrshare.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(9, 107)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(87, 15)
        Me.Label23.TabIndex = 175
        Me.Label23.Text = "股份(A)的價值"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(9, 76)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 15)
        Me.Label22.TabIndex = 175
        Me.Label22.Text = "股份數目(B)"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(25, 262)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 15)
        Me.Label26.TabIndex = 170
        Me.Label26.Text = "項目:"
        Me.Label26.Visible = False
        '
        'txt_ValOpening
        '
        Me.txt_ValOpening.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_ValOpening.Backcolor = System.Drawing.Color.White
        Me.txt_ValOpening.Backcolor1 = System.Drawing.Color.White
        Me.txt_ValOpening.ConnectToListView = False
        Me.txt_ValOpening.CustomInputTypeString = Nothing
        Me.txt_ValOpening.EnterColor = System.Drawing.Color.White
        Me.txt_ValOpening.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_ValOpening.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ValOpening.Forecolor = System.Drawing.Color.Black
        Me.txt_ValOpening.HelpString = ""
        Me.txt_ValOpening.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_ValOpening.IsValidated = False
        Me.txt_ValOpening.LeaveColor = System.Drawing.Color.White
        Me.txt_ValOpening.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_ValOpening.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ValOpening.ListView = Nothing
        Me.txt_ValOpening.Location = New System.Drawing.Point(98, 24)
        Me.txt_ValOpening.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_ValOpening.MandatoryField = False
        Me.txt_ValOpening.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_ValOpening.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_ValOpening.Name = "txt_ValOpening"
        Me.txt_ValOpening.OnEnterBackMoveFocus = False
        Me.txt_ValOpening.OnLeftRightMoveFocus = False
        Me.txt_ValOpening.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_ValOpening.RegularExpression = Nothing
        Me.txt_ValOpening.RegularExpressionErrorMessage = Nothing
        Me.txt_ValOpening.SearchColumnIndex = 0
        Me.txt_ValOpening.ShowHelp = False
        Me.txt_ValOpening.ShowMessage = False
        Me.txt_ValOpening.Size = New System.Drawing.Size(176, 20)
        Me.txt_ValOpening.TabIndex = 177
        Me.txt_ValOpening.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NumOpening
        '
        Me.txt_NumOpening.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_NumOpening.Backcolor = System.Drawing.Color.White
        Me.txt_NumOpening.Backcolor1 = System.Drawing.Color.White
        Me.txt_NumOpening.ConnectToListView = False
        Me.txt_NumOpening.CustomInputTypeString = Nothing
        Me.txt_NumOpening.EnterColor = System.Drawing.Color.White
        Me.txt_NumOpening.EnterFocusColor = System.Drawing.Color.PowderBlue
        Me.txt_NumOpening.EnterForeColor = System.Drawing.Color.Black
        Me.txt_NumOpening.Forecolor = System.Drawing.Color.Black
        Me.txt_NumOpening.HelpString = ""
        Me.txt_NumOpening.InputType = CType(1, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_NumOpening.IsValidated = False
        Me.txt_NumOpening.LeaveColor = System.Drawing.Color.White
        Me.txt_NumOpening.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_NumOpening.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_NumOpening.ListView = Nothing
        Me.txt_NumOpening.Location = New System.Drawing.Point(16, 279)
        Me.txt_NumOpening.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_NumOpening.MandatoryField = False
        Me.txt_NumOpening.Max = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txt_NumOpening.Min = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txt_NumOpening.Name = "txt_NumOpening"
        Me.txt_NumOpening.OnEnterBackMoveFocus = False
        Me.txt_NumOpening.OnLeftRightMoveFocus = False
        Me.txt_NumOpening.Precision = CType(2, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_NumOpening.RegularExpression = Nothing
        Me.txt_NumOpening.RegularExpressionErrorMessage = Nothing
        Me.txt_NumOpening.SearchColumnIndex = 0
        Me.txt_NumOpening.ShowHelp = False
        Me.txt_NumOpening.ShowMessage = False
        Me.txt_NumOpening.Size = New System.Drawing.Size(130, 20)
        Me.txt_NumOpening.TabIndex = 177
        Me.txt_NumOpening.Text_Align = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmb_Type
        '
        Me.cmb_Type.BackColor = System.Drawing.Color.White
        CBalloonToolTip1.BackColor = CType(0, Long)
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 0
        CBalloonToolTip1.ForeColor = CType(0, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNone
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.ttStandard
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 0
        Me.cmb_Type.BaloonToolTip = CBalloonToolTip1
        Me.cmb_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Type.EnterColor = System.Drawing.Color.PowderBlue
        Me.cmb_Type.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Type.Forecolor = System.Drawing.Color.Black
        Me.cmb_Type.FormattingEnabled = True
        Me.cmb_Type.LeaveColor = System.Drawing.Color.White
        Me.cmb_Type.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Type.Location = New System.Drawing.Point(80, 3)
        Me.cmb_Type.Name = "cmb_Type"
        Me.cmb_Type.Size = New System.Drawing.Size(130, 20)
        Me.cmb_Type.TabIndex = 172
        Me.cmb_Type.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'cmb_Year
        '
        Me.cmb_Year.BackColor = System.Drawing.Color.White
        CBalloonToolTip2.BackColor = CType(0, Long)
        CBalloonToolTip2.Centered = False
        CBalloonToolTip2.DelayTime = 0
        CBalloonToolTip2.ForeColor = CType(0, Long)
        CBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNone
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.ttStandard
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 0
        Me.cmb_Year.BaloonToolTip = CBalloonToolTip2
        Me.cmb_Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Year.EnterColor = System.Drawing.Color.PowderBlue
        Me.cmb_Year.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Year.Forecolor = System.Drawing.Color.Black
        Me.cmb_Year.FormattingEnabled = True
        Me.cmb_Year.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_Year.LeaveColor = System.Drawing.Color.White
        Me.cmb_Year.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Year.Location = New System.Drawing.Point(80, 43)
        Me.cmb_Year.Name = "cmb_Year"
        Me.cmb_Year.Size = New System.Drawing.Size(130, 20)
        Me.cmb_Year.TabIndex = 173
        Me.cmb_Year.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'frm_Reconcillation_2015
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(108.0!, 108.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1024, 437)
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
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_Reconcillation_2015"
        Me.Text = ""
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
