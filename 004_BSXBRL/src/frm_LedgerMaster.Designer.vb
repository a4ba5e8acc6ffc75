Imports App

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LedgerMaster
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
        Dim ttp As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.trv_Grps = New System.Windows.Forms.TreeView()
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_Under = New Microsoft.Web.WebUtil.WebTextBox()
        Me.lst_Grps = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_DName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb = New WebControl.WebCombo()
        Me.txt_IT = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Lst_IT = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.btn_close = New FormContCS.vButton()
        Me.Btn_save = New FormContCS.vButton()
        Me.btn_Delete = New FormContCS.vButton()
        Me.WebGradientPanel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'trv_Grps
        '
        Me.trv_Grps.Dock = CType(ManifestKeyHolder.GetInt(161544), System.Windows.Forms.DockStyle)
        Me.trv_Grps.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161548), ManifestKeyHolder.GetInt(161552))
        Me.trv_Grps.Name = ManifestDataHolder.GetString2(266671)
        Me.trv_Grps.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161556), ManifestKeyHolder.GetInt(161560))
        Me.trv_Grps.TabIndex = ManifestKeyHolder.GetInt(161564)
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = ColorFactory3.GetColor()
        Me.WebGradientPanel1.BorderColor = BorderColorProvider.GetColor()
        Me.WebGradientPanel1.BorderStyle = CType(ManifestKeyHolder.GetInt(161568), System.Windows.Forms.BorderStyle)
        Me.WebGradientPanel1.Controls.Add(Me.SplitContainer1)
        Me.WebGradientPanel1.CornerType = CType(ManifestKeyHolder.GetInt(161572), WebControlCS.RegionControl.CornerType)
        Me.WebGradientPanel1.Dock = CType(ManifestKeyHolder.GetInt(161576), System.Windows.Forms.DockStyle)
        Me.WebGradientPanel1.Gradient.End = GradientEndColorProvider.GetColor()
        Me.WebGradientPanel1.Gradient.Start = BlueMediumPalette.GetColor()
        Me.WebGradientPanel1.GradientMode = CType(ManifestKeyHolder.GetInt(161580), System.Drawing.Drawing2D.LinearGradientMode)
        Me.WebGradientPanel1.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161584), ManifestKeyHolder.GetInt(161588))
        Me.WebGradientPanel1.Name = ManifestDataHolder.GetString2(26118)
        Me.WebGradientPanel1.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161592), ManifestKeyHolder.GetInt(161596))
        Me.WebGradientPanel1.TabIndex = ManifestKeyHolder.GetInt(161600)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = CType(ManifestKeyHolder.GetInt(161604), System.Windows.Forms.DockStyle)
        Me.SplitContainer1.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161608), ManifestKeyHolder.GetInt(161612))
        Me.SplitContainer1.Name = ManifestDataHolder.GetString2(26523)
        Me.SplitContainer1.Orientation = CType(ManifestKeyHolder.GetInt(161616), System.Windows.Forms.Orientation)
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161620), ManifestKeyHolder.GetInt(161624))
        Me.SplitContainer1.SplitterDistance = ManifestKeyHolder.GetInt(161628)
        Me.SplitContainer1.TabIndex = ManifestKeyHolder.GetInt(161632)
        '
        'Label5
        '
        Me.Label5.Anchor = CType(ManifestKeyHolder.GetInt(161636), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = ManifestKeyHolder.GetInt(161640) <> 0
        Me.Label5.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(161644), CType(ManifestKeyHolder.GetInt(161648), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(161652), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(161656), Byte))
        Me.Label5.ForeColor = ColorProvider.GetColor()
        Me.Label5.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161660), ManifestKeyHolder.GetInt(161664))
        Me.Label5.Name = ManifestDataHolder.GetString2(8977)
        Me.Label5.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161668), ManifestKeyHolder.GetInt(161672))
        Me.Label5.TabIndex = ManifestKeyHolder.GetInt(161676)
        Me.Label5.Text = ManifestDataHolder.GetString2(266688)
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = CType(ManifestKeyHolder.GetInt(161680), System.Windows.Forms.DockStyle)
        Me.SplitContainer2.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161684), ManifestKeyHolder.GetInt(161688))
        Me.SplitContainer2.Name = ManifestDataHolder.GetString2(26859)
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.trv_Grps)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer2.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161692), ManifestKeyHolder.GetInt(161696))
        Me.SplitContainer2.SplitterDistance = ManifestKeyHolder.GetInt(161700)
        Me.SplitContainer2.TabIndex = ManifestKeyHolder.GetInt(161704)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_Under)
        Me.GroupBox1.Controls.Add(Me.lst_Grps)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txt_DName)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmb)
        Me.GroupBox1.Controls.Add(Me.txt_IT)
        Me.GroupBox1.Controls.Add(Me.Lst_IT)
        Me.GroupBox1.Controls.Add(Me.btn_close)
        Me.GroupBox1.Controls.Add(Me.Btn_save)
        Me.GroupBox1.Controls.Add(Me.btn_Delete)
        Me.GroupBox1.Dock = CType(ManifestKeyHolder.GetInt(161708), System.Windows.Forms.DockStyle)
        Me.GroupBox1.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(161712), CType(ManifestKeyHolder.GetInt(161716), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(161720), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(161724), Byte))
        Me.GroupBox1.ForeColor = ColorProvider.GetColor()
        Me.GroupBox1.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161728), ManifestKeyHolder.GetInt(161732))
        Me.GroupBox1.Name = ManifestDataHolder.GetString2(40014)
        Me.GroupBox1.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161736), ManifestKeyHolder.GetInt(161740))
        Me.GroupBox1.TabIndex = ManifestKeyHolder.GetInt(161744)
        Me.GroupBox1.TabStop = ManifestKeyHolder.GetInt(161748) <> 0
        Me.GroupBox1.Text = ManifestDataHolder.GetString2(266715)
        '
        'txt_Under
        '
        Me.txt_Under.AutoFormat = CType(ManifestKeyHolder.GetInt(161752), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Under.BackColor = ColorProvider.GetColor()
        Me.txt_Under.Backcolor1 = ColorProvider.GetColor()
        Me.txt_Under.ConnectToListView = ManifestKeyHolder.GetInt(161756) <> 0
        Me.txt_Under.CustomInputTypeString = Nothing
        Me.txt_Under.EnterColor = ColorProvider.GetColor()
        Me.txt_Under.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_Under.EnterForeColor = ForeColorProvider.GetColor()
        Me.txt_Under.ForeColor = ForeColorProvider.GetColor()
        Me.txt_Under.HelpString = ""
        Me.txt_Under.InputType = CType(ManifestKeyHolder.GetInt(161760), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Under.IsValidated = ManifestKeyHolder.GetInt(161764) <> 0
        Me.txt_Under.LeaveColor = ColorProvider.GetColor()
        Me.txt_Under.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_Under.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_Under.ListView = Nothing
        Me.txt_Under.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161768), ManifestKeyHolder.GetInt(161772))
        Me.txt_Under.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_Under.MandatoryField = ManifestKeyHolder.GetInt(161776) <> 0
        Me.txt_Under.Max = ManifestKeyHolder.GetConstant(161780)
        Me.txt_Under.Min = ManifestKeyHolder.GetConstant(161788)
        Me.txt_Under.Name = ManifestDataHolder.GetString2(266744)
        Me.txt_Under.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(161796) <> 0
        Me.txt_Under.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(161800) <> 0
        Me.txt_Under.Precision = CType(ManifestKeyHolder.GetInt(161804), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Under.RegularExpression = Nothing
        Me.txt_Under.RegularExpressionErrorMessage = Nothing
        Me.txt_Under.SearchColumnIndex = ManifestKeyHolder.GetInt(161808)
        Me.txt_Under.ShowHelp = ManifestKeyHolder.GetInt(161812) <> 0
        Me.txt_Under.ShowMessage = ManifestKeyHolder.GetInt(161816) <> 0
        Me.txt_Under.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161820), ManifestKeyHolder.GetInt(161824))
        Me.txt_Under.TabIndex = ManifestKeyHolder.GetInt(161828)
        '
        'lst_Grps
        '
        Me.lst_Grps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lst_Grps.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(161840), CType(ManifestKeyHolder.GetInt(161844), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(161848), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(161852), Byte))
        Me.lst_Grps.FullRowSelect = ManifestKeyHolder.GetInt(161856) <> 0
        Me.lst_Grps.GridLines = ManifestKeyHolder.GetInt(161860) <> 0
        Me.lst_Grps.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161864), ManifestKeyHolder.GetInt(161868))
        Me.lst_Grps.Name = ManifestDataHolder.GetString2(266763)
        Me.lst_Grps.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161872), ManifestKeyHolder.GetInt(161876))
        Me.lst_Grps.TabIndex = ManifestKeyHolder.GetInt(161880)
        Me.lst_Grps.UseCompatibleStateImageBehavior = ManifestKeyHolder.GetInt(161884) <> 0
        Me.lst_Grps.View = CType(ManifestKeyHolder.GetInt(161888), System.Windows.Forms.View)
        Me.lst_Grps.Visible = ManifestKeyHolder.GetInt(161892) <> 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ManifestDataHolder.GetString2(266780)
        Me.ColumnHeader1.Width = ManifestKeyHolder.GetInt(161896)
        '
        'Label6
        '
        Me.Label6.AutoSize = ManifestKeyHolder.GetInt(161900) <> 0
        Me.Label6.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161904), ManifestKeyHolder.GetInt(161908))
        Me.Label6.Name = ManifestDataHolder.GetString2(41616)
        Me.Label6.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161912), ManifestKeyHolder.GetInt(161916))
        Me.Label6.TabIndex = ManifestKeyHolder.GetInt(161920)
        Me.Label6.Text = ManifestDataHolder.GetString2(266801)
        '
        'txt_DName
        '
        Me.txt_DName.AutoFormat = CType(ManifestKeyHolder.GetInt(161924), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_DName.BackColor = ColorProvider.GetColor()
        Me.txt_DName.Backcolor1 = ColorProvider.GetColor()
        Me.txt_DName.ConnectToListView = ManifestKeyHolder.GetInt(161928) <> 0
        Me.txt_DName.CustomInputTypeString = Nothing
        Me.txt_DName.EnterColor = ColorProvider.GetColor()
        Me.txt_DName.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_DName.EnterForeColor = ForeColorProvider.GetColor()
        Me.txt_DName.ForeColor = ForeColorProvider.GetColor()
        Me.txt_DName.HelpString = ""
        Me.txt_DName.InputType = CType(ManifestKeyHolder.GetInt(161932), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_DName.IsValidated = ManifestKeyHolder.GetInt(161936) <> 0
        Me.txt_DName.LeaveColor = ColorProvider.GetColor()
        Me.txt_DName.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_DName.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_DName.ListView = Nothing
        Me.txt_DName.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(161940), ManifestKeyHolder.GetInt(161944))
        Me.txt_DName.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_DName.MandatoryField = ManifestKeyHolder.GetInt(161948) <> 0
        Me.txt_DName.Max = ManifestKeyHolder.GetConstant(161952)
        Me.txt_DName.Min = ManifestKeyHolder.GetConstant(161960)
        Me.txt_DName.Name = ManifestDataHolder.GetString2(266836)
        Me.txt_DName.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(161968) <> 0
        Me.txt_DName.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(161972) <> 0
        Me.txt_DName.Precision = CType(ManifestKeyHolder.GetInt(161976), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_DName.RegularExpression = Nothing
        Me.txt_DName.RegularExpressionErrorMessage = Nothing
        Me.txt_DName.SearchColumnIndex = ManifestKeyHolder.GetInt(161980)
        Me.txt_DName.ShowHelp = ManifestKeyHolder.GetInt(161984) <> 0
        Me.txt_DName.ShowMessage = ManifestKeyHolder.GetInt(161988) <> 0
        Me.txt_DName.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(161992), ManifestKeyHolder.GetInt(161996))
        Me.txt_DName.TabIndex = ManifestKeyHolder.GetInt(162000)
        '
        'Label4
        '
        Me.Label4.AutoSize = ManifestKeyHolder.GetInt(162004) <> 0
        Me.Label4.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(162008), ManifestKeyHolder.GetInt(162012))
        Me.Label4.Name = ManifestDataHolder.GetString2(8943)
        Me.Label4.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(162016), ManifestKeyHolder.GetInt(162020))
        Me.Label4.TabIndex = ManifestKeyHolder.GetInt(162024)
        Me.Label4.Text = ManifestDataHolder.GetString2(145066)
        '
        'Label3
        '
        Me.Label3.AutoSize = ManifestKeyHolder.GetInt(162028) <> 0
        Me.Label3.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(162032), ManifestKeyHolder.GetInt(162036))
        Me.Label3.Name = ManifestDataHolder.GetString2(8907)
        Me.Label3.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(162040), ManifestKeyHolder.GetInt(162044))
        Me.Label3.TabIndex = ManifestKeyHolder.GetInt(162048)
        Me.Label3.Text = ManifestDataHolder.GetString2(266855)
        '
        'Label2
        '
        Me.Label2.AutoSize = ManifestKeyHolder.GetInt(162052) <> 0
        Me.Label2.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(162056), ManifestKeyHolder.GetInt(162060))
        Me.Label2.Name = ManifestDataHolder.GetString2(8873)
        Me.Label2.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(162064), ManifestKeyHolder.GetInt(162068))
        Me.Label2.TabIndex = ManifestKeyHolder.GetInt(162072)
        Me.Label2.Text = ManifestDataHolder.GetString2(25774)
        '
        'cmb
        '
        Me.cmb.BackColor = ColorProvider.GetColor()
        ttp.BackColor = CType(ManifestKeyHolder.GetInt(162076), Long)
        ttp.Centered = ManifestKeyHolder.GetInt(162080) <> 0
        ttp.DelayTime = ManifestKeyHolder.GetInt(162084)
        ttp.ForeColor = CType(ManifestKeyHolder.GetInt(162088), Long)
        ttp.Icon = CType(ManifestKeyHolder.GetInt(162092), Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        ttp.PopupOnDemand = ManifestKeyHolder.GetInt(162096) <> 0
        ttp.Style = CType(ManifestKeyHolder.GetInt(162100), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        ttp.TipFont = Nothing
        ttp.TipText = Nothing
        ttp.Title = Nothing
        ttp.VisibleTime = ManifestKeyHolder.GetInt(162104)
        Me.cmb.BaloonToolTip = ttp
        Me.cmb.DropDownStyle = CType(ManifestKeyHolder.GetInt(162108), System.Windows.Forms.ComboBoxStyle)
        Me.cmb.EnterColor = FocusColorProvider.GetColor()
        Me.cmb.EnterForeColor = ForeColorProvider.GetColor()
        Me.cmb.ForeColor = ForeColorProvider.GetColor()
        Me.cmb.FormattingEnabled = ManifestKeyHolder.GetInt(162112) <> 0
        Me.cmb.Items.AddRange(New Object() {ManifestDataHolder.GetString2(266866), ManifestDataHolder.GetString2(266877)})
        Me.cmb.LeaveColor = ColorProvider.GetColor()
        Me.cmb.LeaveForeColor = ForeColorProvider.GetColor()
        Me.cmb.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(162128), ManifestKeyHolder.GetInt(162132))
        Me.cmb.Name = ManifestDataHolder.GetString2(266890)
        Me.cmb.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(162136), ManifestKeyHolder.GetInt(162140))
        Me.cmb.TabIndex = ManifestKeyHolder.GetInt(162144)
        Me.cmb.Text_Align = CType(ManifestKeyHolder.GetInt(162148), WebControl.WebCombo.MText_Align)
        '
        'txt_IT
        '
        Me.txt_IT.AutoFormat = CType(ManifestKeyHolder.GetInt(162152), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_IT.BackColor = ColorProvider.GetColor()
        Me.txt_IT.Backcolor1 = ColorProvider.GetColor()
        Me.txt_IT.ConnectToListView = ManifestKeyHolder.GetInt(162156) <> 0
        Me.txt_IT.CustomInputTypeString = Nothing
        Me.txt_IT.EnterColor = ColorProvider.GetColor()
        Me.txt_IT.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_IT.EnterForeColor = ForeColorProvider.GetColor()
        Me.txt_IT.ForeColor = ForeColorProvider.GetColor()
        Me.txt_IT.HelpString = ""
        Me.txt_IT.InputType = CType(ManifestKeyHolder.GetInt(162160), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IT.IsValidated = ManifestKeyHolder.GetInt(162164) <> 0
        Me.txt_IT.LeaveColor = ColorProvider.GetColor()
        Me.txt_IT.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_IT.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_IT.ListView = Nothing
        Me.txt_IT.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(162168), ManifestKeyHolder.GetInt(162172))
        Me.txt_IT.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_IT.MandatoryField = ManifestKeyHolder.GetInt(162176) <> 0
        Me.txt_IT.Max = ManifestKeyHolder.GetConstant(162180)
        Me.txt_IT.Min = ManifestKeyHolder.GetConstant(162188)
        Me.txt_IT.Name = ManifestDataHolder.GetString2(266897)
        Me.txt_IT.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(162196) <> 0
        Me.txt_IT.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(162200) <> 0
        Me.txt_IT.Precision = CType(ManifestKeyHolder.GetInt(162204), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IT.RegularExpression = Nothing
        Me.txt_IT.RegularExpressionErrorMessage = Nothing
        Me.txt_IT.SearchColumnIndex = ManifestKeyHolder.GetInt(162208)
        Me.txt_IT.ShowHelp = ManifestKeyHolder.GetInt(162212) <> 0
        Me.txt_IT.ShowMessage = ManifestKeyHolder.GetInt(162216) <> 0
        Me.txt_IT.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(162220), ManifestKeyHolder.GetInt(162224))
        Me.txt_IT.TabIndex = ManifestKeyHolder.GetInt(162228)
        '
        'Lst_IT
        '
        Me.Lst_IT.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.Lst_IT.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(162240), CType(ManifestKeyHolder.GetInt(162244), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(162248), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(162252), Byte))
        Me.Lst_IT.FullRowSelect = ManifestKeyHolder.GetInt(162256) <> 0
        Me.Lst_IT.GridLines = ManifestKeyHolder.GetInt(162260) <> 0
        Me.Lst_IT.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(162264), ManifestKeyHolder.GetInt(162268))
        Me.Lst_IT.Name = ManifestDataHolder.GetString2(266910)
        Me.Lst_IT.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(162272), ManifestKeyHolder.GetInt(162276))
        Me.Lst_IT.TabIndex = ManifestKeyHolder.GetInt(162280)
        Me.Lst_IT.UseCompatibleStateImageBehavior = ManifestKeyHolder.GetInt(162284) <> 0
        Me.Lst_IT.View = CType(ManifestKeyHolder.GetInt(162288), System.Windows.Forms.View)
        Me.Lst_IT.Visible = ManifestKeyHolder.GetInt(162292) <> 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ManifestDataHolder.GetString2(266780)
        Me.ColumnHeader2.Width = ManifestKeyHolder.GetInt(162296)
        '
        'btn_close
        '
        ButtonEnabledSetter.Apply(Me.btn_close, ManifestKeyHolder.GetInt(162300) <> 0)
        Me.btn_close.BackColor = ColorFactory3.GetColor()
        ButtonThemeSetter.Apply(Me.btn_close, CType(ManifestKeyHolder.GetInt(162304), FormContCS.CONTROLS_THEME))
        Me.btn_close.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(8475), ManifestKeyHolder.DecodeFloat(162308), CType(ManifestKeyHolder.GetInt(162312), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(162316), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(162320), Byte))
        Me.btn_close.Image = ImageResources.close_2
        Me.btn_close.ImageAlign = CType(ManifestKeyHolder.GetInt(162324), System.Drawing.ContentAlignment)
        Me.btn_close.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(162328), ManifestKeyHolder.GetInt(162332))
        Me.btn_close.Name = ManifestDataHolder.GetString2(38000)
        ButtonOpacitySetter.Apply(Me.btn_close, CType(ManifestKeyHolder.GetInt(162336), Byte))
        ButtonTagUtil.Apply(Me.btn_close, ManifestKeyHolder.GetInt(162340))
        Me.btn_close.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(162344), ManifestKeyHolder.GetInt(162348))
        Me.btn_close.TabIndex = ManifestKeyHolder.GetInt(162352)
        Me.btn_close.Text = ManifestDataHolder.GetString2(39218)
        Me.btn_close.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(162356) <> 0
        '
        'Btn_save
        '
        ButtonEnabledSetter.Apply(Me.Btn_save, ManifestKeyHolder.GetInt(162360) <> 0)
        Me.Btn_save.BackColor = ColorFactory3.GetColor()
        ButtonThemeSetter.Apply(Me.Btn_save, CType(ManifestKeyHolder.GetInt(162364), FormContCS.CONTROLS_THEME))
        Me.Btn_save.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(8475), ManifestKeyHolder.DecodeFloat(162368), CType(ManifestKeyHolder.GetInt(162372), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(162376), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(162380), Byte))
        Me.Btn_save.Image = ImageResources.save
        Me.Btn_save.ImageAlign = CType(ManifestKeyHolder.GetInt(162384), System.Drawing.ContentAlignment)
        Me.Btn_save.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(162388), ManifestKeyHolder.GetInt(162392))
        Me.Btn_save.Name = ManifestDataHolder.GetString2(266923)
        ButtonOpacitySetter.Apply(Me.Btn_save, CType(ManifestKeyHolder.GetInt(162396), Byte))
        ButtonTagUtil.Apply(Me.Btn_save, ManifestKeyHolder.GetInt(162400))
        Me.Btn_save.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(162404), ManifestKeyHolder.GetInt(162408))
        Me.Btn_save.TabIndex = ManifestKeyHolder.GetInt(162412)
        Me.Btn_save.Text = ManifestDataHolder.GetString2(39049)
        Me.Btn_save.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(162416) <> 0
        '
        'btn_Delete
        '
        ButtonEnabledSetter.Apply(Me.btn_Delete, ManifestKeyHolder.GetInt(162420) <> 0)
        Me.btn_Delete.BackColor = ColorFactory3.GetColor()
        ButtonThemeSetter.Apply(Me.btn_Delete, CType(ManifestKeyHolder.GetInt(162424), FormContCS.CONTROLS_THEME))
        Me.btn_Delete.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(8475), ManifestKeyHolder.DecodeFloat(162428), CType(ManifestKeyHolder.GetInt(162432), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(162436), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(162440), Byte))
        Me.btn_Delete.Image = ImageResources.close_1
        Me.btn_Delete.ImageAlign = CType(ManifestKeyHolder.GetInt(162444), System.Drawing.ContentAlignment)
        Me.btn_Delete.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(162448), ManifestKeyHolder.GetInt(162452))
        Me.btn_Delete.Name = ManifestDataHolder.GetString2(266940)
        ButtonOpacitySetter.Apply(Me.btn_Delete, CType(ManifestKeyHolder.GetInt(162456), Byte))
        ButtonTagUtil.Apply(Me.btn_Delete, ManifestKeyHolder.GetInt(162460))
        Me.btn_Delete.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(162464), ManifestKeyHolder.GetInt(162468))
        Me.btn_Delete.TabIndex = ManifestKeyHolder.GetInt(162472)
        Me.btn_Delete.Text = ManifestDataHolder.GetString2(266961)
        Me.btn_Delete.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(162476) <> 0
        Me.btn_Delete.Visible = ManifestKeyHolder.GetInt(162480) <> 0
        '
        'frm_LedgerMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ManifestKeyHolder.DecodeFloat(162484), ManifestKeyHolder.DecodeFloat(162488))
        Me.AutoScaleMode = CType(ManifestKeyHolder.GetInt(162492), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(ManifestKeyHolder.GetInt(162496), ManifestKeyHolder.GetInt(162500))
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.Name = ManifestDataHolder.GetString2(266976)
        Me.StartPosition = CType(ManifestKeyHolder.GetInt(162504), System.Windows.Forms.FormStartPosition)
        Me.Text = ManifestDataHolder.GetString2(266688)
        Me.WebGradientPanel1.ResumeLayout(ManifestKeyHolder.GetInt(162508) <> 0)
        Me.SplitContainer1.Panel1.ResumeLayout(ManifestKeyHolder.GetInt(162512) <> 0)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(ManifestKeyHolder.GetInt(162516) <> 0)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(ManifestKeyHolder.GetInt(162520) <> 0)
        Me.SplitContainer2.Panel1.ResumeLayout(ManifestKeyHolder.GetInt(162524) <> 0)
        Me.SplitContainer2.Panel2.ResumeLayout(ManifestKeyHolder.GetInt(162528) <> 0)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(ManifestKeyHolder.GetInt(162532) <> 0)
        Me.GroupBox1.ResumeLayout(ManifestKeyHolder.GetInt(162536) <> 0)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(ManifestKeyHolder.GetInt(162540) <> 0)

    End Sub
    Friend WithEvents trv_Grps As System.Windows.Forms.TreeView
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Under As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DName As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lst_Grps As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_close As FormContCS.vButton
    Friend WithEvents Btn_save As FormContCS.vButton
    Friend WithEvents cmb As WebControl.WebCombo
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_IT As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Lst_IT As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_Delete As FormContCS.vButton
End Class
