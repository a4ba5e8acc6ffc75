<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ShareHolding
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
        Me.cmb_Year = New WebControl.WebCombo()
        Me.cmb_Type = New WebControl.WebCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_Total = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_AsOfHolding = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_AsOfUltimate = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_SubOfHolding = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_SubOfUltimate = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_holding = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_Ultimate = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_ClearAll = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmb_Year
        '
        Me.cmb_Year.BackColor = System.Drawing.Color.LightGray
        CBalloonToolTip1.BackColor = CType(0, Long)
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 500
        CBalloonToolTip1.ForeColor = CType(0, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 5000
        Me.cmb_Year.BaloonToolTip = CBalloonToolTip1
        Me.cmb_Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmb_Year.EnterColor = System.Drawing.Color.Empty
        Me.cmb_Year.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Year.ForeColor = System.Drawing.Color.Black
        Me.cmb_Year.FormattingEnabled = True
        Me.cmb_Year.Items.AddRange(New Object() {"", "Current Year", "Previous Year"})
        Me.cmb_Year.LeaveColor = System.Drawing.Color.LightGray
        Me.cmb_Year.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Year.Location = New System.Drawing.Point(135, 13)
        Me.cmb_Year.Name = "cmb_Year"
        Me.cmb_Year.Size = New System.Drawing.Size(192, 21)
        Me.cmb_Year.TabIndex = 0
        Me.cmb_Year.Text_Align = WebControl.WebCombo.MText_Align.Not_Set
        '
        'cmb_Type
        '
        Me.cmb_Type.BackColor = System.Drawing.Color.LightGray
        CBalloonToolTip2.BackColor = CType(0, Long)
        CBalloonToolTip2.Centered = False
        CBalloonToolTip2.DelayTime = 500
        CBalloonToolTip2.ForeColor = CType(0, Long)
        CBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 5000
        Me.cmb_Type.BaloonToolTip = CBalloonToolTip2
        Me.cmb_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Type.EnterColor = System.Drawing.Color.Empty
        Me.cmb_Type.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Type.ForeColor = System.Drawing.Color.Black
        Me.cmb_Type.FormattingEnabled = True
        Me.cmb_Type.Items.AddRange(New Object() {""})
        Me.cmb_Type.LeaveColor = System.Drawing.Color.LightGray
        Me.cmb_Type.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Type.Location = New System.Drawing.Point(135, 62)
        Me.cmb_Type.Name = "cmb_Type"
        Me.cmb_Type.Size = New System.Drawing.Size(423, 21)
        Me.cmb_Type.TabIndex = 1
        Me.cmb_Type.Text_Align = WebControl.WebCombo.MText_Align.Not_Set
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 14)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Year                 :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_Total)
        Me.GroupBox1.Controls.Add(Me.txt_AsOfHolding)
        Me.GroupBox1.Controls.Add(Me.txt_AsOfUltimate)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txt_SubOfHolding)
        Me.GroupBox1.Controls.Add(Me.txt_SubOfUltimate)
        Me.GroupBox1.Controls.Add(Me.txt_holding)
        Me.GroupBox1.Controls.Add(Me.txt_Ultimate)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(642, 294)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Financial Statement"
        '
        'txt_Total
        '
        Me.txt_Total.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Without_Auto_Format
        Me.txt_Total.BackColor = System.Drawing.Color.LightGray
        Me.txt_Total.Backcolor1 = System.Drawing.Color.LightGray
        Me.txt_Total.ConnectToListView = False
        Me.txt_Total.CustomInputTypeString = Nothing
        Me.txt_Total.EnterColor = System.Drawing.Color.LightGray
        Me.txt_Total.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_Total.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Total.ForeColor = System.Drawing.Color.Black
        Me.txt_Total.HelpString = ""
        Me.txt_Total.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.WithNegFlg_NUMERIC_ONLY
        Me.txt_Total.IsValidated = False
        Me.txt_Total.LeaveColor = System.Drawing.Color.LightGray
        Me.txt_Total.LeaveFocusColor = System.Drawing.Color.LightGray
        Me.txt_Total.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Total.ListView = Nothing
        Me.txt_Total.Location = New System.Drawing.Point(329, 259)
        Me.txt_Total.MandatoryColor = System.Drawing.Color.Red
        Me.txt_Total.MandatoryField = False
        Me.txt_Total.Max = CType(0, Long)
        Me.txt_Total.Min = CType(0, Long)
        Me.txt_Total.Name = "txt_Total"
        Me.txt_Total.OnEnterBackMoveFocus = False
        Me.txt_Total.OnLeftRightMoveFocus = False
        Me.txt_Total.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.F12_2
        Me.txt_Total.RegularExpression = Nothing
        Me.txt_Total.RegularExpressionErrorMessage = Nothing
        Me.txt_Total.SearchColumnIndex = 0
        Me.txt_Total.ShowHelp = False
        Me.txt_Total.ShowMessage = False
        Me.txt_Total.Size = New System.Drawing.Size(158, 24)
        Me.txt_Total.TabIndex = 28
        Me.txt_Total.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_AsOfHolding
        '
        Me.txt_AsOfHolding.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Without_Auto_Format
        Me.txt_AsOfHolding.BackColor = System.Drawing.Color.LightGray
        Me.txt_AsOfHolding.Backcolor1 = System.Drawing.Color.LightGray
        Me.txt_AsOfHolding.ConnectToListView = False
        Me.txt_AsOfHolding.CustomInputTypeString = Nothing
        Me.txt_AsOfHolding.EnterColor = System.Drawing.Color.LightGray
        Me.txt_AsOfHolding.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_AsOfHolding.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AsOfHolding.ForeColor = System.Drawing.Color.Black
        Me.txt_AsOfHolding.HelpString = ""
        Me.txt_AsOfHolding.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.WithNegFlg_NUMERIC_ONLY
        Me.txt_AsOfHolding.IsValidated = False
        Me.txt_AsOfHolding.LeaveColor = System.Drawing.Color.LightGray
        Me.txt_AsOfHolding.LeaveFocusColor = System.Drawing.Color.LightGray
        Me.txt_AsOfHolding.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AsOfHolding.ListView = Nothing
        Me.txt_AsOfHolding.Location = New System.Drawing.Point(16, 58)
        Me.txt_AsOfHolding.MandatoryColor = System.Drawing.Color.Red
        Me.txt_AsOfHolding.MandatoryField = False
        Me.txt_AsOfHolding.Max = CType(0, Long)
        Me.txt_AsOfHolding.Min = CType(0, Long)
        Me.txt_AsOfHolding.Name = "txt_AsOfHolding"
        Me.txt_AsOfHolding.OnEnterBackMoveFocus = False
        Me.txt_AsOfHolding.OnLeftRightMoveFocus = False
        Me.txt_AsOfHolding.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.F12_2
        Me.txt_AsOfHolding.RegularExpression = Nothing
        Me.txt_AsOfHolding.RegularExpressionErrorMessage = Nothing
        Me.txt_AsOfHolding.SearchColumnIndex = 0
        Me.txt_AsOfHolding.ShowHelp = False
        Me.txt_AsOfHolding.ShowMessage = False
        Me.txt_AsOfHolding.Size = New System.Drawing.Size(158, 24)
        Me.txt_AsOfHolding.TabIndex = 2
        Me.txt_AsOfHolding.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_AsOfUltimate
        '
        Me.txt_AsOfUltimate.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Without_Auto_Format
        Me.txt_AsOfUltimate.BackColor = System.Drawing.Color.LightGray
        Me.txt_AsOfUltimate.Backcolor1 = System.Drawing.Color.LightGray
        Me.txt_AsOfUltimate.ConnectToListView = False
        Me.txt_AsOfUltimate.CustomInputTypeString = Nothing
        Me.txt_AsOfUltimate.EnterColor = System.Drawing.Color.LightGray
        Me.txt_AsOfUltimate.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_AsOfUltimate.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AsOfUltimate.ForeColor = System.Drawing.Color.Black
        Me.txt_AsOfUltimate.HelpString = ""
        Me.txt_AsOfUltimate.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.WithNegFlg_NUMERIC_ONLY
        Me.txt_AsOfUltimate.IsValidated = False
        Me.txt_AsOfUltimate.LeaveColor = System.Drawing.Color.LightGray
        Me.txt_AsOfUltimate.LeaveFocusColor = System.Drawing.Color.LightGray
        Me.txt_AsOfUltimate.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AsOfUltimate.ListView = Nothing
        Me.txt_AsOfUltimate.Location = New System.Drawing.Point(172, 58)
        Me.txt_AsOfUltimate.MandatoryColor = System.Drawing.Color.Red
        Me.txt_AsOfUltimate.MandatoryField = False
        Me.txt_AsOfUltimate.Max = CType(0, Long)
        Me.txt_AsOfUltimate.Min = CType(0, Long)
        Me.txt_AsOfUltimate.Name = "txt_AsOfUltimate"
        Me.txt_AsOfUltimate.OnEnterBackMoveFocus = False
        Me.txt_AsOfUltimate.OnLeftRightMoveFocus = False
        Me.txt_AsOfUltimate.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.F12_2
        Me.txt_AsOfUltimate.RegularExpression = Nothing
        Me.txt_AsOfUltimate.RegularExpressionErrorMessage = Nothing
        Me.txt_AsOfUltimate.SearchColumnIndex = 0
        Me.txt_AsOfUltimate.ShowHelp = False
        Me.txt_AsOfUltimate.ShowMessage = False
        Me.txt_AsOfUltimate.Size = New System.Drawing.Size(158, 24)
        Me.txt_AsOfUltimate.TabIndex = 3
        Me.txt_AsOfUltimate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(295, 14)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Total"
        '
        'txt_SubOfHolding
        '
        Me.txt_SubOfHolding.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Without_Auto_Format
        Me.txt_SubOfHolding.BackColor = System.Drawing.Color.LightGray
        Me.txt_SubOfHolding.Backcolor1 = System.Drawing.Color.LightGray
        Me.txt_SubOfHolding.ConnectToListView = False
        Me.txt_SubOfHolding.CustomInputTypeString = Nothing
        Me.txt_SubOfHolding.EnterColor = System.Drawing.Color.LightGray
        Me.txt_SubOfHolding.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_SubOfHolding.EnterForeColor = System.Drawing.Color.Black
        Me.txt_SubOfHolding.ForeColor = System.Drawing.Color.Black
        Me.txt_SubOfHolding.HelpString = ""
        Me.txt_SubOfHolding.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.WithNegFlg_NUMERIC_ONLY
        Me.txt_SubOfHolding.IsValidated = False
        Me.txt_SubOfHolding.LeaveColor = System.Drawing.Color.LightGray
        Me.txt_SubOfHolding.LeaveFocusColor = System.Drawing.Color.LightGray
        Me.txt_SubOfHolding.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_SubOfHolding.ListView = Nothing
        Me.txt_SubOfHolding.Location = New System.Drawing.Point(390, 58)
        Me.txt_SubOfHolding.MandatoryColor = System.Drawing.Color.Red
        Me.txt_SubOfHolding.MandatoryField = False
        Me.txt_SubOfHolding.Max = CType(0, Long)
        Me.txt_SubOfHolding.Min = CType(0, Long)
        Me.txt_SubOfHolding.Name = "txt_SubOfHolding"
        Me.txt_SubOfHolding.OnEnterBackMoveFocus = False
        Me.txt_SubOfHolding.OnLeftRightMoveFocus = False
        Me.txt_SubOfHolding.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.F12_2
        Me.txt_SubOfHolding.RegularExpression = Nothing
        Me.txt_SubOfHolding.RegularExpressionErrorMessage = Nothing
        Me.txt_SubOfHolding.SearchColumnIndex = 0
        Me.txt_SubOfHolding.ShowHelp = False
        Me.txt_SubOfHolding.ShowMessage = False
        Me.txt_SubOfHolding.Size = New System.Drawing.Size(80, 24)
        Me.txt_SubOfHolding.TabIndex = 2
        Me.txt_SubOfHolding.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_SubOfUltimate
        '
        Me.txt_SubOfUltimate.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Without_Auto_Format
        Me.txt_SubOfUltimate.BackColor = System.Drawing.Color.LightGray
        Me.txt_SubOfUltimate.Backcolor1 = System.Drawing.Color.LightGray
        Me.txt_SubOfUltimate.ConnectToListView = False
        Me.txt_SubOfUltimate.CustomInputTypeString = Nothing
        Me.txt_SubOfUltimate.EnterColor = System.Drawing.Color.LightGray
        Me.txt_SubOfUltimate.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_SubOfUltimate.EnterForeColor = System.Drawing.Color.Black
        Me.txt_SubOfUltimate.ForeColor = System.Drawing.Color.Black
        Me.txt_SubOfUltimate.HelpString = ""
        Me.txt_SubOfUltimate.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.WithNegFlg_NUMERIC_ONLY
        Me.txt_SubOfUltimate.IsValidated = False
        Me.txt_SubOfUltimate.LeaveColor = System.Drawing.Color.LightGray
        Me.txt_SubOfUltimate.LeaveFocusColor = System.Drawing.Color.LightGray
        Me.txt_SubOfUltimate.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_SubOfUltimate.ListView = Nothing
        Me.txt_SubOfUltimate.Location = New System.Drawing.Point(487, 58)
        Me.txt_SubOfUltimate.MandatoryColor = System.Drawing.Color.Red
        Me.txt_SubOfUltimate.MandatoryField = False
        Me.txt_SubOfUltimate.Max = CType(0, Long)
        Me.txt_SubOfUltimate.Min = CType(0, Long)
        Me.txt_SubOfUltimate.Name = "txt_SubOfUltimate"
        Me.txt_SubOfUltimate.OnEnterBackMoveFocus = False
        Me.txt_SubOfUltimate.OnLeftRightMoveFocus = False
        Me.txt_SubOfUltimate.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.F12_2
        Me.txt_SubOfUltimate.RegularExpression = Nothing
        Me.txt_SubOfUltimate.RegularExpressionErrorMessage = Nothing
        Me.txt_SubOfUltimate.SearchColumnIndex = 0
        Me.txt_SubOfUltimate.ShowHelp = False
        Me.txt_SubOfUltimate.ShowMessage = False
        Me.txt_SubOfUltimate.Size = New System.Drawing.Size(80, 24)
        Me.txt_SubOfUltimate.TabIndex = 4
        Me.txt_SubOfUltimate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_holding
        '
        Me.txt_holding.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Without_Auto_Format
        Me.txt_holding.BackColor = System.Drawing.Color.LightGray
        Me.txt_holding.Backcolor1 = System.Drawing.Color.LightGray
        Me.txt_holding.ConnectToListView = False
        Me.txt_holding.CustomInputTypeString = Nothing
        Me.txt_holding.EnterColor = System.Drawing.Color.LightGray
        Me.txt_holding.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_holding.EnterForeColor = System.Drawing.Color.Black
        Me.txt_holding.ForeColor = System.Drawing.Color.Black
        Me.txt_holding.HelpString = ""
        Me.txt_holding.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.WithNegFlg_NUMERIC_ONLY
        Me.txt_holding.IsValidated = False
        Me.txt_holding.LeaveColor = System.Drawing.Color.LightGray
        Me.txt_holding.LeaveFocusColor = System.Drawing.Color.LightGray
        Me.txt_holding.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_holding.ListView = Nothing
        Me.txt_holding.Location = New System.Drawing.Point(329, 58)
        Me.txt_holding.MandatoryColor = System.Drawing.Color.Red
        Me.txt_holding.MandatoryField = False
        Me.txt_holding.Max = CType(0, Long)
        Me.txt_holding.Min = CType(0, Long)
        Me.txt_holding.Name = "txt_holding"
        Me.txt_holding.OnEnterBackMoveFocus = False
        Me.txt_holding.OnLeftRightMoveFocus = False
        Me.txt_holding.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.F12_2
        Me.txt_holding.RegularExpression = Nothing
        Me.txt_holding.RegularExpressionErrorMessage = Nothing
        Me.txt_holding.SearchColumnIndex = 0
        Me.txt_holding.ShowHelp = False
        Me.txt_holding.ShowMessage = False
        Me.txt_holding.Size = New System.Drawing.Size(80, 24)
        Me.txt_holding.TabIndex = 2
        Me.txt_holding.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txt_Ultimate
        '
        Me.txt_Ultimate.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Without_Auto_Format
        Me.txt_Ultimate.BackColor = System.Drawing.Color.LightGray
        Me.txt_Ultimate.Backcolor1 = System.Drawing.Color.LightGray
        Me.txt_Ultimate.ConnectToListView = False
        Me.txt_Ultimate.CustomInputTypeString = Nothing
        Me.txt_Ultimate.EnterColor = System.Drawing.Color.LightGray
        Me.txt_Ultimate.EnterFocusColor = System.Drawing.Color.Empty
        Me.txt_Ultimate.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Ultimate.ForeColor = System.Drawing.Color.Black
        Me.txt_Ultimate.HelpString = ""
        Me.txt_Ultimate.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.WithNegFlg_NUMERIC_ONLY
        Me.txt_Ultimate.IsValidated = False
        Me.txt_Ultimate.LeaveColor = System.Drawing.Color.LightGray
        Me.txt_Ultimate.LeaveFocusColor = System.Drawing.Color.LightGray
        Me.txt_Ultimate.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Ultimate.ListView = Nothing
        Me.txt_Ultimate.Location = New System.Drawing.Point(487, 259)
        Me.txt_Ultimate.MandatoryColor = System.Drawing.Color.Red
        Me.txt_Ultimate.MandatoryField = False
        Me.txt_Ultimate.Max = CType(0, Long)
        Me.txt_Ultimate.Min = CType(0, Long)
        Me.txt_Ultimate.Name = "txt_Ultimate"
        Me.txt_Ultimate.OnEnterBackMoveFocus = False
        Me.txt_Ultimate.OnLeftRightMoveFocus = False
        Me.txt_Ultimate.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.F12_2
        Me.txt_Ultimate.RegularExpression = Nothing
        Me.txt_Ultimate.RegularExpressionErrorMessage = Nothing
        Me.txt_Ultimate.SearchColumnIndex = 0
        Me.txt_Ultimate.ShowHelp = False
        Me.txt_Ultimate.ShowMessage = False
        Me.txt_Ultimate.Size = New System.Drawing.Size(80, 24)
        Me.txt_Ultimate.TabIndex = 4
        Me.txt_Ultimate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(487, 245)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Ultimate"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(390, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Sub-Ultimate"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(487, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Sub "
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(329, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Hol"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(172, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Ultimate"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Hol"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(453, 386)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 13)
        Me.Label8.TabIndex = 53
        Me.Label8.Text = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(340, 386)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(0, 13)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = ""
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(125, 404)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(95, 23)
        Me.btn_Save.TabIndex = 16
        Me.btn_Save.Text = "&Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_ClearAll
        '
        Me.btn_ClearAll.Location = New System.Drawing.Point(261, 404)
        Me.btn_ClearAll.Name = "btn_ClearAll"
        Me.btn_ClearAll.Size = New System.Drawing.Size(95, 23)
        Me.btn_ClearAll.TabIndex = 21
        Me.btn_ClearAll.Text = "Clear &All"
        Me.btn_ClearAll.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(399, 404)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(101, 23)
        Me.btn_Close.TabIndex = 16
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 14)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "Particulars"
        Me.Label11.Visible = False
        '
        'Frm_ShareHolding
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 441)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_ClearAll)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmb_Type)
        Me.Controls.Add(Me.cmb_Year)
        Me.Name = "Frm_ShareHolding"
        Me.Text = "Frm_ShareHolding"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmb_Year As WebControl.WebCombo
    Friend WithEvents cmb_Type As WebControl.WebCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_AsOfHolding As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_AsOfUltimate As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_SubOfHolding As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_SubOfUltimate As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_holding As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Ultimate As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_ClearAll As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents txt_Total As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
