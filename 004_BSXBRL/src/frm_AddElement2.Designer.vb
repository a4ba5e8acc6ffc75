<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddElement2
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
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Radbtn_Zero = New System.Windows.Forms.RadioButton()
        Me.RadBtn_Sub = New System.Windows.Forms.RadioButton()
        Me.RadBtn_Add = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_Exist = New System.Windows.Forms.RadioButton()
        Me.RadBtn_New = New System.Windows.Forms.RadioButton()
        Me.Lst_Elements = New System.Windows.Forms.ListView()
        Me.clm_dispName = New System.Windows.Forms.ColumnHeader()
        Me.clm_Id = New System.Windows.Forms.ColumnHeader()
        Me.clm_LabelName = New System.Windows.Forms.ColumnHeader()
        Me.clm_BalanceType = New System.Windows.Forms.ColumnHeader()
        Me.clm_DataType = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.txt_DisplayName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.cmb_PeriodType = New WebControl.WebCombo()
        Me.cmb_BalType = New WebControl.WebCombo()
        Me.cmb_DataType = New WebControl.WebCombo()
        Me.txt_RoleName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_LabelName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_ParentName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Chk_Abs = New System.Windows.Forms.CheckBox()
        Me.lbl_message = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(134, 13)
        Me.Label1.TabIndex = 345
        Me.Label1.Text = "Display Name :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 13)
        Me.Label2.TabIndex = 347
        Me.Label2.Text = "Label Name :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 13)
        Me.Label3.TabIndex = 349
        Me.Label3.Text = "Balance Type :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(134, 13)
        Me.Label4.TabIndex = 351
        Me.Label4.Text = "Data Type :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(134, 13)
        Me.Label5.TabIndex = 353
        Me.Label5.Text = "Period Type :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(134, 13)
        Me.Label6.TabIndex = 355
        Me.Label6.Text = "Role Name :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(134, 13)
        Me.Label7.TabIndex = 357
        Me.Label7.Text = "Parent Name :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Radbtn_Zero)
        Me.GroupBox1.Controls.Add(Me.RadBtn_Sub)
        Me.GroupBox1.Controls.Add(Me.RadBtn_Add)
        Me.GroupBox1.Location = New System.Drawing.Point(179, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(187, 47)
        Me.GroupBox1.TabIndex = 359
        Me.GroupBox1.TabStop = False
        '
        'Radbtn_Zero
        '
        Me.Radbtn_Zero.AutoSize = True
        Me.Radbtn_Zero.Location = New System.Drawing.Point(128, 14)
        Me.Radbtn_Zero.Name = "Radbtn_Zero"
        Me.Radbtn_Zero.Size = New System.Drawing.Size(51, 17)
        Me.Radbtn_Zero.TabIndex = 4
        Me.Radbtn_Zero.Text = "Zero"
        Me.Radbtn_Zero.UseVisualStyleBackColor = True
        '
        'RadBtn_Sub
        '
        Me.RadBtn_Sub.AutoSize = True
        Me.RadBtn_Sub.Location = New System.Drawing.Point(64, 14)
        Me.RadBtn_Sub.Name = "RadBtn_Sub"
        Me.RadBtn_Sub.Size = New System.Drawing.Size(64, 17)
        Me.RadBtn_Sub.TabIndex = 3
        Me.RadBtn_Sub.Text = "Substract"
        Me.RadBtn_Sub.UseVisualStyleBackColor = True
        '
        'RadBtn_Add
        '
        Me.RadBtn_Add.AutoSize = True
        Me.RadBtn_Add.Checked = True
        Me.RadBtn_Add.Location = New System.Drawing.Point(10, 14)
        Me.RadBtn_Add.Name = "RadBtn_Add"
        Me.RadBtn_Add.Size = New System.Drawing.Size(51, 17)
        Me.RadBtn_Add.TabIndex = 2
        Me.RadBtn_Add.TabStop = True
        Me.RadBtn_Add.Text = "Add"
        Me.RadBtn_Add.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(134, 13)
        Me.Label8.TabIndex = 357
        Me.Label8.Text = "Calculation Type :"
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(483, 342)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(80, 33)
        Me.btn_Save.TabIndex = 360
        Me.btn_Save.Text = "Ok"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(569, 342)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(80, 33)
        Me.btn_Close.TabIndex = 361
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadBtn_Exist)
        Me.GroupBox2.Controls.Add(Me.RadBtn_New)
        Me.GroupBox2.Location = New System.Drawing.Point(2, 143)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(364, 46)
        Me.GroupBox2.TabIndex = 600
        Me.GroupBox2.TabStop = False
        '
        'RadBtn_Exist
        '
        Me.RadBtn_Exist.AutoSize = True
        Me.RadBtn_Exist.Location = New System.Drawing.Point(186, 17)
        Me.RadBtn_Exist.Name = "RadBtn_Exist"
        Me.RadBtn_Exist.Size = New System.Drawing.Size(144, 20)
        Me.RadBtn_Exist.TabIndex = 359
        Me.RadBtn_Exist.Text = "Copy from existing"
        Me.RadBtn_Exist.UseVisualStyleBackColor = True
        '
        'RadBtn_New
        '
        Me.RadBtn_New.AutoSize = True
        Me.RadBtn_New.Checked = True
        Me.RadBtn_New.Location = New System.Drawing.Point(11, 16)
        Me.RadBtn_New.Name = "RadBtn_New"
        Me.RadBtn_New.Size = New System.Drawing.Size(163, 24)
        Me.RadBtn_New.TabIndex = 357
        Me.RadBtn_New.TabStop = True
        Me.RadBtn_New.Text = "Add New Element"
        Me.RadBtn_New.UseVisualStyleBackColor = True
        '
        'Lst_Elements
        '
        Me.Lst_Elements.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_dispName, Me.clm_Id, Me.clm_LabelName, Me.clm_BalanceType, Me.clm_DataType, Me.ColumnHeader6})
        Me.Lst_Elements.Location = New System.Drawing.Point(0, 197)
        Me.Lst_Elements.Name = "Lst_Elements"
        Me.Lst_Elements.Size = New System.Drawing.Size(368, 139)
        Me.Lst_Elements.TabIndex = 602
        Me.Lst_Elements.UseCompatibleStateImageBehavior = False
        Me.Lst_Elements.View = System.Windows.Forms.View.Details
        Me.Lst_Elements.Visible = False
        '
        'clm_dispName
        '
        Me.clm_dispName.Text = "Display Name"
        Me.clm_dispName.Width = 103
        '
        'clm_Id
        '
        Me.clm_Id.Text = "Element Id"
        Me.clm_Id.Width = 87
        '
        'clm_LabelName
        '
        Me.clm_LabelName.Text = "Label Name"
        Me.clm_LabelName.Width = 85
        '
        'clm_BalanceType
        '
        Me.clm_BalanceType.Text = "Balance Type"
        Me.clm_BalanceType.Width = 90
        '
        'clm_DataType
        '
        Me.clm_DataType.Text = "Data Type"
        Me.clm_DataType.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Width = 80
        '
        'txt_DisplayName
        '
        Me.txt_DisplayName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_DisplayName.Backcolor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_DisplayName.Backcolor1 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_DisplayName.ConnectToListView = False
        Me.txt_DisplayName.CustomInputTypeString = Nothing
        Me.txt_DisplayName.EnterColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_DisplayName.EnterFocusColor = System.Drawing.Color.LightGray
        Me.txt_DisplayName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DisplayName.ForeColor = System.Drawing.Color.Black
        Me.txt_DisplayName.HelpString = ""
        Me.txt_DisplayName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_DisplayName.IsValidated = False
        Me.txt_DisplayName.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_DisplayName.LeaveFocusColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_DisplayName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DisplayName.ListView = Nothing
        Me.txt_DisplayName.Location = New System.Drawing.Point(178, 31)
        Me.txt_DisplayName.MandatoryColor = System.Drawing.Color.Beige
        Me.txt_DisplayName.MandatoryField = False
        Me.txt_DisplayName.Max = 2.14748364711E+12R
        Me.txt_DisplayName.Min = -2.14748364711E+12R
        Me.txt_DisplayName.Name = "txt_DisplayName"
        Me.txt_DisplayName.OnEnterBackMoveFocus = False
        Me.txt_DisplayName.OnLeftRightMoveFocus = False
        Me.txt_DisplayName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NONE
        Me.txt_DisplayName.RegularExpression = Nothing
        Me.txt_DisplayName.RegularExpressionErrorMessage = Nothing
        Me.txt_DisplayName.SearchColumnIndex = 0
        Me.txt_DisplayName.ShowHelp = False
        Me.txt_DisplayName.ShowMessage = False
        Me.txt_DisplayName.Size = New System.Drawing.Size(183, 21)
        Me.txt_DisplayName.TabIndex = 0
        '
        'cmb_PeriodType
        '
        Me.cmb_PeriodType.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        CBalloonToolTip1.BackColor = CType(-2147483633, Long)
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 1000
        CBalloonToolTip1.ForeColor = CType(-2147483630, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.ttNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Balloon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 4000
        Me.cmb_PeriodType.BaloonToolTip = CBalloonToolTip1
        Me.cmb_PeriodType.EnterColor = System.Drawing.Color.LightGray
        Me.cmb_PeriodType.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_PeriodType.ForeColor = System.Drawing.Color.Black
        Me.cmb_PeriodType.IsValidated = False
        Me.cmb_PeriodType.Items.AddRange(New Object() {"Instant", "Duration"})
        Me.cmb_PeriodType.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmb_PeriodType.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_PeriodType.Location = New System.Drawing.Point(178, 135)
        Me.cmb_PeriodType.Name = "cmb_PeriodType"
        Me.cmb_PeriodType.Size = New System.Drawing.Size(183, 22)
        Me.cmb_PeriodType.TabIndex = 6
        Me.cmb_PeriodType.Text_Align = WebControl.WebCombo.MText_Align.MLeft
        '
        'cmb_BalType
        '
        Me.cmb_BalType.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        CBalloonToolTip2.BackColor = CType(-2147483633, Long)
        CBalloonToolTip2.Centered = False
        CBalloonToolTip2.DelayTime = 1000
        CBalloonToolTip2.ForeColor = CType(-2147483630, Long)
        CBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.ttNoIcon
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Balloon
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 4000
        Me.cmb_BalType.BaloonToolTip = CBalloonToolTip2
        Me.cmb_BalType.EnterColor = System.Drawing.Color.LightGray
        Me.cmb_BalType.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_BalType.ForeColor = System.Drawing.Color.Black
        Me.cmb_BalType.IsValidated = False
        Me.cmb_BalType.Items.AddRange(New Object() {"N/A", "Debit", "Credit"})
        Me.cmb_BalType.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmb_BalType.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_BalType.Location = New System.Drawing.Point(178, 92)
        Me.cmb_BalType.Name = "cmb_BalType"
        Me.cmb_BalType.Size = New System.Drawing.Size(183, 22)
        Me.cmb_BalType.TabIndex = 5
        Me.cmb_BalType.Text_Align = WebControl.WebCombo.MText_Align.MLeft
        '
        'cmb_DataType
        '
        Me.cmb_DataType.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        CBalloonToolTip3.BackColor = CType(-2147483633, Long)
        CBalloonToolTip3.Centered = False
        CBalloonToolTip3.DelayTime = 1000
        CBalloonToolTip3.ForeColor = CType(-2147483630, Long)
        CBalloonToolTip3.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.ttNoIcon
        CBalloonToolTip3.PopupOnDemand = False
        CBalloonToolTip3.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Balloon
        CBalloonToolTip3.TipFont = Nothing
        CBalloonToolTip3.TipText = Nothing
        CBalloonToolTip3.Title = Nothing
        CBalloonToolTip3.VisibleTime = 4000
        Me.cmb_DataType.BaloonToolTip = CBalloonToolTip3
        Me.cmb_DataType.EnterColor = System.Drawing.Color.LightGray
        Me.cmb_DataType.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_DataType.ForeColor = System.Drawing.Color.Black
        Me.cmb_DataType.IsValidated = False
        Me.cmb_DataType.Items.AddRange(New Object() {"xbrli:decimalItemType", "xbrli:monetaryItemType", "xbrli:sharesItemType", "xbrli:sharesItemType", "xbrli:pureItemType", "num:percentItemType", "xbrli:stringItemType", "xbrli:booleanItemType", "xbrli:dateItemType"})
        Me.cmb_DataType.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmb_DataType.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_DataType.Location = New System.Drawing.Point(178, 113)
        Me.cmb_DataType.Name = "cmb_DataType"
        Me.cmb_DataType.Size = New System.Drawing.Size(183, 22)
        Me.cmb_DataType.TabIndex = 4
        Me.cmb_DataType.Text_Align = WebControl.WebCombo.MText_Align.MLeft
        '
        'txt_RoleName
        '
        Me.txt_RoleName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_RoleName.Backcolor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_RoleName.Backcolor1 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_RoleName.ConnectToListView = False
        Me.txt_RoleName.CustomInputTypeString = Nothing
        Me.txt_RoleName.EnterColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_RoleName.EnterFocusColor = System.Drawing.Color.LightGray
        Me.txt_RoleName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_RoleName.ForeColor = System.Drawing.Color.Black
        Me.txt_RoleName.HelpString = ""
        Me.txt_RoleName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_RoleName.IsValidated = False
        Me.txt_RoleName.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_RoleName.LeaveFocusColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_RoleName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_RoleName.ListView = Nothing
        Me.txt_RoleName.Location = New System.Drawing.Point(178, 0)
        Me.txt_RoleName.MandatoryColor = System.Drawing.Color.Beige
        Me.txt_RoleName.MandatoryField = False
        Me.txt_RoleName.Max = 2.14748364711E+12R
        Me.txt_RoleName.Min = -2.14748364711E+12R
        Me.txt_RoleName.Name = "txt_RoleName"
        Me.txt_RoleName.OnEnterBackMoveFocus = False
        Me.txt_RoleName.OnLeftRightMoveFocus = False
        Me.txt_RoleName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NONE
        Me.txt_RoleName.RegularExpression = Nothing
        Me.txt_RoleName.RegularExpressionErrorMessage = Nothing
        Me.txt_RoleName.SearchColumnIndex = 0
        Me.txt_RoleName.ShowHelp = False
        Me.txt_RoleName.ShowMessage = False
        Me.txt_RoleName.Size = New System.Drawing.Size(183, 21)
        Me.txt_RoleName.TabIndex = 360
        '
        'txt_LabelName
        '
        Me.txt_LabelName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_LabelName.Backcolor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_LabelName.Backcolor1 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_LabelName.ConnectToListView = False
        Me.txt_LabelName.CustomInputTypeString = Nothing
        Me.txt_LabelName.EnterColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_LabelName.EnterFocusColor = System.Drawing.Color.LightGray
        Me.txt_LabelName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_LabelName.ForeColor = System.Drawing.Color.Black
        Me.txt_LabelName.HelpString = ""
        Me.txt_LabelName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_LabelName.IsValidated = False
        Me.txt_LabelName.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_LabelName.LeaveFocusColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_LabelName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_LabelName.ListView = Nothing
        Me.txt_LabelName.Location = New System.Drawing.Point(178, 71)
        Me.txt_LabelName.MandatoryColor = System.Drawing.Color.Beige
        Me.txt_LabelName.MandatoryField = False
        Me.txt_LabelName.Max = 2.14748364711E+12R
        Me.txt_LabelName.Min = -2.14748364711E+12R
        Me.txt_LabelName.Name = "txt_LabelName"
        Me.txt_LabelName.OnEnterBackMoveFocus = False
        Me.txt_LabelName.OnLeftRightMoveFocus = False
        Me.txt_LabelName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NONE
        Me.txt_LabelName.RegularExpression = Nothing
        Me.txt_LabelName.RegularExpressionErrorMessage = Nothing
        Me.txt_LabelName.SearchColumnIndex = 0
        Me.txt_LabelName.ShowHelp = False
        Me.txt_LabelName.ShowMessage = False
        Me.txt_LabelName.Size = New System.Drawing.Size(183, 21)
        Me.txt_LabelName.TabIndex = 2
        '
        'txt_ParentName
        '
        Me.txt_ParentName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_ParentName.Backcolor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_ParentName.Backcolor1 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_ParentName.ConnectToListView = False
        Me.txt_ParentName.CustomInputTypeString = Nothing
        Me.txt_ParentName.EnterColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_ParentName.EnterFocusColor = System.Drawing.Color.LightGray
        Me.txt_ParentName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ParentName.ForeColor = System.Drawing.Color.Black
        Me.txt_ParentName.HelpString = ""
        Me.txt_ParentName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_ParentName.IsValidated = False
        Me.txt_ParentName.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_ParentName.LeaveFocusColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_ParentName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ParentName.ListView = Nothing
        Me.txt_ParentName.Location = New System.Drawing.Point(178, 50)
        Me.txt_ParentName.MandatoryColor = System.Drawing.Color.Beige
        Me.txt_ParentName.MandatoryField = False
        Me.txt_ParentName.Max = 2.14748364711E+12R
        Me.txt_ParentName.Min = -2.14748364711E+12R
        Me.txt_ParentName.Name = "txt_ParentName"
        Me.txt_ParentName.OnEnterBackMoveFocus = False
        Me.txt_ParentName.OnLeftRightMoveFocus = False
        Me.txt_ParentName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NONE
        Me.txt_ParentName.RegularExpression = Nothing
        Me.txt_ParentName.RegularExpressionErrorMessage = Nothing
        Me.txt_ParentName.SearchColumnIndex = 0
        Me.txt_ParentName.ShowHelp = False
        Me.txt_ParentName.ShowMessage = False
        Me.txt_ParentName.Size = New System.Drawing.Size(183, 21)
        Me.txt_ParentName.TabIndex = 3
        '
        'Chk_Abs
        '
        Me.Chk_Abs.AutoSize = True
        Me.Chk_Abs.Location = New System.Drawing.Point(178, 160)
        Me.Chk_Abs.Name = "Chk_Abs"
        Me.Chk_Abs.Size = New System.Drawing.Size(169, 20)
        Me.Chk_Abs.TabIndex = 7
        Me.Chk_Abs.Text = "Abstract"
        Me.Chk_Abs.UseVisualStyleBackColor = True
        '
        'lbl_message
        '
        Me.lbl_message.AutoSize = True
        Me.lbl_message.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_message.Location = New System.Drawing.Point(234, 2)
        Me.lbl_message.Name = "lbl_message"
        Me.lbl_message.Size = New System.Drawing.Size(118, 31)
        Me.lbl_message.TabIndex = 603
        Me.lbl_message.Text = "lbl_message"
        '
        'frm_AddElement2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 387)
        Me.Controls.Add(Me.lbl_message)
        Me.Controls.Add(Me.Chk_Abs)
        Me.Controls.Add(Me.txt_DisplayName)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.cmb_PeriodType)
        Me.Controls.Add(Me.cmb_BalType)
        Me.Controls.Add(Me.cmb_DataType)
        Me.Controls.Add(Me.txt_RoleName)
        Me.Controls.Add(Me.txt_LabelName)
        Me.Controls.Add(Me.txt_ParentName)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Lst_Elements)
        Me.Name = "frm_AddElement2"
        Me.Text = "Add New Element"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_DisplayName As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_ParentName As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_LabelName As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents cmb_DataType As WebControl.WebCombo
    Friend WithEvents cmb_BalType As WebControl.WebCombo
    Friend WithEvents cmb_PeriodType As WebControl.WebCombo
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_Sub As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_Add As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_RoleName As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_Exist As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_New As System.Windows.Forms.RadioButton
    Friend WithEvents Lst_Elements As System.Windows.Forms.ListView
    Friend WithEvents clm_dispName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_Id As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_LabelName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_BalanceType As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_DataType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Chk_Abs As System.Windows.Forms.CheckBox
    Friend WithEvents Radbtn_Zero As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_message As System.Windows.Forms.Label
End Class
