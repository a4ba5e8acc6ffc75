<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_AuditMaster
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
        Dim Balloon1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim Balloon2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_AuditMaster))
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lst_details = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmb_state = New WebControl.WebCombo
        Me.cmb_country = New WebControl.WebCombo
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_Email = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_Phone = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_AddLine1 = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txt_AddLine2 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_PinCode = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_City = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btn_Verify = New System.Windows.Forms.Button
        Me.txt_account = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txt_membership = New Microsoft.Web.WebUtil.WebTextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt_report = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_Name = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_save = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.GradientPanel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.Label20)
        Me.GradientPanel1.Controls.Add(Me.GroupBox4)
        Me.GradientPanel1.Controls.Add(Me.GroupBox3)
        Me.GradientPanel1.Controls.Add(Me.GroupBox2)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.Controls.Add(Me.btn_save)
        Me.GradientPanel1.Controls.Add(Me.btn_close)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.RightTop
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.DarkGray
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.DarkGray
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(848, 394)
        Me.GradientPanel1.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(25, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 22)
        Me.Label20.TabIndex = 75
        Me.Label20.Tag = ""
        Me.Label20.Text = "Auditors"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lst_details)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 174)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(837, 170)
        Me.GroupBox4.TabIndex = 53
        Me.GroupBox4.TabStop = False
        '
        'lst_details
        '
        Me.lst_details.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.lst_details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_details.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_details.FullRowSelect = True
        Me.lst_details.Location = New System.Drawing.Point(3, 16)
        Me.lst_details.Name = "lst_details"
        Me.lst_details.Size = New System.Drawing.Size(831, 151)
        Me.lst_details.TabIndex = 5
        Me.lst_details.UseCompatibleStateImageBehavior = False
        Me.lst_details.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "SLNO"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Name"
        Me.ColumnHeader2.Width = 140
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Branch"
        Me.ColumnHeader3.Width = 120
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Address"
        Me.ColumnHeader4.Width = 220
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "City"
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Pincode"
        Me.ColumnHeader6.Width = 75
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "State"
        Me.ColumnHeader7.Width = 90
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Country"
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "EmailID"
        Me.ColumnHeader9.Width = 160
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmb_state)
        Me.GroupBox3.Controls.Add(Me.cmb_country)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txt_Email)
        Me.GroupBox3.Controls.Add(Me.txt_Phone)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txt_AddLine1)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txt_AddLine2)
        Me.GroupBox3.Controls.Add(Me.txt_PinCode)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txt_City)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(241, 31)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(602, 129)
        Me.GroupBox3.TabIndex = 52
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Address"
        '
        'cmb_state
        '
        Me.cmb_state.BackColor = System.Drawing.Color.WhiteSmoke
        Balloon1.BackColor = 0
        Balloon1.Centered = False
        Balloon1.DelayTime = 0
        Balloon1.ForeColor = 0
        Balloon1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.ttNoIcon
        Balloon1.PopupOnDemand = False
        Balloon1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.ttStyleStandard
        Balloon1.TipFont = Nothing
        Balloon1.TipText = Nothing
        Balloon1.Title = Nothing
        Balloon1.VisibleTime = 0
        Me.cmb_state.BaloonToolTip = Balloon1
        Me.cmb_state.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.cmb_state.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_state.ForeColor = System.Drawing.Color.Black
        Me.cmb_state.FormattingEnabled = True
        Me.cmb_state.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.cmb_state.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_state.Location = New System.Drawing.Point(376, 50)
        Me.cmb_state.Name = "cmb_state"
        Me.cmb_state.Size = New System.Drawing.Size(217, 21)
        Me.cmb_state.TabIndex = 11
        Me.cmb_state.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'cmb_country
        '
        Me.cmb_country.BackColor = System.Drawing.Color.WhiteSmoke
        Balloon2.BackColor = 0
        Balloon2.Centered = False
        Balloon2.DelayTime = 0
        Balloon2.ForeColor = 0
        Balloon2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.ttNoIcon
        Balloon2.PopupOnDemand = False
        Balloon2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.ttStyleStandard
        Balloon2.TipFont = Nothing
        Balloon2.TipText = Nothing
        Balloon2.Title = Nothing
        Balloon2.VisibleTime = 0
        Me.cmb_country.BaloonToolTip = Balloon2
        Me.cmb_country.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_country.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.cmb_country.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_country.ForeColor = System.Drawing.Color.Black
        Me.cmb_country.FormattingEnabled = True
        Me.cmb_country.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.cmb_country.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_country.Location = New System.Drawing.Point(376, 24)
        Me.cmb_country.Name = "cmb_country"
        Me.cmb_country.Size = New System.Drawing.Size(217, 21)
        Me.cmb_country.TabIndex = 10
        Me.cmb_country.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(333, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Country"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(353, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 68
        Me.Label8.Text = "*State"
        '
        'txt_Email
        '
        Me.txt_Email.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_Email.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Email.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_Email.ConnectToListView = False
        Me.txt_Email.CustomInputTypeString = Nothing
        Me.txt_Email.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Email.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Email.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Email.ForeColor = System.Drawing.Color.Black
        Me.txt_Email.HelpString = ""
        Me.txt_Email.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.DefaultInput
        Me.txt_Email.IsValidated = False
        Me.txt_Email.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Email.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Email.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Email.ListView = Nothing
        Me.txt_Email.Location = New System.Drawing.Point(376, 76)
        Me.txt_Email.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_Email.MandatoryField = False
        Me.txt_Email.Max = CType(0, Long)
        Me.txt_Email.Min = CType(0, Long)
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.OnEnterBackMoveFocus = False
        Me.txt_Email.OnLeftRightMoveFocus = False
        Me.txt_Email.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_Email.RegularExpression = Nothing
        Me.txt_Email.RegularExpressionErrorMessage = Nothing
        Me.txt_Email.SearchColumnIndex = 0
        Me.txt_Email.ShowHelp = False
        Me.txt_Email.ShowMessage = False
        Me.txt_Email.Size = New System.Drawing.Size(217, 20)
        Me.txt_Email.TabIndex = 13
        '
        'txt_Phone
        '
        Me.txt_Phone.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_Phone.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Phone.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_Phone.ConnectToListView = False
        Me.txt_Phone.CustomInputTypeString = Nothing
        Me.txt_Phone.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Phone.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Phone.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Phone.ForeColor = System.Drawing.Color.Black
        Me.txt_Phone.HelpString = ""
        Me.txt_Phone.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.NumericOnly
        Me.txt_Phone.IsValidated = False
        Me.txt_Phone.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Phone.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Phone.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Phone.ListView = Nothing
        Me.txt_Phone.Location = New System.Drawing.Point(69, 76)
        Me.txt_Phone.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_Phone.MandatoryField = False
        Me.txt_Phone.Max = CType(0, Long)
        Me.txt_Phone.MaxLength = 12
        Me.txt_Phone.Min = CType(0, Long)
        Me.txt_Phone.Name = "txt_Phone"
        Me.txt_Phone.OnEnterBackMoveFocus = False
        Me.txt_Phone.OnLeftRightMoveFocus = False
        Me.txt_Phone.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_Phone.RegularExpression = Nothing
        Me.txt_Phone.RegularExpressionErrorMessage = Nothing
        Me.txt_Phone.SearchColumnIndex = 0
        Me.txt_Phone.ShowHelp = False
        Me.txt_Phone.ShowMessage = False
        Me.txt_Phone.Size = New System.Drawing.Size(206, 20)
        Me.txt_Phone.TabIndex = 12
        Me.txt_Phone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "Phone"
        '
        'txt_AddLine1
        '
        Me.txt_AddLine1.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_AddLine1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine1.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine1.ConnectToListView = False
        Me.txt_AddLine1.CustomInputTypeString = Nothing
        Me.txt_AddLine1.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine1.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AddLine1.ForeColor = System.Drawing.Color.Black
        Me.txt_AddLine1.HelpString = ""
        Me.txt_AddLine1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.DefaultInput
        Me.txt_AddLine1.IsValidated = False
        Me.txt_AddLine1.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine1.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AddLine1.ListView = Nothing
        Me.txt_AddLine1.Location = New System.Drawing.Point(69, 24)
        Me.txt_AddLine1.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_AddLine1.MandatoryField = False
        Me.txt_AddLine1.Max = CType(0, Long)
        Me.txt_AddLine1.Min = CType(0, Long)
        Me.txt_AddLine1.Name = "txt_AddLine1"
        Me.txt_AddLine1.OnEnterBackMoveFocus = False
        Me.txt_AddLine1.OnLeftRightMoveFocus = False
        Me.txt_AddLine1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_AddLine1.RegularExpression = Nothing
        Me.txt_AddLine1.RegularExpressionErrorMessage = Nothing
        Me.txt_AddLine1.SearchColumnIndex = 0
        Me.txt_AddLine1.ShowHelp = False
        Me.txt_AddLine1.ShowMessage = False
        Me.txt_AddLine1.Size = New System.Drawing.Size(208, 20)
        Me.txt_AddLine1.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 13)
        Me.Label11.TabIndex = 76
        Me.Label11.Text = "*Add Line"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 13)
        Me.Label7.TabIndex = 65
        Me.Label7.Text = "Add Line"
        '
        'txt_AddLine2
        '
        Me.txt_AddLine2.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_AddLine2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine2.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine2.ConnectToListView = False
        Me.txt_AddLine2.CustomInputTypeString = Nothing
        Me.txt_AddLine2.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine2.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AddLine2.ForeColor = System.Drawing.Color.Black
        Me.txt_AddLine2.HelpString = ""
        Me.txt_AddLine2.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.DefaultInput
        Me.txt_AddLine2.IsValidated = False
        Me.txt_AddLine2.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine2.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_AddLine2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AddLine2.ListView = Nothing
        Me.txt_AddLine2.Location = New System.Drawing.Point(69, 50)
        Me.txt_AddLine2.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_AddLine2.MandatoryField = False
        Me.txt_AddLine2.Max = CType(0, Long)
        Me.txt_AddLine2.Min = CType(0, Long)
        Me.txt_AddLine2.Name = "txt_AddLine2"
        Me.txt_AddLine2.OnEnterBackMoveFocus = False
        Me.txt_AddLine2.OnLeftRightMoveFocus = False
        Me.txt_AddLine2.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_AddLine2.RegularExpression = Nothing
        Me.txt_AddLine2.RegularExpressionErrorMessage = Nothing
        Me.txt_AddLine2.SearchColumnIndex = 0
        Me.txt_AddLine2.ShowHelp = False
        Me.txt_AddLine2.ShowMessage = False
        Me.txt_AddLine2.Size = New System.Drawing.Size(208, 20)
        Me.txt_AddLine2.TabIndex = 10
        '
        'txt_PinCode
        '
        Me.txt_PinCode.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_PinCode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_PinCode.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_PinCode.ConnectToListView = False
        Me.txt_PinCode.CustomInputTypeString = Nothing
        Me.txt_PinCode.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_PinCode.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_PinCode.EnterForeColor = System.Drawing.Color.Black
        Me.txt_PinCode.ForeColor = System.Drawing.Color.Black
        Me.txt_PinCode.HelpString = ""
        Me.txt_PinCode.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.NumericOnly
        Me.txt_PinCode.IsValidated = False
        Me.txt_PinCode.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_PinCode.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_PinCode.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_PinCode.ListView = Nothing
        Me.txt_PinCode.Location = New System.Drawing.Point(376, 100)
        Me.txt_PinCode.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_PinCode.MandatoryField = False
        Me.txt_PinCode.Max = CType(0, Long)
        Me.txt_PinCode.MaxLength = 6
        Me.txt_PinCode.Min = CType(0, Long)
        Me.txt_PinCode.Name = "txt_PinCode"
        Me.txt_PinCode.OnEnterBackMoveFocus = False
        Me.txt_PinCode.OnLeftRightMoveFocus = False
        Me.txt_PinCode.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_PinCode.RegularExpression = Nothing
        Me.txt_PinCode.RegularExpressionErrorMessage = Nothing
        Me.txt_PinCode.SearchColumnIndex = 0
        Me.txt_PinCode.ShowHelp = False
        Me.txt_PinCode.ShowMessage = False
        Me.txt_PinCode.Size = New System.Drawing.Size(206, 20)
        Me.txt_PinCode.TabIndex = 15
        Me.txt_PinCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(328, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 63
        Me.Label6.Text = "*Pincode"
        '
        'txt_City
        '
        Me.txt_City.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_City.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_City.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_City.ConnectToListView = False
        Me.txt_City.CustomInputTypeString = Nothing
        Me.txt_City.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_City.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_City.EnterForeColor = System.Drawing.Color.Black
        Me.txt_City.ForeColor = System.Drawing.Color.Black
        Me.txt_City.HelpString = ""
        Me.txt_City.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.DefaultInput
        Me.txt_City.IsValidated = False
        Me.txt_City.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_City.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_City.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_City.ListView = Nothing
        Me.txt_City.Location = New System.Drawing.Point(69, 100)
        Me.txt_City.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_City.MandatoryField = False
        Me.txt_City.Max = CType(0, Long)
        Me.txt_City.Min = CType(0, Long)
        Me.txt_City.Name = "txt_City"
        Me.txt_City.OnEnterBackMoveFocus = False
        Me.txt_City.OnLeftRightMoveFocus = False
        Me.txt_City.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_City.RegularExpression = Nothing
        Me.txt_City.RegularExpressionErrorMessage = Nothing
        Me.txt_City.SearchColumnIndex = 0
        Me.txt_City.ShowHelp = False
        Me.txt_City.ShowMessage = False
        Me.txt_City.Size = New System.Drawing.Size(217, 20)
        Me.txt_City.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(38, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(15, 13)
        Me.Label9.TabIndex = 66
        Me.Label9.Text = "City"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(309, 81)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "*Email Id : "
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btn_Verify)
        Me.GroupBox2.Controls.Add(Me.txt_account)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txt_membership)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(624, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(219, 88)
        Me.GroupBox2.TabIndex = 49
        Me.GroupBox2.TabStop = False
        '
        'btn_Verify
        '
        Me.btn_Verify.BackgroundImage = Global.App.ImageResources.Btn3
        Me.btn_Verify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Verify.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Verify.Location = New System.Drawing.Point(111, 7)
        Me.btn_Verify.Name = "btn_Verify"
        Me.btn_Verify.Size = New System.Drawing.Size(88, 21)
        Me.btn_Verify.TabIndex = 8
        Me.btn_Verify.Text = "Validate Now"
        Me.btn_Verify.UseVisualStyleBackColor = True
        '
        'txt_account
        '
        Me.txt_account.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_account.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_account.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_account.ConnectToListView = False
        Me.txt_account.CustomInputTypeString = Nothing
        Me.txt_account.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_account.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_account.EnterForeColor = System.Drawing.Color.Black
        Me.txt_account.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_account.ForeColor = System.Drawing.Color.Black
        Me.txt_account.HelpString = ""
        Me.txt_account.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.NumericOnly
        Me.txt_account.IsValidated = False
        Me.txt_account.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_account.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_account.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_account.ListView = Nothing
        Me.txt_account.Location = New System.Drawing.Point(79, 60)
        Me.txt_account.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_account.MandatoryField = False
        Me.txt_account.Max = CType(0, Long)
        Me.txt_account.Min = CType(0, Long)
        Me.txt_account.Name = "txt_account"
        Me.txt_account.OnEnterBackMoveFocus = False
        Me.txt_account.OnLeftRightMoveFocus = False
        Me.txt_account.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_account.RegularExpression = Nothing
        Me.txt_account.RegularExpressionErrorMessage = Nothing
        Me.txt_account.SearchColumnIndex = 0
        Me.txt_account.ShowHelp = False
        Me.txt_account.ShowMessage = False
        Me.txt_account.Size = New System.Drawing.Size(130, 20)
        Me.txt_account.TabIndex = 12
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(16, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 13)
        Me.Label12.TabIndex = 72
        Me.Label12.Text = "*Account"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(10, 37)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 73
        Me.Label13.Text = "Membership"
        '
        'txt_membership
        '
        Me.txt_membership.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_membership.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_membership.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_membership.ConnectToListView = False
        Me.txt_membership.CustomInputTypeString = Nothing
        Me.txt_membership.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_membership.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_membership.EnterForeColor = System.Drawing.Color.Black
        Me.txt_membership.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_membership.ForeColor = System.Drawing.Color.Black
        Me.txt_membership.HelpString = ""
        Me.txt_membership.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.NumericOnly
        Me.txt_membership.IsValidated = False
        Me.txt_membership.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_membership.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_membership.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_membership.ListView = Nothing
        Me.txt_membership.Location = New System.Drawing.Point(79, 34)
        Me.txt_membership.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_membership.MandatoryField = False
        Me.txt_membership.Max = CType(0, Long)
        Me.txt_membership.Min = CType(0, Long)
        Me.txt_membership.Name = "txt_membership"
        Me.txt_membership.OnEnterBackMoveFocus = False
        Me.txt_membership.OnLeftRightMoveFocus = False
        Me.txt_membership.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_membership.RegularExpression = Nothing
        Me.txt_membership.RegularExpressionErrorMessage = Nothing
        Me.txt_membership.SearchColumnIndex = 0
        Me.txt_membership.ShowHelp = False
        Me.txt_membership.ShowMessage = False
        Me.txt_membership.Size = New System.Drawing.Size(130, 20)
        Me.txt_membership.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_report)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txt_Name)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 31)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(227, 129)
        Me.GroupBox1.TabIndex = 47
        Me.GroupBox1.TabStop = False
        '
        'txt_report
        '
        Me.txt_report.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_report.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_report.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_report.ConnectToListView = False
        Me.txt_report.CustomInputTypeString = Nothing
        Me.txt_report.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_report.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_report.EnterForeColor = System.Drawing.Color.Black
        Me.txt_report.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_report.ForeColor = System.Drawing.Color.Black
        Me.txt_report.HelpString = ""
        Me.txt_report.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.DefaultInput
        Me.txt_report.IsValidated = False
        Me.txt_report.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_report.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_report.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_report.ListView = Nothing
        Me.txt_report.Location = New System.Drawing.Point(68, 51)
        Me.txt_report.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_report.MandatoryField = False
        Me.txt_report.Max = CType(0, Long)
        Me.txt_report.Min = CType(0, Long)
        Me.txt_report.Name = "txt_report"
        Me.txt_report.OnEnterBackMoveFocus = False
        Me.txt_report.OnLeftRightMoveFocus = False
        Me.txt_report.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_report.RegularExpression = Nothing
        Me.txt_report.RegularExpressionErrorMessage = Nothing
        Me.txt_report.SearchColumnIndex = 0
        Me.txt_report.ShowHelp = False
        Me.txt_report.ShowMessage = False
        Me.txt_report.Size = New System.Drawing.Size(152, 50)
        Me.txt_report.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(36, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "Report"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(36, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "*Name"
        '
        'txt_Name
        '
        Me.txt_Name.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Text
        Me.txt_Name.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Name.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_Name.ConnectToListView = False
        Me.txt_Name.CustomInputTypeString = Nothing
        Me.txt_Name.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Name.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Name.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Name.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Name.ForeColor = System.Drawing.Color.Black
        Me.txt_Name.HelpString = ""
        Me.txt_Name.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.DefaultInput
        Me.txt_Name.IsValidated = False
        Me.txt_Name.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Name.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Name.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Name.ListView = Nothing
        Me.txt_Name.Location = New System.Drawing.Point(68, 25)
        Me.txt_Name.MandatoryColor = System.Drawing.Color.DimGray
        Me.txt_Name.MandatoryField = False
        Me.txt_Name.Max = CType(0, Long)
        Me.txt_Name.Min = CType(0, Long)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.OnEnterBackMoveFocus = False
        Me.txt_Name.OnLeftRightMoveFocus = False
        Me.txt_Name.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.StandardCharacters
        Me.txt_Name.RegularExpression = Nothing
        Me.txt_Name.RegularExpressionErrorMessage = Nothing
        Me.txt_Name.SearchColumnIndex = 0
        Me.txt_Name.ShowHelp = False
        Me.txt_Name.ShowMessage = False
        Me.txt_Name.Size = New System.Drawing.Size(152, 20)
        Me.txt_Name.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 354)
        Me.Label1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 17)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Note: * indicates mandatory fields"
        '
        'btn_save
        '
        Me.btn_save.BackgroundImage = CType(resources.GetObject("btn_save.BackgroundImage"), System.Drawing.Image)
        Me.btn_save.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_save.Image = Global.App.ImageResources.save1
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.Location = New System.Drawing.Point(671, 366)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(72, 22)
        Me.btn_save.TabIndex = 19
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = False
        '
        'btn_close
        '
        Me.btn_close.BackgroundImage = CType(resources.GetObject("btn_close.BackgroundImage"), System.Drawing.Image)
        Me.btn_close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.Image = Global.App.ImageResources.close_2
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(757, 366)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 22)
        Me.btn_close.TabIndex = 20
        Me.btn_close.Text = "Exit"
        Me.btn_close.UseVisualStyleBackColor = False
        '
        'Frm_AuditMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(848, 394)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Name = "Frm_AuditMaster"
        Me.Text = "Auditor Master 1.0"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_details As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_state As WebControl.WebCombo
    Friend WithEvents cmb_country As WebControl.WebCombo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Email As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Phone As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_AddLine1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_AddLine2 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_PinCode As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_City As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_account As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_membership As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_report As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_Name As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btn_Verify As System.Windows.Forms.Button
End Class
