<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_AddElement1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim BaloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim BaloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim BaloonToolTip3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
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
        Me.clm_dispName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_Id = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_LabelName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_BalanceType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_DataType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txt_DisplayName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.cmb_PeriodType = New WebControl.WebCombo()
        Me.cmb_BalType = New WebControl.WebCombo()
        Me.cmb_DataType = New WebControl.WebCombo()
        Me.txt_RoleName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_LabelName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_ParentName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Chk_Abs = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Display Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Parent Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Label[en]"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Data Type"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Balance Type"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 146)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 23)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Period Type"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 174)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 23)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Role Type"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Radbtn_Zero)
        Me.GroupBox1.Controls.Add(Me.RadBtn_Sub)
        Me.GroupBox1.Controls.Add(Me.RadBtn_Add)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 222)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(493, 36)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        '
        'Radbtn_Zero
        '
        Me.Radbtn_Zero.AutoSize = True
        Me.Radbtn_Zero.Location = New System.Drawing.Point(311, 14)
        Me.Radbtn_Zero.Name = "Radbtn_Zero"
        Me.Radbtn_Zero.Size = New System.Drawing.Size(104, 16)
        Me.Radbtn_Zero.TabIndex = 24
        Me.Radbtn_Zero.Text = "Zero Balancing"
        Me.Radbtn_Zero.UseVisualStyleBackColor = True
        '
        'RadBtn_Sub
        '
        Me.RadBtn_Sub.AutoSize = True
        Me.RadBtn_Sub.Location = New System.Drawing.Point(176, 15)
        Me.RadBtn_Sub.Name = "RadBtn_Sub"
        Me.RadBtn_Sub.Size = New System.Drawing.Size(100, 16)
        Me.RadBtn_Sub.TabIndex = 21
        Me.RadBtn_Sub.Text = "Subtract"
        Me.RadBtn_Sub.UseVisualStyleBackColor = True
        '
        'RadBtn_Add
        '
        Me.RadBtn_Add.AutoSize = True
        Me.RadBtn_Add.Checked = True
        Me.RadBtn_Add.Location = New System.Drawing.Point(13, 15)
        Me.RadBtn_Add.Name = "RadBtn_Add"
        Me.RadBtn_Add.Size = New System.Drawing.Size(90, 16)
        Me.RadBtn_Add.TabIndex = 20
        Me.RadBtn_Add.TabStop = True
        Me.RadBtn_Add.Text = "Add"
        Me.RadBtn_Add.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 199)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 23)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Balance Indicator"
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(12, 401)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(75, 23)
        Me.btn_Save.TabIndex = 28
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(100, 401)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(75, 23)
        Me.btn_Close.TabIndex = 29
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadBtn_Exist)
        Me.GroupBox2.Controls.Add(Me.RadBtn_New)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 437)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(493, 36)
        Me.GroupBox2.TabIndex = 36
        Me.GroupBox2.TabStop = False
        '
        'RadBtn_Exist
        '
        Me.RadBtn_Exist.AutoSize = True
        Me.RadBtn_Exist.Location = New System.Drawing.Point(175, 13)
        Me.RadBtn_Exist.Name = "RadBtn_Exist"
        Me.RadBtn_Exist.Size = New System.Drawing.Size(104, 16)
        Me.RadBtn_Exist.TabIndex = 24
        Me.RadBtn_Exist.Text = "Exist In Taxonomy"
        Me.RadBtn_Exist.UseVisualStyleBackColor = True
        '
        'RadBtn_New
        '
        Me.RadBtn_New.AutoSize = True
        Me.RadBtn_New.Checked = True
        Me.RadBtn_New.Location = New System.Drawing.Point(12, 13)
        Me.RadBtn_New.Name = "RadBtn_New"
        Me.RadBtn_New.Size = New System.Drawing.Size(90, 16)
        Me.RadBtn_New.TabIndex = 20
        Me.RadBtn_New.TabStop = True
        Me.RadBtn_New.Text = "New Concept"
        Me.RadBtn_New.UseVisualStyleBackColor = True
        '
        'Lst_Elements
        '
        Me.Lst_Elements.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_dispName, Me.clm_Id, Me.clm_LabelName, Me.clm_BalanceType, Me.clm_DataType, Me.ColumnHeader6})
        Me.Lst_Elements.Location = New System.Drawing.Point(14, 261)
        Me.Lst_Elements.Name = "Lst_Elements"
        Me.Lst_Elements.Size = New System.Drawing.Size(476, 134)
        Me.Lst_Elements.TabIndex = 41
        Me.Lst_Elements.UseCompatibleStateImageBehavior = False
        Me.Lst_Elements.View = System.Windows.Forms.View.Details
        Me.Lst_Elements.Visible = False
        '
        'clm_dispName
        '
        Me.clm_dispName.Text = "Display Name"
        Me.clm_dispName.Width = 100
        '
        'clm_Id
        '
        Me.clm_Id.Text = "ElementId"
        Me.clm_Id.Width = 80
        '
        'clm_LabelName
        '
        Me.clm_LabelName.Text = "Data Type"
        Me.clm_LabelName.Width = 100
        '
        'clm_BalanceType
        '
        Me.clm_BalanceType.Text = "Period Type"
        Me.clm_BalanceType.Width = 90
        '
        'clm_DataType
        '
        Me.clm_DataType.Text = "Balance Type"
        Me.clm_DataType.Width = 90
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Width = 80
        '
        'txt_DisplayName
        '
        Me.txt_DisplayName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_DisplayName.Backcolor = System.Drawing.Color.White
        Me.txt_DisplayName.Backcolor1 = System.Drawing.Color.White
        Me.txt_DisplayName.ConnectToListView = False
        Me.txt_DisplayName.CustomInputTypeString = Nothing
        Me.txt_DisplayName.EnterColor = System.Drawing.Color.White
        Me.txt_DisplayName.EnterFocusColor = System.Drawing.Color.SkyBlue
        Me.txt_DisplayName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DisplayName.Forecolor = System.Drawing.Color.Black
        Me.txt_DisplayName.HelpString = ""
        Me.txt_DisplayName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.StringType
        Me.txt_DisplayName.IsValidated = False
        Me.txt_DisplayName.LeaveColor = System.Drawing.Color.White
        Me.txt_DisplayName.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DisplayName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DisplayName.ListView = Nothing
        Me.txt_DisplayName.Location = New System.Drawing.Point(133, 10)
        Me.txt_DisplayName.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_DisplayName.MandatoryField = False
        Me.txt_DisplayName.Max = CType(0, Long)
        Me.txt_DisplayName.Min = CType(0, Long)
        Me.txt_DisplayName.Name = "txt_DisplayName"
        Me.txt_DisplayName.OnEnterBackMoveFocus = False
        Me.txt_DisplayName.OnLeftRightMoveFocus = False
        Me.txt_DisplayName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZeroPrecision
        Me.txt_DisplayName.RegularExpression = Nothing
        Me.txt_DisplayName.RegularExpressionErrorMessage = Nothing
        Me.txt_DisplayName.SearchColumnIndex = 0
        Me.txt_DisplayName.ShowHelp = False
        Me.txt_DisplayName.ShowMessage = False
        Me.txt_DisplayName.Size = New System.Drawing.Size(219, 24)
        Me.txt_DisplayName.TabIndex = 53
        '
        'cmb_PeriodType
        '
        Me.cmb_PeriodType.BackColor = System.Drawing.Color.White
        BaloonToolTip1.BackColor = 11927580
        BaloonToolTip1.Centered = False
        BaloonToolTip1.DelayTime = 2
        BaloonToolTip1.ForeColor = 0
        BaloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.None
        BaloonToolTip1.PopupOnDemand = False
        BaloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Balloon
        BaloonToolTip1.TipFont = Nothing
        BaloonToolTip1.TipText = Nothing
        BaloonToolTip1.Title = Nothing
        BaloonToolTip1.VisibleTime = 10001
        Me.cmb_PeriodType.BaloonToolTip = BaloonToolTip1
        Me.cmb_PeriodType.EnterColor = System.Drawing.Color.SkyBlue
        Me.cmb_PeriodType.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_PeriodType.ForeColor = System.Drawing.Color.Black
        Me.cmb_PeriodType.IntegralHeight = True
        Me.cmb_PeriodType.Items.AddRange(New Object() {"duration", "instant"})
        Me.cmb_PeriodType.LeaveColor = System.Drawing.Color.White
        Me.cmb_PeriodType.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_PeriodType.Location = New System.Drawing.Point(133, 145)
        Me.cmb_PeriodType.Name = "cmb_PeriodType"
        Me.cmb_PeriodType.Size = New System.Drawing.Size(219, 21)
        Me.cmb_PeriodType.TabIndex = 58
        Me.cmb_PeriodType.Text_Align = WebControl.WebCombo.MText_Align.Left_Align
        '
        'cmb_BalType
        '
        Me.cmb_BalType.BackColor = System.Drawing.Color.White
        BaloonToolTip2.BackColor = 11927580
        BaloonToolTip2.Centered = False
        BaloonToolTip2.DelayTime = 2
        BaloonToolTip2.ForeColor = 0
        BaloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.None
        BaloonToolTip2.PopupOnDemand = False
        BaloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Balloon
        BaloonToolTip2.TipFont = Nothing
        BaloonToolTip2.TipText = Nothing
        BaloonToolTip2.Title = Nothing
        BaloonToolTip2.VisibleTime = 10001
        Me.cmb_BalType.BaloonToolTip = BaloonToolTip2
        Me.cmb_BalType.EnterColor = System.Drawing.Color.SkyBlue
        Me.cmb_BalType.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_BalType.ForeColor = System.Drawing.Color.Black
        Me.cmb_BalType.IntegralHeight = True
        Me.cmb_BalType.Items.AddRange(New Object() {"credit", "debit", "none"})
        Me.cmb_BalType.LeaveColor = System.Drawing.Color.White
        Me.cmb_BalType.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_BalType.Location = New System.Drawing.Point(133, 116)
        Me.cmb_BalType.Name = "cmb_BalType"
        Me.cmb_BalType.Size = New System.Drawing.Size(219, 21)
        Me.cmb_BalType.TabIndex = 59
        Me.cmb_BalType.Text_Align = WebControl.WebCombo.MText_Align.Left_Align
        '
        'cmb_DataType
        '
        Me.cmb_DataType.BackColor = System.Drawing.Color.White
        BaloonToolTip3.BackColor = 11927580
        BaloonToolTip3.Centered = False
        BaloonToolTip3.DelayTime = 2
        BaloonToolTip3.ForeColor = 0
        BaloonToolTip3.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.None
        BaloonToolTip3.PopupOnDemand = False
        BaloonToolTip3.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Balloon
        BaloonToolTip3.TipFont = Nothing
        BaloonToolTip3.TipText = Nothing
        BaloonToolTip3.Title = Nothing
        BaloonToolTip3.VisibleTime = 10001
        Me.cmb_DataType.BaloonToolTip = BaloonToolTip3
        Me.cmb_DataType.EnterColor = System.Drawing.Color.SkyBlue
        Me.cmb_DataType.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_DataType.ForeColor = System.Drawing.Color.Black
        Me.cmb_DataType.IntegralHeight = True
        Me.cmb_DataType.Items.AddRange(New Object() {"stringItemType", "monetaryItemType", "decimalItemType", "decimalItemType", "sharesItemType", "pureItemType", "dateItemType", "tokenItemType"})
        Me.cmb_DataType.LeaveColor = System.Drawing.Color.White
        Me.cmb_DataType.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_DataType.Location = New System.Drawing.Point(133, 88)
        Me.cmb_DataType.Name = "cmb_DataType"
        Me.cmb_DataType.Size = New System.Drawing.Size(219, 21)
        Me.cmb_DataType.TabIndex = 60
        Me.cmb_DataType.Text_Align = WebControl.WebCombo.MText_Align.Left_Align
        '
        'txt_RoleName
        '
        Me.txt_RoleName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_RoleName.Backcolor = System.Drawing.Color.White
        Me.txt_RoleName.Backcolor1 = System.Drawing.Color.White
        Me.txt_RoleName.ConnectToListView = False
        Me.txt_RoleName.CustomInputTypeString = Nothing
        Me.txt_RoleName.EnterColor = System.Drawing.Color.White
        Me.txt_RoleName.EnterFocusColor = System.Drawing.Color.SkyBlue
        Me.txt_RoleName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_RoleName.Forecolor = System.Drawing.Color.Black
        Me.txt_RoleName.HelpString = ""
        Me.txt_RoleName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.StringType
        Me.txt_RoleName.IsValidated = False
        Me.txt_RoleName.LeaveColor = System.Drawing.Color.White
        Me.txt_RoleName.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_RoleName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_RoleName.ListView = Nothing
        Me.txt_RoleName.Location = New System.Drawing.Point(133, 171)
        Me.txt_RoleName.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_RoleName.MandatoryField = False
        Me.txt_RoleName.Max = CType(0, Long)
        Me.txt_RoleName.Min = CType(0, Long)
        Me.txt_RoleName.Name = "txt_RoleName"
        Me.txt_RoleName.OnEnterBackMoveFocus = False
        Me.txt_RoleName.OnLeftRightMoveFocus = False
        Me.txt_RoleName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZeroPrecision
        Me.txt_RoleName.RegularExpression = Nothing
        Me.txt_RoleName.RegularExpressionErrorMessage = Nothing
        Me.txt_RoleName.SearchColumnIndex = 0
        Me.txt_RoleName.ShowHelp = False
        Me.txt_RoleName.ShowMessage = False
        Me.txt_RoleName.Size = New System.Drawing.Size(219, 24)
        Me.txt_RoleName.TabIndex = 61
        '
        'txt_LabelName
        '
        Me.txt_LabelName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_LabelName.Backcolor = System.Drawing.Color.White
        Me.txt_LabelName.Backcolor1 = System.Drawing.Color.White
        Me.txt_LabelName.ConnectToListView = False
        Me.txt_LabelName.CustomInputTypeString = Nothing
        Me.txt_LabelName.EnterColor = System.Drawing.Color.White
        Me.txt_LabelName.EnterFocusColor = System.Drawing.Color.SkyBlue
        Me.txt_LabelName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_LabelName.Forecolor = System.Drawing.Color.Black
        Me.txt_LabelName.HelpString = ""
        Me.txt_LabelName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.StringType
        Me.txt_LabelName.IsValidated = False
        Me.txt_LabelName.LeaveColor = System.Drawing.Color.White
        Me.txt_LabelName.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_LabelName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_LabelName.ListView = Nothing
        Me.txt_LabelName.Location = New System.Drawing.Point(133, 61)
        Me.txt_LabelName.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_LabelName.MandatoryField = False
        Me.txt_LabelName.Max = CType(0, Long)
        Me.txt_LabelName.Min = CType(0, Long)
        Me.txt_LabelName.Name = "txt_LabelName"
        Me.txt_LabelName.OnEnterBackMoveFocus = False
        Me.txt_LabelName.OnLeftRightMoveFocus = False
        Me.txt_LabelName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZeroPrecision
        Me.txt_LabelName.RegularExpression = Nothing
        Me.txt_LabelName.RegularExpressionErrorMessage = Nothing
        Me.txt_LabelName.SearchColumnIndex = 0
        Me.txt_LabelName.ShowHelp = False
        Me.txt_LabelName.ShowMessage = False
        Me.txt_LabelName.Size = New System.Drawing.Size(219, 24)
        Me.txt_LabelName.TabIndex = 62
        '
        'txt_ParentName
        '
        Me.txt_ParentName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_ParentName.Backcolor = System.Drawing.Color.White
        Me.txt_ParentName.Backcolor1 = System.Drawing.Color.White
        Me.txt_ParentName.ConnectToListView = False
        Me.txt_ParentName.CustomInputTypeString = Nothing
        Me.txt_ParentName.EnterColor = System.Drawing.Color.White
        Me.txt_ParentName.EnterFocusColor = System.Drawing.Color.SkyBlue
        Me.txt_ParentName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ParentName.Forecolor = System.Drawing.Color.Black
        Me.txt_ParentName.HelpString = ""
        Me.txt_ParentName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.StringType
        Me.txt_ParentName.IsValidated = False
        Me.txt_ParentName.LeaveColor = System.Drawing.Color.White
        Me.txt_ParentName.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_ParentName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ParentName.ListView = Nothing
        Me.txt_ParentName.Location = New System.Drawing.Point(133, 36)
        Me.txt_ParentName.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_ParentName.MandatoryField = False
        Me.txt_ParentName.Max = CType(0, Long)
        Me.txt_ParentName.Min = CType(0, Long)
        Me.txt_ParentName.Name = "txt_ParentName"
        Me.txt_ParentName.OnEnterBackMoveFocus = False
        Me.txt_ParentName.OnLeftRightMoveFocus = False
        Me.txt_ParentName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZeroPrecision
        Me.txt_ParentName.RegularExpression = Nothing
        Me.txt_ParentName.RegularExpressionErrorMessage = Nothing
        Me.txt_ParentName.SearchColumnIndex = 0
        Me.txt_ParentName.ShowHelp = False
        Me.txt_ParentName.ShowMessage = False
        Me.txt_ParentName.Size = New System.Drawing.Size(219, 24)
        Me.txt_ParentName.TabIndex = 63
        '
        'Chk_Abs
        '
        Me.Chk_Abs.AutoSize = True
        Me.Chk_Abs.Location = New System.Drawing.Point(11, 195)
        Me.Chk_Abs.Name = "Chk_Abs"
        Me.Chk_Abs.Size = New System.Drawing.Size(147, 17)
        Me.Chk_Abs.TabIndex = 64
        Me.Chk_Abs.Text = "Use Absolute Value"
        Me.Chk_Abs.UseVisualStyleBackColor = True
        '
        'frm_AddElement1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 329)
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
        Me.Name = "frm_AddElement1"
        Me.Text = "frm_AddElement1"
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
End Class
