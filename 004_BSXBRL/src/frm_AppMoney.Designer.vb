<Global.Microsoft.VisualBasic.CompilerServices.DesignerGeneratedAttribute()> _
Partial Class frm_AppMoney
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
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Type = New WebControl.WebCombo()
        Me.cmb_Year = New WebControl.WebCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_TotalAppMoney = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_AppMoneyIntrestAccured = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_AppMoneyPrincipal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_TCSharePendingAllotment = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dte_BeforePeriod = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_SharePremium = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_SharesProposed = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Description = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_OverDuePeriod = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Reason = New Microsoft.Web.WebUtil.WebTextBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_ClearAll = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = AppHelpers.EnumLookup.GetInt(141700) <> 0
        Me.Label9.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(141704), CType(AppHelpers.EnumLookup.GetInt(141708), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(141712), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(141716), Byte))
        Me.Label9.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(141720), AppHelpers.EnumLookup.GetInt(141724))
        Me.Label9.Name = AppHelpers.ManifestDataHolder.GetString2(41514)
        Me.Label9.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(141728), AppHelpers.EnumLookup.GetInt(141732))
        Me.Label9.TabIndex = AppHelpers.EnumLookup.GetInt(141736)
        Me.Label9.Text = AppHelpers.ManifestDataHolder.GetString2(219868)
        '
        'Label8
        '
        Me.Label8.AutoSize = AppHelpers.EnumLookup.GetInt(141740) <> 0
        Me.Label8.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(141744), CType(AppHelpers.EnumLookup.GetInt(141748), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(141752), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(141756), Byte))
        Me.Label8.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(141760), AppHelpers.EnumLookup.GetInt(141764))
        Me.Label8.Name = AppHelpers.ManifestDataHolder.GetString2(41527)
        Me.Label8.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(141768), AppHelpers.EnumLookup.GetInt(141772))
        Me.Label8.TabIndex = AppHelpers.EnumLookup.GetInt(141776)
        Me.Label8.Text = AppHelpers.ManifestDataHolder.GetString2(125510)
        '
        'cmb_Type
        '
        Me.cmb_Type.BackColor = AppHelpers.ColorProvider.GetColor()
        CBalloonToolTip1.BackColor = AppHelpers.EnumLookup.GetInt(141780)
        CBalloonToolTip1.Centered = AppHelpers.EnumLookup.GetInt(141784) <> 0
        CBalloonToolTip1.DelayTime = AppHelpers.EnumLookup.GetInt(141788)
        CBalloonToolTip1.ForeColor = AppHelpers.EnumLookup.GetInt(141792)
        CBalloonToolTip1.Icon = CType(AppHelpers.EnumLookup.GetInt(141796), Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        CBalloonToolTip1.PopupOnDemand = AppHelpers.EnumLookup.GetInt(141800) <> 0
        CBalloonToolTip1.Style = CType(AppHelpers.EnumLookup.GetInt(141804), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = AppHelpers.EnumLookup.GetInt(141808)
        Me.cmb_Type.BaloonToolTip = CBalloonToolTip1
        Me.cmb_Type.DropDownStyle = CType(AppHelpers.EnumLookup.GetInt(141812), System.Windows.Forms.ComboBoxStyle)
        Me.cmb_Type.EnterColor = AppHelpers.FocusColorProvider.GetColor()
        Me.cmb_Type.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.cmb_Type.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.cmb_Type.FormattingEnabled = AppHelpers.EnumLookup.GetInt(141816) <> 0
        Me.cmb_Type.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.cmb_Type.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.cmb_Type.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(141820), AppHelpers.EnumLookup.GetInt(141824))
        Me.cmb_Type.Name = AppHelpers.ManifestDataHolder.GetString2(149466)
        Me.cmb_Type.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(141828), AppHelpers.EnumLookup.GetInt(141832))
        Me.cmb_Type.TabIndex = AppHelpers.EnumLookup.GetInt(141836)
        Me.cmb_Type.Text_Align = CType(AppHelpers.EnumLookup.GetInt(141840), WebControl.WebCombo.MText_Align)
        '
        'cmb_Year
        '
        Me.cmb_Year.BackColor = AppHelpers.ColorProvider.GetColor()
        CBalloonToolTip2.BackColor = AppHelpers.EnumLookup.GetInt(141844)
        CBalloonToolTip2.Centered = AppHelpers.EnumLookup.GetInt(141848) <> 0
        CBalloonToolTip2.DelayTime = AppHelpers.EnumLookup.GetInt(141852)
        CBalloonToolTip2.ForeColor = AppHelpers.EnumLookup.GetInt(141856)
        CBalloonToolTip2.Icon = CType(AppHelpers.EnumLookup.GetInt(141860), Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        CBalloonToolTip2.PopupOnDemand = AppHelpers.EnumLookup.GetInt(141864) <> 0
        CBalloonToolTip2.Style = CType(AppHelpers.EnumLookup.GetInt(141868), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = AppHelpers.EnumLookup.GetInt(141872)
        Me.cmb_Year.BaloonToolTip = CBalloonToolTip2
        Me.cmb_Year.DropDownStyle = CType(AppHelpers.EnumLookup.GetInt(141876), System.Windows.Forms.ComboBoxStyle)
        Me.cmb_Year.EnterColor = AppHelpers.FocusColorProvider.GetColor()
        Me.cmb_Year.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.cmb_Year.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.cmb_Year.FormattingEnabled = AppHelpers.EnumLookup.GetInt(141880) <> 0
        Dim yearItems As Object() = New Object(AppHelpers.EnumLookup.GetInt(141884) - 1) {}
        yearItems(AppHelpers.EnumLookup.GetInt(141888)) = AppHelpers.ManifestDataHolder.GetString2(25800)
        yearItems(AppHelpers.EnumLookup.GetInt(141892)) = AppHelpers.ManifestDataHolder.GetString2(25846)
        Me.cmb_Year.Items.AddRange(yearItems)
        Me.cmb_Year.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.cmb_Year.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.cmb_Year.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(141896), AppHelpers.EnumLookup.GetInt(141900))
        Me.cmb_Year.Name = AppHelpers.ManifestDataHolder.GetString2(223276)
        Me.cmb_Year.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(141904), AppHelpers.EnumLookup.GetInt(141908))
        Me.cmb_Year.TabIndex = AppHelpers.EnumLookup.GetInt(141912)
        Me.cmb_Year.Text_Align = CType(AppHelpers.EnumLookup.GetInt(141916), WebControl.WebCombo.MText_Align)
        '
        'Label1
        '
        Me.Label1.AutoSize = AppHelpers.EnumLookup.GetInt(141920) <> 0
        Me.Label1.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(141924), CType(AppHelpers.EnumLookup.GetInt(141928), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(141932), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(141936), Byte))
        Me.Label1.ForeColor = AppHelpers.DefaultTextColorProvider.GetColor()
        Me.Label1.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(141940), AppHelpers.EnumLookup.GetInt(141944))
        Me.Label1.Name = AppHelpers.ManifestDataHolder.GetString2(8805)
        Me.Label1.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(141948), AppHelpers.EnumLookup.GetInt(141952))
        Me.Label1.TabIndex = AppHelpers.EnumLookup.GetInt(141956)
        Me.Label1.Text = AppHelpers.ManifestDataHolder.GetString2(232086)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_TotalAppMoney)
        Me.GroupBox1.Controls.Add(Me.txt_AppMoneyIntrestAccured)
        Me.GroupBox1.Controls.Add(Me.txt_AppMoneyPrincipal)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(141960), CType(AppHelpers.EnumLookup.GetInt(141964), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(141968), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(141972), Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(141976), AppHelpers.EnumLookup.GetInt(141980))
        Me.GroupBox1.Name = AppHelpers.ManifestDataHolder.GetString2(40014)
        Me.GroupBox1.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(141984), AppHelpers.EnumLookup.GetInt(141988))
        Me.GroupBox1.TabIndex = AppHelpers.EnumLookup.GetInt(141992)
        Me.GroupBox1.TabStop = AppHelpers.EnumLookup.GetInt(141996) <> 0
        Me.GroupBox1.Text = AppHelpers.ManifestDataHolder.GetString2(232205)
        '
        'txt_TotalAppMoney
        '
        Me.txt_TotalAppMoney.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(142000), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_TotalAppMoney.BackColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_TotalAppMoney.Backcolor1 = AppHelpers.ColorProvider.GetColor()
        Me.txt_TotalAppMoney.ConnectToListView = AppHelpers.EnumLookup.GetInt(142004) <> 0
        Me.txt_TotalAppMoney.CustomInputTypeString = Nothing
        Me.txt_TotalAppMoney.EnterColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_TotalAppMoney.EnterFocusColor = AppHelpers.FocusColorProvider.GetColor()
        Me.txt_TotalAppMoney.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_TotalAppMoney.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_TotalAppMoney.HelpString = ""
        Me.txt_TotalAppMoney.InputType = CType(AppHelpers.EnumLookup.GetInt(142008), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_TotalAppMoney.IsValidated = AppHelpers.EnumLookup.GetInt(142012) <> 0
        Me.txt_TotalAppMoney.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_TotalAppMoney.LeaveFocusColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_TotalAppMoney.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_TotalAppMoney.ListView = Nothing
        Me.txt_TotalAppMoney.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142016), AppHelpers.EnumLookup.GetInt(142020))
        Me.txt_TotalAppMoney.MandatoryColor = AppHelpers.MandatoryColorProvider.GetColor()
        Me.txt_TotalAppMoney.MandatoryField = AppHelpers.EnumLookup.GetInt(142024) <> 0
        Me.txt_TotalAppMoney.Max = AppHelpers.EnumLookup.GetConstant(142028)
        Me.txt_TotalAppMoney.Min = AppHelpers.EnumLookup.GetConstant(142036)
        Me.txt_TotalAppMoney.Name = AppHelpers.ManifestDataHolder.GetString2(232240)
        Me.txt_TotalAppMoney.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(142044) <> 0
        Me.txt_TotalAppMoney.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(142048) <> 0
        Me.txt_TotalAppMoney.Precision = CType(AppHelpers.EnumLookup.GetInt(142052), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_TotalAppMoney.RegularExpression = Nothing
        Me.txt_TotalAppMoney.RegularExpressionErrorMessage = Nothing
        Me.txt_TotalAppMoney.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(142056)
        Me.txt_TotalAppMoney.ShowHelp = AppHelpers.EnumLookup.GetInt(142060) <> 0
        Me.txt_TotalAppMoney.ShowMessage = AppHelpers.EnumLookup.GetInt(142064) <> 0
        Me.txt_TotalAppMoney.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142068), AppHelpers.EnumLookup.GetInt(142072))
        Me.txt_TotalAppMoney.TabIndex = AppHelpers.EnumLookup.GetInt(142076)
        Me.txt_TotalAppMoney.TextAlign = CType(AppHelpers.EnumLookup.GetInt(142080), System.Windows.Forms.HorizontalAlignment)
        '
        'txt_AppMoneyIntrestAccured
        '
        Me.txt_AppMoneyIntrestAccured.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(142084), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_AppMoneyIntrestAccured.BackColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.Backcolor1 = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.ConnectToListView = AppHelpers.EnumLookup.GetInt(142088) <> 0
        Me.txt_AppMoneyIntrestAccured.CustomInputTypeString = Nothing
        Me.txt_AppMoneyIntrestAccured.EnterColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.EnterFocusColor = AppHelpers.FocusColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.HelpString = ""
        Me.txt_AppMoneyIntrestAccured.InputType = CType(AppHelpers.EnumLookup.GetInt(142092), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_AppMoneyIntrestAccured.IsValidated = AppHelpers.EnumLookup.GetInt(142096) <> 0
        Me.txt_AppMoneyIntrestAccured.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.LeaveFocusColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.ListView = Nothing
        Me.txt_AppMoneyIntrestAccured.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142100), AppHelpers.EnumLookup.GetInt(142104))
        Me.txt_AppMoneyIntrestAccured.MandatoryColor = AppHelpers.MandatoryColorProvider.GetColor()
        Me.txt_AppMoneyIntrestAccured.MandatoryField = AppHelpers.EnumLookup.GetInt(142108) <> 0
        Me.txt_AppMoneyIntrestAccured.Max = AppHelpers.EnumLookup.GetConstant(142112)
        Me.txt_AppMoneyIntrestAccured.Min = AppHelpers.EnumLookup.GetConstant(142120)
        Me.txt_AppMoneyIntrestAccured.Name = AppHelpers.ManifestDataHolder.GetString2(232275)
        Me.txt_AppMoneyIntrestAccured.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(142128) <> 0
        Me.txt_AppMoneyIntrestAccured.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(142132) <> 0
        Me.txt_AppMoneyIntrestAccured.Precision = CType(AppHelpers.EnumLookup.GetInt(142136), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_AppMoneyIntrestAccured.RegularExpression = Nothing
        Me.txt_AppMoneyIntrestAccured.RegularExpressionErrorMessage = Nothing
        Me.txt_AppMoneyIntrestAccured.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(142140)
        Me.txt_AppMoneyIntrestAccured.ShowHelp = AppHelpers.EnumLookup.GetInt(142144) <> 0
        Me.txt_AppMoneyIntrestAccured.ShowMessage = AppHelpers.EnumLookup.GetInt(142148) <> 0
        Me.txt_AppMoneyIntrestAccured.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142152), AppHelpers.EnumLookup.GetInt(142156))
        Me.txt_AppMoneyIntrestAccured.TabIndex = AppHelpers.EnumLookup.GetInt(142160)
        Me.txt_AppMoneyIntrestAccured.TextAlign = CType(AppHelpers.EnumLookup.GetInt(142164), System.Windows.Forms.HorizontalAlignment)
        '
        'txt_AppMoneyPrincipal
        '
        Me.txt_AppMoneyPrincipal.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(142168), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_AppMoneyPrincipal.BackColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.Backcolor1 = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.ConnectToListView = AppHelpers.EnumLookup.GetInt(142172) <> 0
        Me.txt_AppMoneyPrincipal.CustomInputTypeString = Nothing
        Me.txt_AppMoneyPrincipal.EnterColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.EnterFocusColor = AppHelpers.FocusColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.HelpString = ""
        Me.txt_AppMoneyPrincipal.InputType = CType(AppHelpers.EnumLookup.GetInt(142176), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_AppMoneyPrincipal.IsValidated = AppHelpers.EnumLookup.GetInt(142180) <> 0
        Me.txt_AppMoneyPrincipal.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.LeaveFocusColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.ListView = Nothing
        Me.txt_AppMoneyPrincipal.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142184), AppHelpers.EnumLookup.GetInt(142188))
        Me.txt_AppMoneyPrincipal.MandatoryColor = AppHelpers.MandatoryColorProvider.GetColor()
        Me.txt_AppMoneyPrincipal.MandatoryField = AppHelpers.EnumLookup.GetInt(142192) <> 0
        Me.txt_AppMoneyPrincipal.Max = AppHelpers.EnumLookup.GetConstant(142196)
        Me.txt_AppMoneyPrincipal.Min = AppHelpers.EnumLookup.GetConstant(142204)
        Me.txt_AppMoneyPrincipal.Name = AppHelpers.ManifestDataHolder.GetString2(232328)
        Me.txt_AppMoneyPrincipal.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(142212) <> 0
        Me.txt_AppMoneyPrincipal.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(142216) <> 0
        Me.txt_AppMoneyPrincipal.Precision = CType(AppHelpers.EnumLookup.GetInt(142220), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_AppMoneyPrincipal.RegularExpression = Nothing
        Me.txt_AppMoneyPrincipal.RegularExpressionErrorMessage = Nothing
        Me.txt_AppMoneyPrincipal.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(142224)
        Me.txt_AppMoneyPrincipal.ShowHelp = AppHelpers.EnumLookup.GetInt(142228) <> 0
        Me.txt_AppMoneyPrincipal.ShowMessage = AppHelpers.EnumLookup.GetInt(142232) <> 0
        Me.txt_AppMoneyPrincipal.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142236), AppHelpers.EnumLookup.GetInt(142240))
        Me.txt_AppMoneyPrincipal.TabIndex = AppHelpers.EnumLookup.GetInt(142244)
        Me.txt_AppMoneyPrincipal.TextAlign = CType(AppHelpers.EnumLookup.GetInt(142248), System.Windows.Forms.HorizontalAlignment)
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(142252), CType(AppHelpers.EnumLookup.GetInt(142256), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(142260), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(142264), Byte))
        Me.Label6.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142268), AppHelpers.EnumLookup.GetInt(142272))
        Me.Label6.Name = AppHelpers.ManifestDataHolder.GetString2(41616)
        Me.Label6.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142276), AppHelpers.EnumLookup.GetInt(142280))
        Me.Label6.TabIndex = AppHelpers.EnumLookup.GetInt(142284)
        Me.Label6.Text = AppHelpers.ManifestDataHolder.GetString2(105699)
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(142288), CType(AppHelpers.EnumLookup.GetInt(142292), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(142296), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(142300), Byte))
        Me.Label4.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142304), AppHelpers.EnumLookup.GetInt(142308))
        Me.Label4.Name = AppHelpers.ManifestDataHolder.GetString2(8943)
        Me.Label4.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142312), AppHelpers.EnumLookup.GetInt(142316))
        Me.Label4.TabIndex = AppHelpers.EnumLookup.GetInt(142320)
        Me.Label4.Text = AppHelpers.ManifestDataHolder.GetString2(232371)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(142324), CType(AppHelpers.EnumLookup.GetInt(142328), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(142332), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(142336), Byte))
        Me.Label2.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142340), AppHelpers.EnumLookup.GetInt(142344))
        Me.Label2.Name = AppHelpers.ManifestDataHolder.GetString2(8873)
        Me.Label2.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142348), AppHelpers.EnumLookup.GetInt(142352))
        Me.Label2.TabIndex = AppHelpers.EnumLookup.GetInt(142356)
        Me.Label2.Text = AppHelpers.ManifestDataHolder.GetString2(232408)
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(142360), CType(AppHelpers.EnumLookup.GetInt(142364), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(142368), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(142372), Byte))
        Me.Label3.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142376), AppHelpers.EnumLookup.GetInt(142380))
        Me.Label3.Name = AppHelpers.ManifestDataHolder.GetString2(8907)
        Me.Label3.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142384), AppHelpers.EnumLookup.GetInt(142388))
        Me.Label3.TabIndex = AppHelpers.EnumLookup.GetInt(142392)
        Me.Label3.Text = AppHelpers.ManifestDataHolder.GetString2(232427)
        '
        'txt_TCSharePendingAllotment
        '
        Me.txt_TCSharePendingAllotment.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(142396), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_TCSharePendingAllotment.BackColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.Backcolor1 = AppHelpers.ColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.ConnectToListView = AppHelpers.EnumLookup.GetInt(142400) <> 0
        Me.txt_TCSharePendingAllotment.CustomInputTypeString = Nothing
        Me.txt_TCSharePendingAllotment.EnterColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.EnterFocusColor = AppHelpers.FocusColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.HelpString = ""
        Me.txt_TCSharePendingAllotment.InputType = CType(AppHelpers.EnumLookup.GetInt(142404), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_TCSharePendingAllotment.IsValidated = AppHelpers.EnumLookup.GetInt(142408) <> 0
        Me.txt_TCSharePendingAllotment.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.LeaveFocusColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.ListView = Nothing
        Me.txt_TCSharePendingAllotment.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142412), AppHelpers.EnumLookup.GetInt(142416))
        Me.txt_TCSharePendingAllotment.MandatoryColor = AppHelpers.MandatoryColorProvider.GetColor()
        Me.txt_TCSharePendingAllotment.MandatoryField = AppHelpers.EnumLookup.GetInt(142420) <> 0
        Me.txt_TCSharePendingAllotment.Max = AppHelpers.EnumLookup.GetConstant(142424)
        Me.txt_TCSharePendingAllotment.Min = AppHelpers.EnumLookup.GetConstant(142432)
        Me.txt_TCSharePendingAllotment.Multiline = AppHelpers.EnumLookup.GetInt(142440) <> 0
        Me.txt_TCSharePendingAllotment.Name = AppHelpers.ManifestDataHolder.GetString2(232524)
        Me.txt_TCSharePendingAllotment.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(142444) <> 0
        Me.txt_TCSharePendingAllotment.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(142448) <> 0
        Me.txt_TCSharePendingAllotment.Precision = CType(AppHelpers.EnumLookup.GetInt(142452), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_TCSharePendingAllotment.RegularExpression = Nothing
        Me.txt_TCSharePendingAllotment.RegularExpressionErrorMessage = Nothing
        Me.txt_TCSharePendingAllotment.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(142456)
        Me.txt_TCSharePendingAllotment.ShowHelp = AppHelpers.EnumLookup.GetInt(142460) <> 0
        Me.txt_TCSharePendingAllotment.ShowMessage = AppHelpers.EnumLookup.GetInt(142464) <> 0
        Me.txt_TCSharePendingAllotment.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142468), AppHelpers.EnumLookup.GetInt(142472))
        Me.txt_TCSharePendingAllotment.TabIndex = AppHelpers.EnumLookup.GetInt(142476)
        '
        'Label5
        '
        Me.Label5.AutoSize = AppHelpers.EnumLookup.GetInt(142480) <> 0
        Me.Label5.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(142484), CType(AppHelpers.EnumLookup.GetInt(142488), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(142492), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(142496), Byte))
        Me.Label5.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142500), AppHelpers.EnumLookup.GetInt(142504))
        Me.Label5.Name = AppHelpers.ManifestDataHolder.GetString2(8977)
        Me.Label5.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142508), AppHelpers.EnumLookup.GetInt(142512))
        Me.Label5.TabIndex = AppHelpers.EnumLookup.GetInt(142516)
        Me.Label5.Text = AppHelpers.ManifestDataHolder.GetString2(232579)
        '
        'dte_BeforePeriod
        '
        Me.dte_BeforePeriod.Checked = AppHelpers.EnumLookup.GetInt(142520) <> 0
        Me.dte_BeforePeriod.Format = CType(AppHelpers.EnumLookup.GetInt(142524), System.Windows.Forms.DateTimePickerFormat)
        Me.dte_BeforePeriod.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142528), AppHelpers.EnumLookup.GetInt(142532))
        Me.dte_BeforePeriod.Name = AppHelpers.ManifestDataHolder.GetString2(232670)
        Me.dte_BeforePeriod.ShowCheckBox = AppHelpers.EnumLookup.GetInt(142536) <> 0
        Me.dte_BeforePeriod.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142540), AppHelpers.EnumLookup.GetInt(142544))
        Me.dte_BeforePeriod.TabIndex = AppHelpers.EnumLookup.GetInt(142548)
        '
        'Label7
        '
        Me.Label7.AutoSize = AppHelpers.EnumLookup.GetInt(142552) <> 0
        Me.Label7.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(142556), CType(AppHelpers.EnumLookup.GetInt(142560), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(142564), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(142568), Byte))
        Me.Label7.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142572), AppHelpers.EnumLookup.GetInt(142576))
        Me.Label7.Name = AppHelpers.ManifestDataHolder.GetString2(41540)
        Me.Label7.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142580), AppHelpers.EnumLookup.GetInt(142584))
        Me.Label7.TabIndex = AppHelpers.EnumLookup.GetInt(142588)
        Me.Label7.Text = AppHelpers.ManifestDataHolder.GetString2(232703)
        '
        'Label10
        '
        Me.Label10.AutoSize = AppHelpers.EnumLookup.GetInt(142592) <> 0
        Me.Label10.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(142596), CType(AppHelpers.EnumLookup.GetInt(142600), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(142604), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(142608), Byte))
        Me.Label10.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142612), AppHelpers.EnumLookup.GetInt(142616))
        Me.Label10.Name = AppHelpers.ManifestDataHolder.GetString2(40737)
        Me.Label10.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142620), AppHelpers.EnumLookup.GetInt(142624))
        Me.Label10.TabIndex = AppHelpers.EnumLookup.GetInt(142628)
        Me.Label10.Text = AppHelpers.ManifestDataHolder.GetString2(232782)
        '
        'txt_SharePremium
        '
        Me.txt_SharePremium.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(142632), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_SharePremium.BackColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharePremium.Backcolor1 = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharePremium.ConnectToListView = AppHelpers.EnumLookup.GetInt(142636) <> 0
        Me.txt_SharePremium.CustomInputTypeString = Nothing
        Me.txt_SharePremium.EnterColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharePremium.EnterFocusColor = AppHelpers.FocusColorProvider.GetColor()
        Me.txt_SharePremium.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_SharePremium.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_SharePremium.HelpString = ""
        Me.txt_SharePremium.InputType = CType(AppHelpers.EnumLookup.GetInt(142640), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_SharePremium.IsValidated = AppHelpers.EnumLookup.GetInt(142644) <> 0
        Me.txt_SharePremium.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharePremium.LeaveFocusColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharePremium.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_SharePremium.ListView = Nothing
        Me.txt_SharePremium.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142648), AppHelpers.EnumLookup.GetInt(142652))
        Me.txt_SharePremium.MandatoryColor = AppHelpers.MandatoryColorProvider.GetColor()
        Me.txt_SharePremium.MandatoryField = AppHelpers.EnumLookup.GetInt(142656) <> 0
        Me.txt_SharePremium.Max = AppHelpers.EnumLookup.GetConstant(142660)
        Me.txt_SharePremium.Min = AppHelpers.EnumLookup.GetConstant(142668)
        Me.txt_SharePremium.Name = AppHelpers.ManifestDataHolder.GetString2(232859)
        Me.txt_SharePremium.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(142676) <> 0
        Me.txt_SharePremium.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(142680) <> 0
        Me.txt_SharePremium.Precision = CType(AppHelpers.EnumLookup.GetInt(142684), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_SharePremium.RegularExpression = Nothing
        Me.txt_SharePremium.RegularExpressionErrorMessage = Nothing
        Me.txt_SharePremium.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(142688)
        Me.txt_SharePremium.ShowHelp = AppHelpers.EnumLookup.GetInt(142692) <> 0
        Me.txt_SharePremium.ShowMessage = AppHelpers.EnumLookup.GetInt(142696) <> 0
        Me.txt_SharePremium.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142700), AppHelpers.EnumLookup.GetInt(142704))
        Me.txt_SharePremium.TabIndex = AppHelpers.EnumLookup.GetInt(142708)
        Me.txt_SharePremium.TextAlign = CType(AppHelpers.EnumLookup.GetInt(142712), System.Windows.Forms.HorizontalAlignment)
        '
        'txt_SharesProposed
        '
        Me.txt_SharesProposed.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(142716), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_SharesProposed.BackColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharesProposed.Backcolor1 = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharesProposed.ConnectToListView = AppHelpers.EnumLookup.GetInt(142720) <> 0
        Me.txt_SharesProposed.CustomInputTypeString = Nothing
        Me.txt_SharesProposed.EnterColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharesProposed.EnterFocusColor = AppHelpers.FocusColorProvider.GetColor()
        Me.txt_SharesProposed.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_SharesProposed.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_SharesProposed.HelpString = ""
        Me.txt_SharesProposed.InputType = CType(AppHelpers.EnumLookup.GetInt(142724), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_SharesProposed.IsValidated = AppHelpers.EnumLookup.GetInt(142728) <> 0
        Me.txt_SharesProposed.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharesProposed.LeaveFocusColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_SharesProposed.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_SharesProposed.ListView = Nothing
        Me.txt_SharesProposed.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142732), AppHelpers.EnumLookup.GetInt(142736))
        Me.txt_SharesProposed.MandatoryColor = AppHelpers.MandatoryColorProvider.GetColor()
        Me.txt_SharesProposed.MandatoryField = AppHelpers.EnumLookup.GetInt(142740) <> 0
        Me.txt_SharesProposed.Max = AppHelpers.EnumLookup.GetConstant(142744)
        Me.txt_SharesProposed.Min = AppHelpers.EnumLookup.GetConstant(142752)
        Me.txt_SharesProposed.Name = AppHelpers.ManifestDataHolder.GetString2(232892)
        Me.txt_SharesProposed.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(142760) <> 0
        Me.txt_SharesProposed.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(142764) <> 0
        Me.txt_SharesProposed.Precision = CType(AppHelpers.EnumLookup.GetInt(142768), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_SharesProposed.RegularExpression = Nothing
        Me.txt_SharesProposed.RegularExpressionErrorMessage = Nothing
        Me.txt_SharesProposed.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(142772)
        Me.txt_SharesProposed.ShowHelp = AppHelpers.EnumLookup.GetInt(142776) <> 0
        Me.txt_SharesProposed.ShowMessage = AppHelpers.EnumLookup.GetInt(142780) <> 0
        Me.txt_SharesProposed.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142784), AppHelpers.EnumLookup.GetInt(142788))
        Me.txt_SharesProposed.TabIndex = AppHelpers.EnumLookup.GetInt(142792)
        Me.txt_SharesProposed.TextAlign = CType(AppHelpers.EnumLookup.GetInt(142796), System.Windows.Forms.HorizontalAlignment)
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(142800), CType(AppHelpers.EnumLookup.GetInt(142804), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(142808), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(142812), Byte))
        Me.Label11.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142816), AppHelpers.EnumLookup.GetInt(142820))
        Me.Label11.Name = AppHelpers.ManifestDataHolder.GetString2(41436)
        Me.Label11.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142824), AppHelpers.EnumLookup.GetInt(142828))
        Me.Label11.TabIndex = AppHelpers.EnumLookup.GetInt(142832)
        Me.Label11.Text = AppHelpers.ManifestDataHolder.GetString2(232929)
        '
        'txt_Description
        '
        Me.txt_Description.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(142836), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Description.BackColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_Description.Backcolor1 = AppHelpers.ColorProvider.GetColor()
        Me.txt_Description.ConnectToListView = AppHelpers.EnumLookup.GetInt(142840) <> 0
        Me.txt_Description.CustomInputTypeString = Nothing
        Me.txt_Description.EnterColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_Description.EnterFocusColor = AppHelpers.FocusColorProvider.GetColor()
        Me.txt_Description.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_Description.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_Description.HelpString = ""
        Me.txt_Description.InputType = CType(AppHelpers.EnumLookup.GetInt(142844), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Description.IsValidated = AppHelpers.EnumLookup.GetInt(142848) <> 0
        Me.txt_Description.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_Description.LeaveFocusColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_Description.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_Description.ListView = Nothing
        Me.txt_Description.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142852), AppHelpers.EnumLookup.GetInt(142856))
        Me.txt_Description.MandatoryColor = AppHelpers.MandatoryColorProvider.GetColor()
        Me.txt_Description.MandatoryField = AppHelpers.EnumLookup.GetInt(142860) <> 0
        Me.txt_Description.Max = AppHelpers.EnumLookup.GetConstant(142864)
        Me.txt_Description.Min = AppHelpers.EnumLookup.GetConstant(142872)
        Me.txt_Description.Multiline = AppHelpers.EnumLookup.GetInt(142880) <> 0
        Me.txt_Description.Name = AppHelpers.ManifestDataHolder.GetString2(233189)
        Me.txt_Description.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(142884) <> 0
        Me.txt_Description.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(142888) <> 0
        Me.txt_Description.Precision = CType(AppHelpers.EnumLookup.GetInt(142892), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Description.RegularExpression = Nothing
        Me.txt_Description.RegularExpressionErrorMessage = Nothing
        Me.txt_Description.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(142896)
        Me.txt_Description.ShowHelp = AppHelpers.EnumLookup.GetInt(142900) <> 0
        Me.txt_Description.ShowMessage = AppHelpers.EnumLookup.GetInt(142904) <> 0
        Me.txt_Description.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142908), AppHelpers.EnumLookup.GetInt(142912))
        Me.txt_Description.TabIndex = AppHelpers.EnumLookup.GetInt(142916)
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(142920), CType(AppHelpers.EnumLookup.GetInt(142924), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(142928), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(142932), Byte))
        Me.Label12.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142936), AppHelpers.EnumLookup.GetInt(142940))
        Me.Label12.Name = AppHelpers.ManifestDataHolder.GetString2(41372)
        Me.Label12.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(142944), AppHelpers.EnumLookup.GetInt(142948))
        Me.Label12.TabIndex = AppHelpers.EnumLookup.GetInt(142952)
        Me.Label12.Text = AppHelpers.ManifestDataHolder.GetString2(233220)
        '
        'txt_OverDuePeriod
        '
        Me.txt_OverDuePeriod.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(142956), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_OverDuePeriod.BackColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_OverDuePeriod.Backcolor1 = AppHelpers.ColorProvider.GetColor()
        Me.txt_OverDuePeriod.ConnectToListView = AppHelpers.EnumLookup.GetInt(142960) <> 0
        Me.txt_OverDuePeriod.CustomInputTypeString = Nothing
        Me.txt_OverDuePeriod.EnterColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_OverDuePeriod.EnterFocusColor = AppHelpers.FocusColorProvider.GetColor()
        Me.txt_OverDuePeriod.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_OverDuePeriod.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_OverDuePeriod.HelpString = ""
        Me.txt_OverDuePeriod.InputType = CType(AppHelpers.EnumLookup.GetInt(142964), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_OverDuePeriod.IsValidated = AppHelpers.EnumLookup.GetInt(142968) <> 0
        Me.txt_OverDuePeriod.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_OverDuePeriod.LeaveFocusColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_OverDuePeriod.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_OverDuePeriod.ListView = Nothing
        Me.txt_OverDuePeriod.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(142972), AppHelpers.EnumLookup.GetInt(142976))
        Me.txt_OverDuePeriod.MandatoryColor = AppHelpers.MandatoryColorProvider.GetColor()
        Me.txt_OverDuePeriod.MandatoryField = AppHelpers.EnumLookup.GetInt(142980) <> 0
        Me.txt_OverDuePeriod.Max = AppHelpers.EnumLookup.GetConstant(142984)
        Me.txt_OverDuePeriod.Min = AppHelpers.EnumLookup.GetConstant(142992)
        Me.txt_OverDuePeriod.Multiline = AppHelpers.EnumLookup.GetInt(143000) <> 0
        Me.txt_OverDuePeriod.Name = AppHelpers.ManifestDataHolder.GetString2(233388)
        Me.txt_OverDuePeriod.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(143004) <> 0
        Me.txt_OverDuePeriod.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(143008) <> 0
        Me.txt_OverDuePeriod.Precision = CType(AppHelpers.EnumLookup.GetInt(143012), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_OverDuePeriod.RegularExpression = Nothing
        Me.txt_OverDuePeriod.RegularExpressionErrorMessage = Nothing
        Me.txt_OverDuePeriod.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(143016)
        Me.txt_OverDuePeriod.ShowHelp = AppHelpers.EnumLookup.GetInt(143020) <> 0
        Me.txt_OverDuePeriod.ShowMessage = AppHelpers.EnumLookup.GetInt(143024) <> 0
        Me.txt_OverDuePeriod.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(143028), AppHelpers.EnumLookup.GetInt(143032))
        Me.txt_OverDuePeriod.TabIndex = AppHelpers.EnumLookup.GetInt(143036)
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(143040), CType(AppHelpers.EnumLookup.GetInt(143044), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(143048), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(143052), Byte))
        Me.Label13.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(143056), AppHelpers.EnumLookup.GetInt(143060))
        Me.Label13.Name = AppHelpers.ManifestDataHolder.GetString2(39784)
        Me.Label13.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(143064), AppHelpers.EnumLookup.GetInt(143068))
        Me.Label13.TabIndex = AppHelpers.EnumLookup.GetInt(143072)
        Me.Label13.Text = AppHelpers.ManifestDataHolder.GetString2(233423)
        '
        'txt_Reason
        '
        Me.txt_Reason.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(143076), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Reason.BackColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_Reason.Backcolor1 = AppHelpers.ColorProvider.GetColor()
        Me.txt_Reason.ConnectToListView = AppHelpers.EnumLookup.GetInt(143080) <> 0
        Me.txt_Reason.CustomInputTypeString = Nothing
        Me.txt_Reason.EnterColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_Reason.EnterFocusColor = AppHelpers.FocusColorProvider.GetColor()
        Me.txt_Reason.EnterForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_Reason.ForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_Reason.HelpString = ""
        Me.txt_Reason.InputType = CType(AppHelpers.EnumLookup.GetInt(143084), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Reason.IsValidated = AppHelpers.EnumLookup.GetInt(143088) <> 0
        Me.txt_Reason.LeaveColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_Reason.LeaveFocusColor = AppHelpers.ColorProvider.GetColor()
        Me.txt_Reason.LeaveForeColor = AppHelpers.ForeColorProvider.GetColor()
        Me.txt_Reason.ListView = Nothing
        Me.txt_Reason.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(143092), AppHelpers.EnumLookup.GetInt(143096))
        Me.txt_Reason.MandatoryColor = AppHelpers.MandatoryColorProvider.GetColor()
        Me.txt_Reason.MandatoryField = AppHelpers.EnumLookup.GetInt(143100) <> 0
        Me.txt_Reason.Max = AppHelpers.EnumLookup.GetConstant(143104)
        Me.txt_Reason.Min = AppHelpers.EnumLookup.GetConstant(143112)
        Me.txt_Reason.Multiline = AppHelpers.EnumLookup.GetInt(143120) <> 0
        Me.txt_Reason.Name = AppHelpers.ManifestDataHolder.GetString2(233613)
        Me.txt_Reason.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(143124) <> 0
        Me.txt_Reason.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(143128) <> 0
        Me.txt_Reason.Precision = CType(AppHelpers.EnumLookup.GetInt(143132), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Reason.RegularExpression = Nothing
        Me.txt_Reason.RegularExpressionErrorMessage = Nothing
        Me.txt_Reason.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(143136)
        Me.txt_Reason.ShowHelp = AppHelpers.EnumLookup.GetInt(143140) <> 0
        Me.txt_Reason.ShowMessage = AppHelpers.EnumLookup.GetInt(143144) <> 0
        Me.txt_Reason.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(143148), AppHelpers.EnumLookup.GetInt(143152))
        Me.txt_Reason.TabIndex = AppHelpers.EnumLookup.GetInt(143156)
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(143160), AppHelpers.EnumLookup.GetInt(143164))
        Me.btn_Close.Name = AppHelpers.ManifestDataHolder.GetString2(26179)
        Me.btn_Close.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(143168), AppHelpers.EnumLookup.GetInt(143172))
        Me.btn_Close.TabIndex = AppHelpers.EnumLookup.GetInt(143176)
        Me.btn_Close.Text = AppHelpers.ManifestDataHolder.GetString2(24582)
        Me.btn_Close.UseVisualStyleBackColor = AppHelpers.EnumLookup.GetInt(143180) <> 0
        '
        'btn_ClearAll
        '
        Me.btn_ClearAll.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(143184), AppHelpers.EnumLookup.GetInt(143188))
        Me.btn_ClearAll.Name = AppHelpers.ManifestDataHolder.GetString2(222664)
        Me.btn_ClearAll.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(143192), AppHelpers.EnumLookup.GetInt(143196))
        Me.btn_ClearAll.TabIndex = AppHelpers.EnumLookup.GetInt(143200)
        Me.btn_ClearAll.Text = AppHelpers.ManifestDataHolder.GetString2(222689)
        Me.btn_ClearAll.UseVisualStyleBackColor = AppHelpers.EnumLookup.GetInt(143204) <> 0
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(143208), AppHelpers.EnumLookup.GetInt(143212))
        Me.btn_Save.Name = AppHelpers.ManifestDataHolder.GetString2(26153)
        Me.btn_Save.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(143216), AppHelpers.EnumLookup.GetInt(143220))
        Me.btn_Save.TabIndex = AppHelpers.EnumLookup.GetInt(143224)
        Me.btn_Save.Text = AppHelpers.ManifestDataHolder.GetString2(26170)
        Me.btn_Save.UseVisualStyleBackColor = AppHelpers.EnumLookup.GetInt(143228) <> 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.dte_BeforePeriod)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txt_SharesProposed)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txt_SharePremium)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txt_Reason)
        Me.GroupBox2.Controls.Add(Me.txt_TCSharePendingAllotment)
        Me.GroupBox2.Controls.Add(Me.txt_OverDuePeriod)
        Me.GroupBox2.Controls.Add(Me.txt_Description)
        Me.GroupBox2.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(143232), AppHelpers.EnumLookup.GetInt(143236))
        Me.GroupBox2.Name = AppHelpers.ManifestDataHolder.GetString2(41846)
        Me.GroupBox2.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(143240), AppHelpers.EnumLookup.GetInt(143244))
        Me.GroupBox2.TabIndex = AppHelpers.EnumLookup.GetInt(143248)
        Me.GroupBox2.TabStop = AppHelpers.EnumLookup.GetInt(143252) <> 0
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(143256), CType(AppHelpers.EnumLookup.GetInt(143260), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(143264), System.Drawing.GraphicsUnit), CType(AppHelpers.EnumLookup.GetInt(143268), Byte))
        Me.Label14.Location = New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(143272), AppHelpers.EnumLookup.GetInt(143276))
        Me.Label14.Name = AppHelpers.ManifestDataHolder.GetString2(40842)
        Me.Label14.Size = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(143280), AppHelpers.EnumLookup.GetInt(143284))
        Me.Label14.TabIndex = AppHelpers.EnumLookup.GetInt(143288)
        Me.Label14.Text = AppHelpers.ManifestDataHolder.GetString2(3022)
        Me.Label14.Visible = AppHelpers.EnumLookup.GetInt(143292) <> 0
        '
        'frm_AppMoney
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(AppHelpers.EnumLookup.DecodeFloat(143296), AppHelpers.EnumLookup.DecodeFloat(143300))
        Me.AutoScaleMode = CType(AppHelpers.EnumLookup.GetInt(143304), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(143308), AppHelpers.EnumLookup.GetInt(143312))
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_ClearAll)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmb_Type)
        Me.Controls.Add(Me.cmb_Year)
        Me.Name = AppHelpers.ManifestDataHolder.GetString2(233634)
        Me.Text = AppHelpers.ManifestDataHolder.GetString2(233659)
        Me.GroupBox1.ResumeLayout(AppHelpers.EnumLookup.GetInt(143316) <> 0)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(AppHelpers.EnumLookup.GetInt(143320) <> 0)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(AppHelpers.EnumLookup.GetInt(143324) <> 0)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_Type As WebControl.WebCombo
    Friend WithEvents cmb_Year As WebControl.WebCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_TotalAppMoney As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_AppMoneyIntrestAccured As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_AppMoneyPrincipal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_TCSharePendingAllotment As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dte_BeforePeriod As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_SharePremium As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_SharesProposed As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Description As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_OverDuePeriod As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Reason As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_ClearAll As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
