Imports App

Partial Class Frm_Detailsofsharecapital
    Inherits System.Windows.Forms.Form

    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_sharedetails As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader32 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader33 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader34 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader35 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader36 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader37 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader38 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txt_paidupshares As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lbl_memid As System.Windows.Forms.Label
    Friend WithEvents btn_ClearAll As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_sharereserved As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_amtofshare As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txt_despofshare As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbl_paidupshares As System.Windows.Forms.Label
    Friend WithEvents txt_CallsUnpaidbyofficer As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_aggnumofbonusshare As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txt_detailsofpref As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txt_aggrnumofsharebouhtup As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_termsofsecurity As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_rightprefandrestriction As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_aggnumoffullypaid As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_orgpaidup As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txt_subnotpaiduptotal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_subnotpaidupnominal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_subnotpaidupShareNum As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_subpaiduptotal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_subpaidupnominal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_subpaidupShareNum As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents cmb_year As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_SubscribedTotalvalue As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_SubscribedNominalvalue As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_SubscribedShareNum As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents txt_Forefeitedreissuedshare As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Forefeitedshare As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_unpaidbyother As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_unpaidbydirector As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmb_AuthShareType As WebControl.WebCombo
    Friend WithEvents txt_PaidupTotalvalue As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_PaidupShareNum As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IssuedTotalvalue As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IssuedNominalvalue As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IssuedShareNum As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_AuthTotalvalue As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_AuthNominalvalue As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_AuthShareNum As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_msg As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = ResourceFactory.CreateManager(TypeResolver.ResolveType(GetType(Frm_Detailsofsharecapital).TypeHandle))
        Dim balloonToolTip As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Label20 = LabelFactory.CreateLabel()
        Me.GroupBox2 = GroupBoxFactory.CreateGroupBox()
        Me.lst_sharedetails = ListViewFactory.CreateListView()
        Me.ColumnHeader1 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader19 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader2 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader3 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader4 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader5 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader6 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader7 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader8 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader9 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader10 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader11 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader12 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader13 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader14 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader15 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader16 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader17 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader18 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader20 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader21 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader22 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader23 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader24 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader25 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader26 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader27 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader28 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader29 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader30 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader31 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader32 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader33 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader34 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader35 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader36 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader37 = ColumnHeaderFactory.CreateColumnHeader()
        Me.ColumnHeader38 = ColumnHeaderFactory.CreateColumnHeader()
        Me.Label1 = LabelFactory.CreateLabel()
        Me.GroupBox1 = GroupBoxFactory.CreateGroupBox()
        Me.Label38 = LabelFactory.CreateLabel()
        Me.txt_paidupshares = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label31 = LabelFactory.CreateLabel()
        Me.lbl_memid = LabelFactory.CreateLabel()
        Me.btn_ClearAll = ButtonFactory.CreateButton()
        Me.Label32 = LabelFactory.CreateLabel()
        Me.GroupBox4 = GroupBoxFactory.CreateGroupBox()
        Me.txt_sharereserved = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_amtofshare = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label22 = LabelFactory.CreateLabel()
        Me.Label21 = LabelFactory.CreateLabel()
        Me.txt_despofshare = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label17 = LabelFactory.CreateLabel()
        Me.lbl_paidupshares = LabelFactory.CreateLabel()
        Me.txt_CallsUnpaidbyofficer = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label30 = LabelFactory.CreateLabel()
        Me.Label29 = LabelFactory.CreateLabel()
        Me.GroupBox3 = GroupBoxFactory.CreateGroupBox()
        Me.txt_aggnumofbonusshare = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label28 = LabelFactory.CreateLabel()
        Me.txt_detailsofpref = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label27 = LabelFactory.CreateLabel()
        Me.txt_aggrnumofsharebouhtup = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_termsofsecurity = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_rightprefandrestriction = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label18 = LabelFactory.CreateLabel()
        Me.txt_aggnumoffullypaid = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label19 = LabelFactory.CreateLabel()
        Me.txt_orgpaidup = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label23 = LabelFactory.CreateLabel()
        Me.Label24 = LabelFactory.CreateLabel()
        Me.Label25 = LabelFactory.CreateLabel()
        Me.Label26 = LabelFactory.CreateLabel()
        Me.txt_subnotpaiduptotal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_subnotpaidupnominal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_subnotpaidupShareNum = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label16 = LabelFactory.CreateLabel()
        Me.txt_subpaiduptotal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_subpaidupnominal = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_subpaidupShareNum = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label15 = LabelFactory.CreateLabel()
        Me.btn_Close = ButtonFactory.CreateButton()
        Me.cmb_year = ComboBoxFactory.CreateComboBox()
        Me.Label14 = LabelFactory.CreateLabel()
        Me.txt_SubscribedTotalvalue = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_SubscribedNominalvalue = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_SubscribedShareNum = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label13 = LabelFactory.CreateLabel()
        Me.btn_save = ButtonFactory.CreateButton()
        Me.txt_Forefeitedreissuedshare = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_Forefeitedshare = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_unpaidbyother = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_unpaidbydirector = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label12 = LabelFactory.CreateLabel()
        Me.Label11 = LabelFactory.CreateLabel()
        Me.Label10 = LabelFactory.CreateLabel()
        Me.Label9 = LabelFactory.CreateLabel()
        Me.cmb_AuthShareType = New WebControl.WebCombo()
        Me.txt_PaidupTotalvalue = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_PaidupShareNum = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IssuedTotalvalue = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IssuedNominalvalue = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_IssuedShareNum = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_AuthTotalvalue = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_AuthNominalvalue = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_AuthShareNum = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label8 = LabelFactory.CreateLabel()
        Me.Label7 = LabelFactory.CreateLabel()
        Me.Label6 = LabelFactory.CreateLabel()
        Me.Label5 = LabelFactory.CreateLabel()
        Me.Label4 = LabelFactory.CreateLabel()
        Me.lbl_msg = LabelFactory.CreateLabel()
        Me.Label3 = LabelFactory.CreateLabel()
        Me.Label2 = LabelFactory.CreateLabel()
        ControlLayoutHelper.SuspendControlLayout(Me.GradientPanel1)
        ControlLayoutHelper.SuspendControlLayout(Me.GroupBox2)
        ControlLayoutHelper.SuspendControlLayout(Me.GroupBox1)
        ControlLayoutHelper.SuspendControlLayout(Me.GroupBox4)
        ControlLayoutHelper.SuspendControlLayout(Me.GroupBox3)
        ControlLayoutHelper.SuspendFormLayout(Me)
        '
        'GradientPanel1
        '
        BackColorSetter.SetBackColor(Me.GradientPanel1, ColorFactory3.GetColor())
        Me.GradientPanel1.BorderColor = BorderColorProvider.GetColor()
        Me.GradientPanel1.BorderStyle = CType(ManifestKeyHolder.GetInt(143528), System.Windows.Forms.BorderStyle)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GradientPanel1), Me.Label20)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GradientPanel1), Me.GroupBox2)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GradientPanel1), Me.Label1)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GradientPanel1), Me.GroupBox1)
        Me.GradientPanel1.CornerType = CType(ManifestKeyHolder.GetInt(143532), WebControlCS.RegionControl.CornerType)
        DockSetter.SetDock(Me.GradientPanel1, CType(ManifestKeyHolder.GetInt(143536), System.Windows.Forms.DockStyle))
        Me.GradientPanel1.Gradient.End = BorderLabelHelper.GetColor()
        Me.GradientPanel1.Gradient.Start = BorderLabelHelper.GetColor()
        Me.GradientPanel1.GradientMode = CType(ManifestKeyHolder.GetInt(143540), System.Drawing.Drawing2D.LinearGradientMode)
        LocationSetter.SetLocation(Me.GradientPanel1, New System.Drawing.Point(ManifestKeyHolder.GetInt(143544), ManifestKeyHolder.GetInt(143548)))
        ControlNameSetter.SetName(Me.GradientPanel1, ManifestDataHolder.GetString2(25298))
        SizeSetter.SetSize(Me.GradientPanel1, New System.Drawing.Size(ManifestKeyHolder.GetInt(143552), ManifestKeyHolder.GetInt(143556)))
        TabIndexSetter.SetTabIndex(Me.GradientPanel1, ManifestKeyHolder.GetInt(143560))
        '
        'Label20
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label20, ManifestKeyHolder.GetInt(143564) <> 0)
        FontSetter.SetFont(Me.Label20, FontFactory.CreateFont(ManifestDataHolder.GetString2(25327), ManifestKeyHolder.DecodeFloat(143568), CType(ManifestKeyHolder.GetInt(143572), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(143576), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(143580))))
        BackColorSetter2.SetColor(Me.Label20, AlertStyle.GetColor())
        LocationSetter.SetLocation(Me.Label20, New System.Drawing.Point(ManifestKeyHolder.GetInt(143584), ManifestKeyHolder.GetInt(143588)))
        ControlNameSetter.SetName(Me.Label20, ManifestDataHolder.GetString2(41189))
        SizeSetter.SetSize(Me.Label20, New System.Drawing.Size(ManifestKeyHolder.GetInt(143592), ManifestKeyHolder.GetInt(143596)))
        TabIndexSetter.SetTabIndex(Me.Label20, ManifestKeyHolder.GetInt(143600))
        PickerTagSetter.SetTag(Me.Label20, ManifestDataHolder.GetString2(25283))
        LabelTextSetter.SetText(Me.Label20, ManifestDataHolder.GetString2(88794))
        '
        'GroupBox2
        '
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox2), Me.lst_sharedetails)
        LocationSetter.SetLocation(Me.GroupBox2, New System.Drawing.Point(ManifestKeyHolder.GetInt(143604), ManifestKeyHolder.GetInt(143608)))
        ControlNameSetter.SetName(Me.GroupBox2, ManifestDataHolder.GetString2(41846))
        SizeSetter.SetSize(Me.GroupBox2, New System.Drawing.Size(ManifestKeyHolder.GetInt(143612), ManifestKeyHolder.GetInt(143616)))
        TabIndexSetter.SetTabIndex(Me.GroupBox2, ManifestKeyHolder.GetInt(143620))
        TabStopSetter.SetTabStop(Me.GroupBox2, ManifestKeyHolder.GetInt(143624) <> 0)
        '
        'lst_sharedetails
        '
        Dim columns As System.Windows.Forms.ListView.ColumnHeaderCollection = ColumnCollectionAccess.GetColumns(Me.lst_sharedetails)
        Dim columnArray As System.Windows.Forms.ColumnHeader() = New System.Windows.Forms.ColumnHeader(ManifestKeyHolder.GetInt(143628) - 1) {}
        columnArray(ManifestKeyHolder.GetInt(143632)) = Me.ColumnHeader1
        columnArray(ManifestKeyHolder.GetInt(143636)) = Me.ColumnHeader19
        columnArray(ManifestKeyHolder.GetInt(143640)) = Me.ColumnHeader2
        columnArray(ManifestKeyHolder.GetInt(143644)) = Me.ColumnHeader3
        columnArray(ManifestKeyHolder.GetInt(143648)) = Me.ColumnHeader4
        columnArray(ManifestKeyHolder.GetInt(143652)) = Me.ColumnHeader5
        columnArray(ManifestKeyHolder.GetInt(143656)) = Me.ColumnHeader6
        columnArray(ManifestKeyHolder.GetInt(143660)) = Me.ColumnHeader7
        columnArray(ManifestKeyHolder.GetInt(143664)) = Me.ColumnHeader8
        columnArray(ManifestKeyHolder.GetInt(143668)) = Me.ColumnHeader9
        columnArray(ManifestKeyHolder.GetInt(143672)) = Me.ColumnHeader10
        columnArray(ManifestKeyHolder.GetInt(143676)) = Me.ColumnHeader11
        columnArray(ManifestKeyHolder.GetInt(143680)) = Me.ColumnHeader12
        columnArray(ManifestKeyHolder.GetInt(143684)) = Me.ColumnHeader13
        columnArray(ManifestKeyHolder.GetInt(143688)) = Me.ColumnHeader14
        columnArray(ManifestKeyHolder.GetInt(143692)) = Me.ColumnHeader15
        columnArray(ManifestKeyHolder.GetInt(143696)) = Me.ColumnHeader16
        columnArray(ManifestKeyHolder.GetInt(143700)) = Me.ColumnHeader17
        columnArray(ManifestKeyHolder.GetInt(143704)) = Me.ColumnHeader18
        columnArray(ManifestKeyHolder.GetInt(143708)) = Me.ColumnHeader20
        columnArray(ManifestKeyHolder.GetInt(143712)) = Me.ColumnHeader21
        columnArray(ManifestKeyHolder.GetInt(143716)) = Me.ColumnHeader22
        columnArray(ManifestKeyHolder.GetInt(143720)) = Me.ColumnHeader23
        columnArray(ManifestKeyHolder.GetInt(143724)) = Me.ColumnHeader24
        columnArray(ManifestKeyHolder.GetInt(143728)) = Me.ColumnHeader25
        columnArray(ManifestKeyHolder.GetInt(143732)) = Me.ColumnHeader26
        columnArray(ManifestKeyHolder.GetInt(143736)) = Me.ColumnHeader27
        columnArray(ManifestKeyHolder.GetInt(143740)) = Me.ColumnHeader28
        columnArray(ManifestKeyHolder.GetInt(143744)) = Me.ColumnHeader29
        columnArray(ManifestKeyHolder.GetInt(143748)) = Me.ColumnHeader30
        columnArray(ManifestKeyHolder.GetInt(143752)) = Me.ColumnHeader31
        columnArray(ManifestKeyHolder.GetInt(143756)) = Me.ColumnHeader32
        columnArray(ManifestKeyHolder.GetInt(143760)) = Me.ColumnHeader33
        columnArray(ManifestKeyHolder.GetInt(143764)) = Me.ColumnHeader34
        columnArray(ManifestKeyHolder.GetInt(143768)) = Me.ColumnHeader35
        columnArray(ManifestKeyHolder.GetInt(143772)) = Me.ColumnHeader36
        columnArray(ManifestKeyHolder.GetInt(143776)) = Me.ColumnHeader37
        columnArray(ManifestKeyHolder.GetInt(143780)) = Me.ColumnHeader38
        ColumnArrayAdder.AddRange(columns, columnArray)
        FullRowSelectSetter.SetFlag(Me.lst_sharedetails, ManifestKeyHolder.GetInt(143784) <> 0)
        LocationSetter.SetLocation(Me.lst_sharedetails, New System.Drawing.Point(ManifestKeyHolder.GetInt(143788), ManifestKeyHolder.GetInt(143792)))
        ControlNameSetter.SetName(Me.lst_sharedetails, ManifestDataHolder.GetString2(235907))
        SizeSetter.SetSize(Me.lst_sharedetails, New System.Drawing.Size(ManifestKeyHolder.GetInt(143796), ManifestKeyHolder.GetInt(143800)))
        TabIndexSetter.SetTabIndex(Me.lst_sharedetails, ManifestKeyHolder.GetInt(143804))
        StateImageBehaviorSetter.SetFlag(Me.lst_sharedetails, ManifestKeyHolder.GetInt(143808) <> 0)
        ListViewViewSetter.SetView(Me.lst_sharedetails, CType(ManifestKeyHolder.GetInt(143812), System.Windows.Forms.View))
        '
        'ColumnHeader1
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader1, ManifestDataHolder.GetString2(235940))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader1, ManifestKeyHolder.GetInt(143816))
        '
        'ColumnHeader19
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader19, ManifestDataHolder.GetString2(96981))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader19, ManifestKeyHolder.GetInt(143820))
        '
        'ColumnHeader2
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader2, ManifestDataHolder.GetString2(235949))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader2, ManifestKeyHolder.GetInt(143824))
        '
        'ColumnHeader3
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader3, ManifestDataHolder.GetString2(235978))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader3, CType(ManifestKeyHolder.GetInt(143828), System.Windows.Forms.HorizontalAlignment))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader3, ManifestKeyHolder.GetInt(143832))
        '
        'ColumnHeader4
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader4, ManifestDataHolder.GetString2(236047))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader4, CType(ManifestKeyHolder.GetInt(143836), System.Windows.Forms.HorizontalAlignment))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader4, ManifestKeyHolder.GetInt(143840))
        '
        'ColumnHeader5
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader5, ManifestDataHolder.GetString2(236118))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader5, CType(ManifestKeyHolder.GetInt(143844), System.Windows.Forms.HorizontalAlignment))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader5, ManifestKeyHolder.GetInt(143848))
        '
        'ColumnHeader6
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader6, ManifestDataHolder.GetString2(236169))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader6, CType(ManifestKeyHolder.GetInt(143852), System.Windows.Forms.HorizontalAlignment))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader6, ManifestKeyHolder.GetInt(143856))
        '
        'ColumnHeader7
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader7, ManifestDataHolder.GetString2(236232))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader7, CType(ManifestKeyHolder.GetInt(143860), System.Windows.Forms.HorizontalAlignment))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader7, ManifestKeyHolder.GetInt(143864))
        '
        'ColumnHeader8
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader8, ManifestDataHolder.GetString2(236293))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader8, CType(ManifestKeyHolder.GetInt(143868), System.Windows.Forms.HorizontalAlignment))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader8, ManifestKeyHolder.GetInt(143872))
        '
        'ColumnHeader9
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader9, ManifestDataHolder.GetString2(236336))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader9, CType(ManifestKeyHolder.GetInt(143876), System.Windows.Forms.HorizontalAlignment))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader9, ManifestKeyHolder.GetInt(143880))
        '
        'ColumnHeader10
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader10, ManifestDataHolder.GetString2(236405))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader10, CType(ManifestKeyHolder.GetInt(143884), System.Windows.Forms.HorizontalAlignment))
        '
        'ColumnHeader11
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader11, ManifestDataHolder.GetString2(236474))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader11, CType(ManifestKeyHolder.GetInt(143888), System.Windows.Forms.HorizontalAlignment))
        '
        'ColumnHeader12
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader12, ManifestDataHolder.GetString2(236525))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader12, CType(ManifestKeyHolder.GetInt(143892), System.Windows.Forms.HorizontalAlignment))
        '
        'ColumnHeader13
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader13, ManifestDataHolder.GetString2(236586))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader13, CType(ManifestKeyHolder.GetInt(143896), System.Windows.Forms.HorizontalAlignment))
        '
        'ColumnHeader14
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader14, ManifestDataHolder.GetString2(236647))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader14, CType(ManifestKeyHolder.GetInt(143900), System.Windows.Forms.HorizontalAlignment))
        '
        'ColumnHeader15
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader15, ManifestDataHolder.GetString2(236690))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader15, CType(ManifestKeyHolder.GetInt(143904), System.Windows.Forms.HorizontalAlignment))
        '
        'ColumnHeader16
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader16, ManifestDataHolder.GetString2(236741))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader16, CType(ManifestKeyHolder.GetInt(143908), System.Windows.Forms.HorizontalAlignment))
        '
        'ColumnHeader17
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader17, ManifestDataHolder.GetString2(236786))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader17, CType(ManifestKeyHolder.GetInt(143912), System.Windows.Forms.HorizontalAlignment))
        '
        'ColumnHeader18
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader18, ManifestDataHolder.GetString2(236821))
        HeaderTextAlignSetter.SetTextAlign(Me.ColumnHeader18, CType(ManifestKeyHolder.GetInt(143916), System.Windows.Forms.HorizontalAlignment))
        '
        'ColumnHeader20 - ColumnHeader38
        '
        HeaderCaptionSetter.SetText(Me.ColumnHeader20, ManifestDataHolder.GetString2(236874))
        HeaderCaptionSetter.SetText(Me.ColumnHeader21, ManifestDataHolder.GetString2(236883))
        HeaderCaptionSetter.SetText(Me.ColumnHeader22, ManifestDataHolder.GetString2(236910))
        HeaderCaptionSetter.SetText(Me.ColumnHeader23, ManifestDataHolder.GetString2(236953))
        HeaderCaptionSetter.SetText(Me.ColumnHeader24, ManifestDataHolder.GetString2(236992))
        HeaderCaptionSetter.SetText(Me.ColumnHeader25, ManifestDataHolder.GetString2(237053))
        HeaderCaptionSetter.SetText(Me.ColumnHeader26, ManifestDataHolder.GetString2(237122))
        HeaderCaptionSetter.SetText(Me.ColumnHeader27, ManifestDataHolder.GetString2(237173))
        HeaderCaptionSetter.SetText(Me.ColumnHeader28, ManifestDataHolder.GetString2(237210))
        HeaderCaptionSetter.SetText(Me.ColumnHeader29, ManifestDataHolder.GetString2(237245))
        HeaderCaptionSetter.SetText(Me.ColumnHeader30, ManifestDataHolder.GetString2(237306))
        HeaderCaptionSetter.SetText(Me.ColumnHeader31, ManifestDataHolder.GetString2(237383))
        HeaderCaptionSetter.SetText(Me.ColumnHeader32, ManifestDataHolder.GetString2(237436))
        HeaderCaptionSetter.SetText(Me.ColumnHeader33, ManifestDataHolder.GetString2(237513))
        HeaderCaptionSetter.SetText(Me.ColumnHeader34, ManifestDataHolder.GetString2(237566))
        HeaderCaptionSetter.SetText(Me.ColumnHeader35, ManifestDataHolder.GetString2(237625))
        HeaderCaptionSetter.SetText(Me.ColumnHeader36, ManifestDataHolder.GetString2(237708))
        HeaderCaptionSetter.SetText(Me.ColumnHeader37, ManifestDataHolder.GetString2(230546))
        ColumnHeaderWidthSetter.SetWidth(Me.ColumnHeader37, ManifestKeyHolder.GetInt(143920))
        HeaderCaptionSetter.SetText(Me.ColumnHeader38, ManifestDataHolder.GetString2(237767))
        '
        'Label1
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label1, ManifestKeyHolder.GetInt(143924) <> 0)
        FontSetter.SetFont(Me.Label1, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(143928), CType(ManifestKeyHolder.GetInt(143932), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(143936), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(143940))))
        BackColorSetter2.SetColor(Me.Label1, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label1, New System.Drawing.Point(ManifestKeyHolder.GetInt(143944), ManifestKeyHolder.GetInt(143948)))
        ControlNameSetter.SetName(Me.Label1, ManifestDataHolder.GetString2(8805))
        SizeSetter.SetSize(Me.Label1, New System.Drawing.Size(ManifestKeyHolder.GetInt(143952), ManifestKeyHolder.GetInt(143956)))
        TabIndexSetter.SetTabIndex(Me.Label1, ManifestKeyHolder.GetInt(143960))
        LabelTextSetter.SetText(Me.Label1, ManifestDataHolder.GetString2(21833))
        '
        'GroupBox1
        '
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label38)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_paidupshares)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label31)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.lbl_memid)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.btn_ClearAll)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label32)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.GroupBox4)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.lbl_paidupshares)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_CallsUnpaidbyofficer)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label30)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label29)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.GroupBox3)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label26)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_subnotpaiduptotal)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_subnotpaidupnominal)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_subnotpaidupShareNum)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label16)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_subpaiduptotal)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_subpaidupnominal)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_subpaidupShareNum)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label15)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.btn_Close)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.cmb_year)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label14)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_SubscribedTotalvalue)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_SubscribedNominalvalue)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_SubscribedShareNum)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label13)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.btn_save)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_Forefeitedreissuedshare)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_Forefeitedshare)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_unpaidbyother)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_unpaidbydirector)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label12)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label11)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label10)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label9)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.cmb_AuthShareType)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_PaidupTotalvalue)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_PaidupShareNum)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_IssuedTotalvalue)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_IssuedNominalvalue)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_IssuedShareNum)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_AuthTotalvalue)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_AuthNominalvalue)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.txt_AuthShareNum)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label8)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label7)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label6)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label5)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label4)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.lbl_msg)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label3)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox1), Me.Label2)
        LocationSetter.SetLocation(Me.GroupBox1, New System.Drawing.Point(ManifestKeyHolder.GetInt(143964), ManifestKeyHolder.GetInt(143968)))
        ControlNameSetter.SetName(Me.GroupBox1, ManifestDataHolder.GetString2(40014))
        SizeSetter.SetSize(Me.GroupBox1, New System.Drawing.Size(ManifestKeyHolder.GetInt(143972), ManifestKeyHolder.GetInt(143976)))
        TabIndexSetter.SetTabIndex(Me.GroupBox1, ManifestKeyHolder.GetInt(143980))
        TabStopSetter.SetTabStop(Me.GroupBox1, ManifestKeyHolder.GetInt(143984) <> 0)
        ComponentTagSetter.SetTag(Me.GroupBox1, ManifestDataHolder.GetString2(237814))
        '
        'Label38
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label38, ManifestKeyHolder.GetInt(143988) <> 0)
        BackColorSetter.SetBackColor(Me.Label38, EmptyBackColorProvider.GetValue())
        BorderStyleSetter.SetBorderStyle(Me.Label38, CType(ManifestKeyHolder.GetInt(143992), System.Windows.Forms.BorderStyle))
        FontSetter.SetFont(Me.Label38, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(143996), CType(ManifestKeyHolder.GetInt(144000), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144004), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144008))))
        BackColorSetter2.SetColor(Me.Label38, DefaultTextColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label38, New System.Drawing.Point(ManifestKeyHolder.GetInt(144012), ManifestKeyHolder.GetInt(144016)))
        ControlNameSetter.SetName(Me.Label38, ManifestDataHolder.GetString2(38753))
        RightToLeftHelper.SetRightToLeft(Me.Label38, CType(ManifestKeyHolder.GetInt(144020), System.Windows.Forms.RightToLeft))
        SizeSetter.SetSize(Me.Label38, New System.Drawing.Size(ManifestKeyHolder.GetInt(144024), ManifestKeyHolder.GetInt(144028)))
        TabIndexSetter.SetTabIndex(Me.Label38, ManifestKeyHolder.GetInt(144032))
        LabelTextSetter.SetText(Me.Label38, ManifestDataHolder.GetString2(38753))
        EnabledHelper.SetEnabled(Me.Label38, ManifestKeyHolder.GetInt(144036) <> 0)
        VisibilitySetter.SetVisible(Me.Label38, ManifestKeyHolder.GetInt(144040) <> 0)
        '
        'txt_paidupshares
        '
        Me.txt_paidupshares.AutoFormat = CType(ManifestKeyHolder.GetInt(144044), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_paidupshares, ColorProvider.GetColor())
        Me.txt_paidupshares.Backcolor1 = ColorProvider.GetColor()
        Me.txt_paidupshares.ConnectToListView = ManifestKeyHolder.GetInt(144048) <> 0
        Me.txt_paidupshares.CustomInputTypeString = Nothing
        Me.txt_paidupshares.EnterColor = ColorProvider.GetColor()
        Me.txt_paidupshares.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_paidupshares.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_paidupshares, ForeColorProvider.GetColor())
        Me.txt_paidupshares.HelpString = ""
        Me.txt_paidupshares.InputType = CType(ManifestKeyHolder.GetInt(144052), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_paidupshares.IsValidated = ManifestKeyHolder.GetInt(144056) <> 0
        Me.txt_paidupshares.LeaveColor = ColorProvider.GetColor()
        Me.txt_paidupshares.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_paidupshares.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_paidupshares.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_paidupshares, New System.Drawing.Point(ManifestKeyHolder.GetInt(144060), ManifestKeyHolder.GetInt(144064)))
        Me.txt_paidupshares.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_paidupshares.MandatoryField = ManifestKeyHolder.GetInt(144068) <> 0
        Me.txt_paidupshares.Max = ManifestKeyHolder.GetConstant(144072)
        Me.txt_paidupshares.Min = ManifestKeyHolder.GetConstant(144080)
        ControlNameSetter.SetName(Me.txt_paidupshares, ManifestDataHolder.GetString2(237825))
        Me.txt_paidupshares.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(144088) <> 0
        Me.txt_paidupshares.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(144092) <> 0
        Me.txt_paidupshares.Precision = CType(ManifestKeyHolder.GetInt(144096), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_paidupshares.RegularExpression = Nothing
        Me.txt_paidupshares.RegularExpressionErrorMessage = Nothing
        Me.txt_paidupshares.SearchColumnIndex = ManifestKeyHolder.GetInt(144100)
        Me.txt_paidupshares.ShowHelp = ManifestKeyHolder.GetInt(144104) <> 0
        Me.txt_paidupshares.ShowMessage = ManifestKeyHolder.GetInt(144108) <> 0
        SizeSetter.SetSize(Me.txt_paidupshares, New System.Drawing.Size(ManifestKeyHolder.GetInt(144112), ManifestKeyHolder.GetInt(144116)))
        TabIndexSetter.SetTabIndex(Me.txt_paidupshares, ManifestKeyHolder.GetInt(144120))
        PickerTagSetter.SetTag(Me.txt_paidupshares, ManifestDataHolder.GetString2(237858))
        TextBoxAlignSetter.SetTextAlign(Me.txt_paidupshares, CType(ManifestKeyHolder.GetInt(144124), System.Windows.Forms.HorizontalAlignment))
        '
        'Label31
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label31, ManifestKeyHolder.GetInt(144128) <> 0)
        FontSetter.SetFont(Me.Label31, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144132), CType(ManifestKeyHolder.GetInt(144136), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144140), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144144))))
        BackColorSetter2.SetColor(Me.Label31, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label31, New System.Drawing.Point(ManifestKeyHolder.GetInt(144148), ManifestKeyHolder.GetInt(144152)))
        ControlNameSetter.SetName(Me.Label31, ManifestDataHolder.GetString2(40232))
        SizeSetter.SetSize(Me.Label31, New System.Drawing.Size(ManifestKeyHolder.GetInt(144156), ManifestKeyHolder.GetInt(144160)))
        TabIndexSetter.SetTabIndex(Me.Label31, ManifestKeyHolder.GetInt(144164))
        LabelTextSetter.SetText(Me.Label31, ManifestDataHolder.GetString2(21383))
        '
        'lbl_memid
        '
        LabelAutoSizeSetter.SetAutoSize(Me.lbl_memid, ManifestKeyHolder.GetInt(144168) <> 0)
        FontSetter.SetFont(Me.lbl_memid, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144172), CType(ManifestKeyHolder.GetInt(144176), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144180), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144184))))
        BackColorSetter2.SetColor(Me.lbl_memid, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.lbl_memid, New System.Drawing.Point(ManifestKeyHolder.GetInt(144188), ManifestKeyHolder.GetInt(144192)))
        ControlNameSetter.SetName(Me.lbl_memid, ManifestDataHolder.GetString2(237897))
        SizeSetter.SetSize(Me.lbl_memid, New System.Drawing.Size(ManifestKeyHolder.GetInt(144196), ManifestKeyHolder.GetInt(144200)))
        TabIndexSetter.SetTabIndex(Me.lbl_memid, ManifestKeyHolder.GetInt(144204))
        LabelTextSetter.SetText(Me.lbl_memid, ManifestDataHolder.GetString2(237916))
        '
        'btn_ClearAll
        '
        LocationSetter.SetLocation(Me.btn_ClearAll, New System.Drawing.Point(ManifestKeyHolder.GetInt(144208), ManifestKeyHolder.GetInt(144212)))
        ControlNameSetter.SetName(Me.btn_ClearAll, ManifestDataHolder.GetString2(222664))
        SizeSetter.SetSize(Me.btn_ClearAll, New System.Drawing.Size(ManifestKeyHolder.GetInt(144216), ManifestKeyHolder.GetInt(144220)))
        TabIndexSetter.SetTabIndex(Me.btn_ClearAll, ManifestKeyHolder.GetInt(144224))
        ButtonTextSetter.SetText(Me.btn_ClearAll, ManifestDataHolder.GetString2(222689))
        EnabledSetter.SetFlag(Me.btn_ClearAll, ManifestKeyHolder.GetInt(144228) <> 0)
        '
        'Label32
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label32, ManifestKeyHolder.GetInt(144232) <> 0)
        FontSetter.SetFont(Me.Label32, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144236), CType(ManifestKeyHolder.GetInt(144240), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144244), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144248))))
        BackColorSetter2.SetColor(Me.Label32, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label32, New System.Drawing.Point(ManifestKeyHolder.GetInt(144252), ManifestKeyHolder.GetInt(144256)))
        ControlNameSetter.SetName(Me.Label32, ManifestDataHolder.GetString2(40280))
        SizeSetter.SetSize(Me.Label32, New System.Drawing.Size(ManifestKeyHolder.GetInt(144260), ManifestKeyHolder.GetInt(144264)))
        TabIndexSetter.SetTabIndex(Me.Label32, ManifestKeyHolder.GetInt(144268))
        LabelTextSetter.SetText(Me.Label32, ManifestDataHolder.GetString2(237921))
        '
        'GroupBox4
        '
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox4), Me.txt_sharereserved)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox4), Me.txt_amtofshare)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox4), Me.Label22)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox4), Me.Label21)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox4), Me.txt_despofshare)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox4), Me.Label17)
        FontSetter.SetFont(Me.GroupBox4, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144272), CType(ManifestKeyHolder.GetInt(144276), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144280), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144284))))
        LocationSetter.SetLocation(Me.GroupBox4, New System.Drawing.Point(ManifestKeyHolder.GetInt(144288), ManifestKeyHolder.GetInt(144292)))
        ControlNameSetter.SetName(Me.GroupBox4, ManifestDataHolder.GetString2(88905))
        SizeSetter.SetSize(Me.GroupBox4, New System.Drawing.Size(ManifestKeyHolder.GetInt(144296), ManifestKeyHolder.GetInt(144300)))
        TabIndexSetter.SetTabIndex(Me.GroupBox4, ManifestKeyHolder.GetInt(144304))
        TabStopSetter.SetTabStop(Me.GroupBox4, ManifestKeyHolder.GetInt(144308) <> 0)
        ComponentTagSetter.SetTag(Me.GroupBox4, ManifestDataHolder.GetString2(237964))
        '
        'txt_sharereserved
        '
        Me.txt_sharereserved.AutoFormat = CType(ManifestKeyHolder.GetInt(144312), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_sharereserved, ColorProvider.GetColor())
        Me.txt_sharereserved.Backcolor1 = ColorProvider.GetColor()
        Me.txt_sharereserved.ConnectToListView = ManifestKeyHolder.GetInt(144316) <> 0
        Me.txt_sharereserved.CustomInputTypeString = Nothing
        Me.txt_sharereserved.EnterColor = ColorProvider.GetColor()
        Me.txt_sharereserved.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_sharereserved.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_sharereserved, ForeColorProvider.GetColor())
        Me.txt_sharereserved.HelpString = ""
        Me.txt_sharereserved.InputType = CType(ManifestKeyHolder.GetInt(144320), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_sharereserved.IsValidated = ManifestKeyHolder.GetInt(144324) <> 0
        Me.txt_sharereserved.LeaveColor = ColorProvider.GetColor()
        Me.txt_sharereserved.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_sharereserved.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_sharereserved.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_sharereserved, New System.Drawing.Point(ManifestKeyHolder.GetInt(144328), ManifestKeyHolder.GetInt(144332)))
        Me.txt_sharereserved.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_sharereserved.MandatoryField = ManifestKeyHolder.GetInt(144336) <> 0
        Me.txt_sharereserved.Max = ManifestKeyHolder.GetConstant(144340)
        Me.txt_sharereserved.Min = ManifestKeyHolder.GetConstant(144348)
        ControlNameSetter.SetName(Me.txt_sharereserved, ManifestDataHolder.GetString2(238170))
        Me.txt_sharereserved.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(144356) <> 0
        Me.txt_sharereserved.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(144360) <> 0
        Me.txt_sharereserved.Precision = CType(ManifestKeyHolder.GetInt(144364), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_sharereserved.RegularExpression = Nothing
        Me.txt_sharereserved.RegularExpressionErrorMessage = Nothing
        Me.txt_sharereserved.SearchColumnIndex = ManifestKeyHolder.GetInt(144368)
        Me.txt_sharereserved.ShowHelp = ManifestKeyHolder.GetInt(144372) <> 0
        Me.txt_sharereserved.ShowMessage = ManifestKeyHolder.GetInt(144376) <> 0
        SizeSetter.SetSize(Me.txt_sharereserved, New System.Drawing.Size(ManifestKeyHolder.GetInt(144380), ManifestKeyHolder.GetInt(144384)))
        TabIndexSetter.SetTabIndex(Me.txt_sharereserved, ManifestKeyHolder.GetInt(144388))
        TextBoxAlignSetter.SetTextAlign(Me.txt_sharereserved, CType(ManifestKeyHolder.GetInt(144392), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_amtofshare
        '
        Me.txt_amtofshare.AutoFormat = CType(ManifestKeyHolder.GetInt(144396), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_amtofshare, ColorProvider.GetColor())
        Me.txt_amtofshare.Backcolor1 = ColorProvider.GetColor()
        Me.txt_amtofshare.ConnectToListView = ManifestKeyHolder.GetInt(144400) <> 0
        Me.txt_amtofshare.CustomInputTypeString = Nothing
        Me.txt_amtofshare.EnterColor = ColorProvider.GetColor()
        Me.txt_amtofshare.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_amtofshare.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_amtofshare, ForeColorProvider.GetColor())
        Me.txt_amtofshare.HelpString = ""
        Me.txt_amtofshare.InputType = CType(ManifestKeyHolder.GetInt(144404), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_amtofshare.IsValidated = ManifestKeyHolder.GetInt(144408) <> 0
        Me.txt_amtofshare.LeaveColor = ColorProvider.GetColor()
        Me.txt_amtofshare.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_amtofshare.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_amtofshare.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_amtofshare, New System.Drawing.Point(ManifestKeyHolder.GetInt(144412), ManifestKeyHolder.GetInt(144416)))
        Me.txt_amtofshare.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_amtofshare.MandatoryField = ManifestKeyHolder.GetInt(144420) <> 0
        Me.txt_amtofshare.Max = ManifestKeyHolder.GetConstant(144424)
        Me.txt_amtofshare.Min = ManifestKeyHolder.GetConstant(144432)
        ControlNameSetter.SetName(Me.txt_amtofshare, ManifestDataHolder.GetString2(238205))
        Me.txt_amtofshare.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(144440) <> 0
        Me.txt_amtofshare.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(144444) <> 0
        Me.txt_amtofshare.Precision = CType(ManifestKeyHolder.GetInt(144448), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_amtofshare.RegularExpression = Nothing
        Me.txt_amtofshare.RegularExpressionErrorMessage = Nothing
        Me.txt_amtofshare.SearchColumnIndex = ManifestKeyHolder.GetInt(144452)
        Me.txt_amtofshare.ShowHelp = ManifestKeyHolder.GetInt(144456) <> 0
        Me.txt_amtofshare.ShowMessage = ManifestKeyHolder.GetInt(144460) <> 0
        SizeSetter.SetSize(Me.txt_amtofshare, New System.Drawing.Size(ManifestKeyHolder.GetInt(144464), ManifestKeyHolder.GetInt(144468)))
        TabIndexSetter.SetTabIndex(Me.txt_amtofshare, ManifestKeyHolder.GetInt(144472))
        TextBoxAlignSetter.SetTextAlign(Me.txt_amtofshare, CType(ManifestKeyHolder.GetInt(144476), System.Windows.Forms.HorizontalAlignment))
        '
        'Label22
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label22, ManifestKeyHolder.GetInt(144480) <> 0)
        FontSetter.SetFont(Me.Label22, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144484), CType(ManifestKeyHolder.GetInt(144488), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144492), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144496))))
        BackColorSetter2.SetColor(Me.Label22, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label22, New System.Drawing.Point(ManifestKeyHolder.GetInt(144500), ManifestKeyHolder.GetInt(144504)))
        ControlNameSetter.SetName(Me.Label22, ManifestDataHolder.GetString2(41272))
        SizeSetter.SetSize(Me.Label22, New System.Drawing.Size(ManifestKeyHolder.GetInt(144508), ManifestKeyHolder.GetInt(144512)))
        TabIndexSetter.SetTabIndex(Me.Label22, ManifestKeyHolder.GetInt(144516))
        LabelTextSetter.SetText(Me.Label22, ManifestDataHolder.GetString2(238234))
        '
        'Label21
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label21, ManifestKeyHolder.GetInt(144520) <> 0)
        FontSetter.SetFont(Me.Label21, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144524), CType(ManifestKeyHolder.GetInt(144528), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144532), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144536))))
        BackColorSetter2.SetColor(Me.Label21, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label21, New System.Drawing.Point(ManifestKeyHolder.GetInt(144540), ManifestKeyHolder.GetInt(144544)))
        ControlNameSetter.SetName(Me.Label21, ManifestDataHolder.GetString2(41257))
        SizeSetter.SetSize(Me.Label21, New System.Drawing.Size(ManifestKeyHolder.GetInt(144548), ManifestKeyHolder.GetInt(144552)))
        TabIndexSetter.SetTabIndex(Me.Label21, ManifestKeyHolder.GetInt(144556))
        LabelTextSetter.SetText(Me.Label21, ManifestDataHolder.GetString2(238259))
        '
        'txt_despofshare
        '
        Me.txt_despofshare.AutoFormat = CType(ManifestKeyHolder.GetInt(144560), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_despofshare, ColorProvider.GetColor())
        Me.txt_despofshare.Backcolor1 = ColorProvider.GetColor()
        Me.txt_despofshare.ConnectToListView = ManifestKeyHolder.GetInt(144564) <> 0
        Me.txt_despofshare.CustomInputTypeString = Nothing
        Me.txt_despofshare.EnterColor = ColorProvider.GetColor()
        Me.txt_despofshare.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_despofshare.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_despofshare, ForeColorProvider.GetColor())
        Me.txt_despofshare.HelpString = ""
        Me.txt_despofshare.InputType = CType(ManifestKeyHolder.GetInt(144568), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_despofshare.IsValidated = ManifestKeyHolder.GetInt(144572) <> 0
        Me.txt_despofshare.LeaveColor = ColorProvider.GetColor()
        Me.txt_despofshare.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_despofshare.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_despofshare.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_despofshare, New System.Drawing.Point(ManifestKeyHolder.GetInt(144576), ManifestKeyHolder.GetInt(144580)))
        Me.txt_despofshare.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_despofshare.MandatoryField = ManifestKeyHolder.GetInt(144584) <> 0
        Me.txt_despofshare.Max = ManifestKeyHolder.GetConstant(144588)
        Me.txt_despofshare.Min = ManifestKeyHolder.GetConstant(144596)
        MultilineSetter.SetMultiline(Me.txt_despofshare, ManifestKeyHolder.GetInt(144604) <> 0)
        ControlNameSetter.SetName(Me.txt_despofshare, ManifestDataHolder.GetString2(238274))
        Me.txt_despofshare.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(144608) <> 0
        Me.txt_despofshare.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(144612) <> 0
        Me.txt_despofshare.Precision = CType(ManifestKeyHolder.GetInt(144616), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_despofshare.RegularExpression = Nothing
        Me.txt_despofshare.RegularExpressionErrorMessage = Nothing
        Me.txt_despofshare.SearchColumnIndex = ManifestKeyHolder.GetInt(144620)
        Me.txt_despofshare.ShowHelp = ManifestKeyHolder.GetInt(144624) <> 0
        Me.txt_despofshare.ShowMessage = ManifestKeyHolder.GetInt(144628) <> 0
        SizeSetter.SetSize(Me.txt_despofshare, New System.Drawing.Size(ManifestKeyHolder.GetInt(144632), ManifestKeyHolder.GetInt(144636)))
        TabIndexSetter.SetTabIndex(Me.txt_despofshare, ManifestKeyHolder.GetInt(144640))
        '
        'Label17
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label17, ManifestKeyHolder.GetInt(144644) <> 0)
        FontSetter.SetFont(Me.Label17, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144648), CType(ManifestKeyHolder.GetInt(144652), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144656), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144660))))
        BackColorSetter2.SetColor(Me.Label17, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label17, New System.Drawing.Point(ManifestKeyHolder.GetInt(144664), ManifestKeyHolder.GetInt(144668)))
        ControlNameSetter.SetName(Me.Label17, ManifestDataHolder.GetString2(41047))
        SizeSetter.SetSize(Me.Label17, New System.Drawing.Size(ManifestKeyHolder.GetInt(144672), ManifestKeyHolder.GetInt(144676)))
        TabIndexSetter.SetTabIndex(Me.Label17, ManifestKeyHolder.GetInt(144680))
        LabelTextSetter.SetText(Me.Label17, ManifestDataHolder.GetString2(238305))
        '
        'lbl_paidupshares
        '
        FontSetter.SetFont(Me.lbl_paidupshares, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144684), CType(ManifestKeyHolder.GetInt(144688), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144692), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144696))))
        BackColorSetter2.SetColor(Me.lbl_paidupshares, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.lbl_paidupshares, New System.Drawing.Point(ManifestKeyHolder.GetInt(144700), ManifestKeyHolder.GetInt(144704)))
        ControlNameSetter.SetName(Me.lbl_paidupshares, ManifestDataHolder.GetString2(238322))
        SizeSetter.SetSize(Me.lbl_paidupshares, New System.Drawing.Size(ManifestKeyHolder.GetInt(144708), ManifestKeyHolder.GetInt(144712)))
        TabIndexSetter.SetTabIndex(Me.lbl_paidupshares, ManifestKeyHolder.GetInt(144716))
        LabelTextSetter.SetText(Me.lbl_paidupshares, ManifestDataHolder.GetString2(6934))
        LabelAlignmentHelper.SetTextAlign(Me.lbl_paidupshares, CType(ManifestKeyHolder.GetInt(144720), System.Drawing.ContentAlignment))
        '
        'txt_CallsUnpaidbyofficer
        '
        Me.txt_CallsUnpaidbyofficer.AutoFormat = CType(ManifestKeyHolder.GetInt(144724), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_CallsUnpaidbyofficer, ColorProvider.GetColor())
        Me.txt_CallsUnpaidbyofficer.Backcolor1 = ColorProvider.GetColor()
        Me.txt_CallsUnpaidbyofficer.ConnectToListView = ManifestKeyHolder.GetInt(144728) <> 0
        Me.txt_CallsUnpaidbyofficer.CustomInputTypeString = Nothing
        Me.txt_CallsUnpaidbyofficer.EnterColor = ColorProvider.GetColor()
        Me.txt_CallsUnpaidbyofficer.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_CallsUnpaidbyofficer.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_CallsUnpaidbyofficer, ForeColorProvider.GetColor())
        Me.txt_CallsUnpaidbyofficer.HelpString = ""
        Me.txt_CallsUnpaidbyofficer.InputType = CType(ManifestKeyHolder.GetInt(144732), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_CallsUnpaidbyofficer.IsValidated = ManifestKeyHolder.GetInt(144736) <> 0
        Me.txt_CallsUnpaidbyofficer.LeaveColor = ColorProvider.GetColor()
        Me.txt_CallsUnpaidbyofficer.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_CallsUnpaidbyofficer.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_CallsUnpaidbyofficer.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_CallsUnpaidbyofficer, New System.Drawing.Point(ManifestKeyHolder.GetInt(144740), ManifestKeyHolder.GetInt(144744)))
        Me.txt_CallsUnpaidbyofficer.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_CallsUnpaidbyofficer.MandatoryField = ManifestKeyHolder.GetInt(144748) <> 0
        Me.txt_CallsUnpaidbyofficer.Max = ManifestKeyHolder.GetConstant(144752)
        Me.txt_CallsUnpaidbyofficer.Min = ManifestKeyHolder.GetConstant(144760)
        ControlNameSetter.SetName(Me.txt_CallsUnpaidbyofficer, ManifestDataHolder.GetString2(238355))
        Me.txt_CallsUnpaidbyofficer.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(144768) <> 0
        Me.txt_CallsUnpaidbyofficer.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(144772) <> 0
        Me.txt_CallsUnpaidbyofficer.Precision = CType(ManifestKeyHolder.GetInt(144776), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_CallsUnpaidbyofficer.RegularExpression = Nothing
        Me.txt_CallsUnpaidbyofficer.RegularExpressionErrorMessage = Nothing
        Me.txt_CallsUnpaidbyofficer.SearchColumnIndex = ManifestKeyHolder.GetInt(144780)
        Me.txt_CallsUnpaidbyofficer.ShowHelp = ManifestKeyHolder.GetInt(144784) <> 0
        Me.txt_CallsUnpaidbyofficer.ShowMessage = ManifestKeyHolder.GetInt(144788) <> 0
        SizeSetter.SetSize(Me.txt_CallsUnpaidbyofficer, New System.Drawing.Size(ManifestKeyHolder.GetInt(144792), ManifestKeyHolder.GetInt(144796)))
        TabIndexSetter.SetTabIndex(Me.txt_CallsUnpaidbyofficer, ManifestKeyHolder.GetInt(144800))
        PickerTagSetter.SetTag(Me.txt_CallsUnpaidbyofficer, ManifestDataHolder.GetString2(238404))
        TextBoxAlignSetter.SetTextAlign(Me.txt_CallsUnpaidbyofficer, CType(ManifestKeyHolder.GetInt(144804), System.Windows.Forms.HorizontalAlignment))
        '
        'Label30
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label30, ManifestKeyHolder.GetInt(144808) <> 0)
        FontSetter.SetFont(Me.Label30, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144812), CType(ManifestKeyHolder.GetInt(144816), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144820), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144824))))
        BackColorSetter2.SetColor(Me.Label30, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label30, New System.Drawing.Point(ManifestKeyHolder.GetInt(144828), ManifestKeyHolder.GetInt(144832)))
        ControlNameSetter.SetName(Me.Label30, ManifestDataHolder.GetString2(40316))
        SizeSetter.SetSize(Me.Label30, New System.Drawing.Size(ManifestKeyHolder.GetInt(144836), ManifestKeyHolder.GetInt(144840)))
        TabIndexSetter.SetTabIndex(Me.Label30, ManifestKeyHolder.GetInt(144844))
        LabelTextSetter.SetText(Me.Label30, ManifestDataHolder.GetString2(238447))
        '
        'Label29
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label29, ManifestKeyHolder.GetInt(144848) <> 0)
        FontSetter.SetFont(Me.Label29, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144852), CType(ManifestKeyHolder.GetInt(144856), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144860), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144864))))
        BackColorSetter2.SetColor(Me.Label29, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label29, New System.Drawing.Point(ManifestKeyHolder.GetInt(144868), ManifestKeyHolder.GetInt(144872)))
        ControlNameSetter.SetName(Me.Label29, ManifestDataHolder.GetString2(40912))
        SizeSetter.SetSize(Me.Label29, New System.Drawing.Size(ManifestKeyHolder.GetInt(144876), ManifestKeyHolder.GetInt(144880)))
        TabIndexSetter.SetTabIndex(Me.Label29, ManifestKeyHolder.GetInt(144884))
        LabelTextSetter.SetText(Me.Label29, ManifestDataHolder.GetString2(3022))
        '
        'GroupBox3
        '
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.txt_aggnumofbonusshare)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.Label28)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.txt_detailsofpref)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.Label27)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.txt_aggrnumofsharebouhtup)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.txt_termsofsecurity)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.txt_rightprefandrestriction)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.Label18)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.txt_aggnumoffullypaid)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.Label19)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.txt_orgpaidup)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.Label23)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.Label24)
        ControlAdder.AddControl(ControlsAccessor.GetControls(Me.GroupBox3), Me.Label25)
        FontSetter.SetFont(Me.GroupBox3, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(144888), CType(ManifestKeyHolder.GetInt(144892), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(144896), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(144900))))
        LocationSetter.SetLocation(Me.GroupBox3, New System.Drawing.Point(ManifestKeyHolder.GetInt(144904), ManifestKeyHolder.GetInt(144908)))
        ControlNameSetter.SetName(Me.GroupBox3, ManifestDataHolder.GetString2(89582))
        SizeSetter.SetSize(Me.GroupBox3, New System.Drawing.Size(ManifestKeyHolder.GetInt(144912), ManifestKeyHolder.GetInt(144916)))
        TabIndexSetter.SetTabIndex(Me.GroupBox3, ManifestKeyHolder.GetInt(144920))
        TabStopSetter.SetTabStop(Me.GroupBox3, ManifestKeyHolder.GetInt(144924) <> 0)
        '
        'txt_aggnumofbonusshare
        '
        Me.txt_aggnumofbonusshare.AutoFormat = CType(ManifestKeyHolder.GetInt(144928), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_aggnumofbonusshare, ColorProvider.GetColor())
        Me.txt_aggnumofbonusshare.Backcolor1 = ColorProvider.GetColor()
        Me.txt_aggnumofbonusshare.ConnectToListView = ManifestKeyHolder.GetInt(144932) <> 0
        Me.txt_aggnumofbonusshare.CustomInputTypeString = Nothing
        Me.txt_aggnumofbonusshare.EnterColor = ColorProvider.GetColor()
        Me.txt_aggnumofbonusshare.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_aggnumofbonusshare.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_aggnumofbonusshare, ForeColorProvider.GetColor())
        Me.txt_aggnumofbonusshare.HelpString = ""
        Me.txt_aggnumofbonusshare.InputType = CType(ManifestKeyHolder.GetInt(144936), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_aggnumofbonusshare.IsValidated = ManifestKeyHolder.GetInt(144940) <> 0
        Me.txt_aggnumofbonusshare.LeaveColor = ColorProvider.GetColor()
        Me.txt_aggnumofbonusshare.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_aggnumofbonusshare.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_aggnumofbonusshare.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_aggnumofbonusshare, New System.Drawing.Point(ManifestKeyHolder.GetInt(144944), ManifestKeyHolder.GetInt(144948)))
        Me.txt_aggnumofbonusshare.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_aggnumofbonusshare.MandatoryField = ManifestKeyHolder.GetInt(144952) <> 0
        Me.txt_aggnumofbonusshare.Max = ManifestKeyHolder.GetConstant(144956)
        Me.txt_aggnumofbonusshare.Min = ManifestKeyHolder.GetConstant(144964)
        ControlNameSetter.SetName(Me.txt_aggnumofbonusshare, ManifestDataHolder.GetString2(238494))
        Me.txt_aggnumofbonusshare.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(144972) <> 0
        Me.txt_aggnumofbonusshare.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(144976) <> 0
        Me.txt_aggnumofbonusshare.Precision = CType(ManifestKeyHolder.GetInt(144980), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_aggnumofbonusshare.RegularExpression = Nothing
        Me.txt_aggnumofbonusshare.RegularExpressionErrorMessage = Nothing
        Me.txt_aggnumofbonusshare.SearchColumnIndex = ManifestKeyHolder.GetInt(144984)
        Me.txt_aggnumofbonusshare.ShowHelp = ManifestKeyHolder.GetInt(144988) <> 0
        Me.txt_aggnumofbonusshare.ShowMessage = ManifestKeyHolder.GetInt(144992) <> 0
        SizeSetter.SetSize(Me.txt_aggnumofbonusshare, New System.Drawing.Size(ManifestKeyHolder.GetInt(144996), ManifestKeyHolder.GetInt(145000)))
        TabIndexSetter.SetTabIndex(Me.txt_aggnumofbonusshare, ManifestKeyHolder.GetInt(145004))
        TextBoxAlignSetter.SetTextAlign(Me.txt_aggnumofbonusshare, CType(ManifestKeyHolder.GetInt(145008), System.Windows.Forms.HorizontalAlignment))
        '
        'Label28
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label28, ManifestKeyHolder.GetInt(145012) <> 0)
        FontSetter.SetFont(Me.Label28, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(145016), CType(ManifestKeyHolder.GetInt(145020), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(145024), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(145028))))
        BackColorSetter2.SetColor(Me.Label28, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label28, New System.Drawing.Point(ManifestKeyHolder.GetInt(145032), ManifestKeyHolder.GetInt(145036)))
        ControlNameSetter.SetName(Me.Label28, ManifestDataHolder.GetString2(40656))
        SizeSetter.SetSize(Me.Label28, New System.Drawing.Size(ManifestKeyHolder.GetInt(145040), ManifestKeyHolder.GetInt(145044)))
        TabIndexSetter.SetTabIndex(Me.Label28, ManifestKeyHolder.GetInt(145048))
        LabelTextSetter.SetText(Me.Label28, ManifestDataHolder.GetString2(238539))
        '
        'txt_detailsofpref
        '
        Me.txt_detailsofpref.AutoFormat = CType(ManifestKeyHolder.GetInt(145052), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_detailsofpref, ColorProvider.GetColor())
        Me.txt_detailsofpref.Backcolor1 = ColorProvider.GetColor()
        Me.txt_detailsofpref.ConnectToListView = ManifestKeyHolder.GetInt(145056) <> 0
        Me.txt_detailsofpref.CustomInputTypeString = Nothing
        Me.txt_detailsofpref.EnterColor = ColorProvider.GetColor()
        Me.txt_detailsofpref.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_detailsofpref.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_detailsofpref, ForeColorProvider.GetColor())
        Me.txt_detailsofpref.HelpString = ""
        Me.txt_detailsofpref.InputType = CType(ManifestKeyHolder.GetInt(145060), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_detailsofpref.IsValidated = ManifestKeyHolder.GetInt(145064) <> 0
        Me.txt_detailsofpref.LeaveColor = ColorProvider.GetColor()
        Me.txt_detailsofpref.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_detailsofpref.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_detailsofpref.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_detailsofpref, New System.Drawing.Point(ManifestKeyHolder.GetInt(145068), ManifestKeyHolder.GetInt(145072)))
        Me.txt_detailsofpref.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_detailsofpref.MandatoryField = ManifestKeyHolder.GetInt(145076) <> 0
        Me.txt_detailsofpref.Max = ManifestKeyHolder.GetConstant(145080)
        Me.txt_detailsofpref.Min = ManifestKeyHolder.GetConstant(145088)
        MultilineSetter.SetMultiline(Me.txt_detailsofpref, ManifestKeyHolder.GetInt(145096) <> 0)
        ControlNameSetter.SetName(Me.txt_detailsofpref, ManifestDataHolder.GetString2(238608))
        Me.txt_detailsofpref.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(145100) <> 0
        Me.txt_detailsofpref.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(145104) <> 0
        Me.txt_detailsofpref.Precision = CType(ManifestKeyHolder.GetInt(145108), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_detailsofpref.RegularExpression = Nothing
        Me.txt_detailsofpref.RegularExpressionErrorMessage = Nothing
        Me.txt_detailsofpref.SearchColumnIndex = ManifestKeyHolder.GetInt(145112)
        Me.txt_detailsofpref.ShowHelp = ManifestKeyHolder.GetInt(145116) <> 0
        Me.txt_detailsofpref.ShowMessage = ManifestKeyHolder.GetInt(145120) <> 0
        SizeSetter.SetSize(Me.txt_detailsofpref, New System.Drawing.Size(ManifestKeyHolder.GetInt(145124), ManifestKeyHolder.GetInt(145128)))
        TabIndexSetter.SetTabIndex(Me.txt_detailsofpref, ManifestKeyHolder.GetInt(145132))
        '
        'Label27
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label27, ManifestKeyHolder.GetInt(145136) <> 0)
        FontSetter.SetFont(Me.Label27, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(145140), CType(ManifestKeyHolder.GetInt(145144), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(145148), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(145152))))
        BackColorSetter2.SetColor(Me.Label27, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label27, New System.Drawing.Point(ManifestKeyHolder.GetInt(145156), ManifestKeyHolder.GetInt(145160)))
        ControlNameSetter.SetName(Me.Label27, ManifestDataHolder.GetString2(40722))
        SizeSetter.SetSize(Me.Label27, New System.Drawing.Size(ManifestKeyHolder.GetInt(145164), ManifestKeyHolder.GetInt(145168)))
        TabIndexSetter.SetTabIndex(Me.Label27, ManifestKeyHolder.GetInt(145172))
        LabelTextSetter.SetText(Me.Label27, ManifestDataHolder.GetString2(238643))
        '
        'txt_aggrnumofsharebouhtup
        '
        Me.txt_aggrnumofsharebouhtup.AutoFormat = CType(ManifestKeyHolder.GetInt(145176), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_aggrnumofsharebouhtup, ColorProvider.GetColor())
        Me.txt_aggrnumofsharebouhtup.Backcolor1 = ColorProvider.GetColor()
        Me.txt_aggrnumofsharebouhtup.ConnectToListView = ManifestKeyHolder.GetInt(145180) <> 0
        Me.txt_aggrnumofsharebouhtup.CustomInputTypeString = Nothing
        Me.txt_aggrnumofsharebouhtup.EnterColor = ColorProvider.GetColor()
        Me.txt_aggrnumofsharebouhtup.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_aggrnumofsharebouhtup.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_aggrnumofsharebouhtup, ForeColorProvider.GetColor())
        Me.txt_aggrnumofsharebouhtup.HelpString = ""
        Me.txt_aggrnumofsharebouhtup.InputType = CType(ManifestKeyHolder.GetInt(145184), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_aggrnumofsharebouhtup.IsValidated = ManifestKeyHolder.GetInt(145188) <> 0
        Me.txt_aggrnumofsharebouhtup.LeaveColor = ColorProvider.GetColor()
        Me.txt_aggrnumofsharebouhtup.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_aggrnumofsharebouhtup.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_aggrnumofsharebouhtup.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_aggrnumofsharebouhtup, New System.Drawing.Point(ManifestKeyHolder.GetInt(145192), ManifestKeyHolder.GetInt(145196)))
        Me.txt_aggrnumofsharebouhtup.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_aggrnumofsharebouhtup.MandatoryField = ManifestKeyHolder.GetInt(145200) <> 0
        Me.txt_aggrnumofsharebouhtup.Max = ManifestKeyHolder.GetConstant(145204)
        Me.txt_aggrnumofsharebouhtup.Min = ManifestKeyHolder.GetConstant(145212)
        ControlNameSetter.SetName(Me.txt_aggrnumofsharebouhtup, ManifestDataHolder.GetString2(238833))
        Me.txt_aggrnumofsharebouhtup.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(145220) <> 0
        Me.txt_aggrnumofsharebouhtup.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(145224) <> 0
        Me.txt_aggrnumofsharebouhtup.Precision = CType(ManifestKeyHolder.GetInt(145228), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_aggrnumofsharebouhtup.RegularExpression = Nothing
        Me.txt_aggrnumofsharebouhtup.RegularExpressionErrorMessage = Nothing
        Me.txt_aggrnumofsharebouhtup.SearchColumnIndex = ManifestKeyHolder.GetInt(145232)
        Me.txt_aggrnumofsharebouhtup.ShowHelp = ManifestKeyHolder.GetInt(145236) <> 0
        Me.txt_aggrnumofsharebouhtup.ShowMessage = ManifestKeyHolder.GetInt(145240) <> 0
        SizeSetter.SetSize(Me.txt_aggrnumofsharebouhtup, New System.Drawing.Size(ManifestKeyHolder.GetInt(145244), ManifestKeyHolder.GetInt(145248)))
        TabIndexSetter.SetTabIndex(Me.txt_aggrnumofsharebouhtup, ManifestKeyHolder.GetInt(145252))
        TextBoxAlignSetter.SetTextAlign(Me.txt_aggrnumofsharebouhtup, CType(ManifestKeyHolder.GetInt(145256), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_termsofsecurity
        '
        Me.txt_termsofsecurity.AutoFormat = CType(ManifestKeyHolder.GetInt(145260), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_termsofsecurity, ColorProvider.GetColor())
        Me.txt_termsofsecurity.Backcolor1 = ColorProvider.GetColor()
        Me.txt_termsofsecurity.ConnectToListView = ManifestKeyHolder.GetInt(145264) <> 0
        Me.txt_termsofsecurity.CustomInputTypeString = Nothing
        Me.txt_termsofsecurity.EnterColor = ColorProvider.GetColor()
        Me.txt_termsofsecurity.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_termsofsecurity.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_termsofsecurity, ForeColorProvider.GetColor())
        Me.txt_termsofsecurity.HelpString = ""
        Me.txt_termsofsecurity.InputType = CType(ManifestKeyHolder.GetInt(145268), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_termsofsecurity.IsValidated = ManifestKeyHolder.GetInt(145272) <> 0
        Me.txt_termsofsecurity.LeaveColor = ColorProvider.GetColor()
        Me.txt_termsofsecurity.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_termsofsecurity.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_termsofsecurity.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_termsofsecurity, New System.Drawing.Point(ManifestKeyHolder.GetInt(145276), ManifestKeyHolder.GetInt(145280)))
        Me.txt_termsofsecurity.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_termsofsecurity.MandatoryField = ManifestKeyHolder.GetInt(145284) <> 0
        Me.txt_termsofsecurity.Max = ManifestKeyHolder.GetConstant(145288)
        Me.txt_termsofsecurity.Min = ManifestKeyHolder.GetConstant(145296)
        MultilineSetter.SetMultiline(Me.txt_termsofsecurity, ManifestKeyHolder.GetInt(145304) <> 0)
        ControlNameSetter.SetName(Me.txt_termsofsecurity, ManifestDataHolder.GetString2(238884))
        Me.txt_termsofsecurity.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(145308) <> 0
        Me.txt_termsofsecurity.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(145312) <> 0
        Me.txt_termsofsecurity.Precision = CType(ManifestKeyHolder.GetInt(145316), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_termsofsecurity.RegularExpression = Nothing
        Me.txt_termsofsecurity.RegularExpressionErrorMessage = Nothing
        Me.txt_termsofsecurity.SearchColumnIndex = ManifestKeyHolder.GetInt(145320)
        Me.txt_termsofsecurity.ShowHelp = ManifestKeyHolder.GetInt(145324) <> 0
        Me.txt_termsofsecurity.ShowMessage = ManifestKeyHolder.GetInt(145328) <> 0
        SizeSetter.SetSize(Me.txt_termsofsecurity, New System.Drawing.Size(ManifestKeyHolder.GetInt(145332), ManifestKeyHolder.GetInt(145336)))
        TabIndexSetter.SetTabIndex(Me.txt_termsofsecurity, ManifestKeyHolder.GetInt(145340))
        '
        'txt_rightprefandrestriction
        '
        Me.txt_rightprefandrestriction.AutoFormat = CType(ManifestKeyHolder.GetInt(145344), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_rightprefandrestriction, ColorProvider.GetColor())
        Me.txt_rightprefandrestriction.Backcolor1 = ColorProvider.GetColor()
        Me.txt_rightprefandrestriction.ConnectToListView = ManifestKeyHolder.GetInt(145348) <> 0
        Me.txt_rightprefandrestriction.CustomInputTypeString = Nothing
        Me.txt_rightprefandrestriction.EnterColor = ColorProvider.GetColor()
        Me.txt_rightprefandrestriction.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_rightprefandrestriction.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_rightprefandrestriction, ForeColorProvider.GetColor())
        Me.txt_rightprefandrestriction.HelpString = ""
        Me.txt_rightprefandrestriction.InputType = CType(ManifestKeyHolder.GetInt(145352), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_rightprefandrestriction.IsValidated = ManifestKeyHolder.GetInt(145356) <> 0
        Me.txt_rightprefandrestriction.LeaveColor = ColorProvider.GetColor()
        Me.txt_rightprefandrestriction.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_rightprefandrestriction.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_rightprefandrestriction.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_rightprefandrestriction, New System.Drawing.Point(ManifestKeyHolder.GetInt(145360), ManifestKeyHolder.GetInt(145364)))
        Me.txt_rightprefandrestriction.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_rightprefandrestriction.MandatoryField = ManifestKeyHolder.GetInt(145368) <> 0
        Me.txt_rightprefandrestriction.Max = ManifestKeyHolder.GetConstant(145372)
        Me.txt_rightprefandrestriction.Min = ManifestKeyHolder.GetConstant(145380)
        MultilineSetter.SetMultiline(Me.txt_rightprefandrestriction, ManifestKeyHolder.GetInt(145388) <> 0)
        ControlNameSetter.SetName(Me.txt_rightprefandrestriction, ManifestDataHolder.GetString2(238923))
        Me.txt_rightprefandrestriction.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(145392) <> 0
        Me.txt_rightprefandrestriction.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(145396) <> 0
        Me.txt_rightprefandrestriction.Precision = CType(ManifestKeyHolder.GetInt(145400), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_rightprefandrestriction.RegularExpression = Nothing
        Me.txt_rightprefandrestriction.RegularExpressionErrorMessage = Nothing
        Me.txt_rightprefandrestriction.SearchColumnIndex = ManifestKeyHolder.GetInt(145404)
        Me.txt_rightprefandrestriction.ShowHelp = ManifestKeyHolder.GetInt(145408) <> 0
        Me.txt_rightprefandrestriction.ShowMessage = ManifestKeyHolder.GetInt(145412) <> 0
        SizeSetter.SetSize(Me.txt_rightprefandrestriction, New System.Drawing.Size(ManifestKeyHolder.GetInt(145416), ManifestKeyHolder.GetInt(145420)))
        TabIndexSetter.SetTabIndex(Me.txt_rightprefandrestriction, ManifestKeyHolder.GetInt(145424))
        '
        'Label18
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label18, ManifestKeyHolder.GetInt(145428) <> 0)
        FontSetter.SetFont(Me.Label18, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(145432), CType(ManifestKeyHolder.GetInt(145436), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(145440), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(145444))))
        BackColorSetter2.SetColor(Me.Label18, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label18, New System.Drawing.Point(ManifestKeyHolder.GetInt(145448), ManifestKeyHolder.GetInt(145452)))
        ControlNameSetter.SetName(Me.Label18, ManifestDataHolder.GetString2(41083))
        SizeSetter.SetSize(Me.Label18, New System.Drawing.Size(ManifestKeyHolder.GetInt(145456), ManifestKeyHolder.GetInt(145460)))
        TabIndexSetter.SetTabIndex(Me.Label18, ManifestKeyHolder.GetInt(145464))
        LabelTextSetter.SetText(Me.Label18, ManifestDataHolder.GetString2(238978))
        '
        'txt_aggnumoffullypaid
        '
        Me.txt_aggnumoffullypaid.AutoFormat = CType(ManifestKeyHolder.GetInt(145468), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_aggnumoffullypaid, ColorProvider.GetColor())
        Me.txt_aggnumoffullypaid.Backcolor1 = ColorProvider.GetColor()
        Me.txt_aggnumoffullypaid.ConnectToListView = ManifestKeyHolder.GetInt(145472) <> 0
        Me.txt_aggnumoffullypaid.CustomInputTypeString = Nothing
        Me.txt_aggnumoffullypaid.EnterColor = ColorProvider.GetColor()
        Me.txt_aggnumoffullypaid.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_aggnumoffullypaid.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_aggnumoffullypaid, ForeColorProvider.GetColor())
        Me.txt_aggnumoffullypaid.HelpString = ""
        Me.txt_aggnumoffullypaid.InputType = CType(ManifestKeyHolder.GetInt(145476), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_aggnumoffullypaid.IsValidated = ManifestKeyHolder.GetInt(145480) <> 0
        Me.txt_aggnumoffullypaid.LeaveColor = ColorProvider.GetColor()
        Me.txt_aggnumoffullypaid.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_aggnumoffullypaid.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_aggnumoffullypaid.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_aggnumoffullypaid, New System.Drawing.Point(ManifestKeyHolder.GetInt(145484), ManifestKeyHolder.GetInt(145488)))
        Me.txt_aggnumoffullypaid.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_aggnumoffullypaid.MandatoryField = ManifestKeyHolder.GetInt(145492) <> 0
        Me.txt_aggnumoffullypaid.Max = ManifestKeyHolder.GetConstant(145496)
        Me.txt_aggnumoffullypaid.Min = ManifestKeyHolder.GetConstant(145504)
        ControlNameSetter.SetName(Me.txt_aggnumoffullypaid, ManifestDataHolder.GetString2(239108))
        Me.txt_aggnumoffullypaid.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(145512) <> 0
        Me.txt_aggnumoffullypaid.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(145516) <> 0
        Me.txt_aggnumoffullypaid.Precision = CType(ManifestKeyHolder.GetInt(145520), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_aggnumoffullypaid.RegularExpression = Nothing
        Me.txt_aggnumoffullypaid.RegularExpressionErrorMessage = Nothing
        Me.txt_aggnumoffullypaid.SearchColumnIndex = ManifestKeyHolder.GetInt(145524)
        Me.txt_aggnumoffullypaid.ShowHelp = ManifestKeyHolder.GetInt(145528) <> 0
        Me.txt_aggnumoffullypaid.ShowMessage = ManifestKeyHolder.GetInt(145532) <> 0
        SizeSetter.SetSize(Me.txt_aggnumoffullypaid, New System.Drawing.Size(ManifestKeyHolder.GetInt(145536), ManifestKeyHolder.GetInt(145540)))
        TabIndexSetter.SetTabIndex(Me.txt_aggnumoffullypaid, ManifestKeyHolder.GetInt(145544))
        TextBoxAlignSetter.SetTextAlign(Me.txt_aggnumoffullypaid, CType(ManifestKeyHolder.GetInt(145548), System.Windows.Forms.HorizontalAlignment))
        '
        'Label19
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label19, ManifestKeyHolder.GetInt(145552) <> 0)
        FontSetter.SetFont(Me.Label19, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(145556), CType(ManifestKeyHolder.GetInt(145560), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(145564), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(145568))))
        BackColorSetter2.SetColor(Me.Label19, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label19, New System.Drawing.Point(ManifestKeyHolder.GetInt(145572), ManifestKeyHolder.GetInt(145576)))
        ControlNameSetter.SetName(Me.Label19, ManifestDataHolder.GetString2(41135))
        SizeSetter.SetSize(Me.Label19, New System.Drawing.Size(ManifestKeyHolder.GetInt(145580), ManifestKeyHolder.GetInt(145584)))
        TabIndexSetter.SetTabIndex(Me.Label19, ManifestKeyHolder.GetInt(145588))
        LabelTextSetter.SetText(Me.Label19, ManifestDataHolder.GetString2(239151))
        '
        'txt_orgpaidup
        '
        Me.txt_orgpaidup.AutoFormat = CType(ManifestKeyHolder.GetInt(145592), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_orgpaidup, ColorProvider.GetColor())
        Me.txt_orgpaidup.Backcolor1 = ColorProvider.GetColor()
        Me.txt_orgpaidup.ConnectToListView = ManifestKeyHolder.GetInt(145596) <> 0
        Me.txt_orgpaidup.CustomInputTypeString = Nothing
        Me.txt_orgpaidup.EnterColor = ColorProvider.GetColor()
        Me.txt_orgpaidup.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_orgpaidup.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_orgpaidup, ForeColorProvider.GetColor())
        Me.txt_orgpaidup.HelpString = ""
        Me.txt_orgpaidup.InputType = CType(ManifestKeyHolder.GetInt(145600), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_orgpaidup.IsValidated = ManifestKeyHolder.GetInt(145604) <> 0
        Me.txt_orgpaidup.LeaveColor = ColorProvider.GetColor()
        Me.txt_orgpaidup.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_orgpaidup.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_orgpaidup.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_orgpaidup, New System.Drawing.Point(ManifestKeyHolder.GetInt(145608), ManifestKeyHolder.GetInt(145612)))
        Me.txt_orgpaidup.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_orgpaidup.MandatoryField = ManifestKeyHolder.GetInt(145616) <> 0
        Me.txt_orgpaidup.Max = ManifestKeyHolder.GetConstant(145620)
        Me.txt_orgpaidup.Min = ManifestKeyHolder.GetConstant(145628)
        ControlNameSetter.SetName(Me.txt_orgpaidup, ManifestDataHolder.GetString2(239236))
        Me.txt_orgpaidup.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(145636) <> 0
        Me.txt_orgpaidup.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(145640) <> 0
        Me.txt_orgpaidup.Precision = CType(ManifestKeyHolder.GetInt(145644), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_orgpaidup.RegularExpression = Nothing
        Me.txt_orgpaidup.RegularExpressionErrorMessage = Nothing
        Me.txt_orgpaidup.SearchColumnIndex = ManifestKeyHolder.GetInt(145648)
        Me.txt_orgpaidup.ShowHelp = ManifestKeyHolder.GetInt(145652) <> 0
        Me.txt_orgpaidup.ShowMessage = ManifestKeyHolder.GetInt(145656) <> 0
        SizeSetter.SetSize(Me.txt_orgpaidup, New System.Drawing.Size(ManifestKeyHolder.GetInt(145660), ManifestKeyHolder.GetInt(145664)))
        TabIndexSetter.SetTabIndex(Me.txt_orgpaidup, ManifestKeyHolder.GetInt(145668))
        TextBoxAlignSetter.SetTextAlign(Me.txt_orgpaidup, CType(ManifestKeyHolder.GetInt(145672), System.Windows.Forms.HorizontalAlignment))
        '
        'Label23
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label23, ManifestKeyHolder.GetInt(145676) <> 0)
        FontSetter.SetFont(Me.Label23, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(145680), CType(ManifestKeyHolder.GetInt(145684), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(145688), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(145692))))
        BackColorSetter2.SetColor(Me.Label23, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label23, New System.Drawing.Point(ManifestKeyHolder.GetInt(145696), ManifestKeyHolder.GetInt(145700)))
        ControlNameSetter.SetName(Me.Label23, ManifestDataHolder.GetString2(41304))
        SizeSetter.SetSize(Me.Label23, New System.Drawing.Size(ManifestKeyHolder.GetInt(145704), ManifestKeyHolder.GetInt(145708)))
        TabIndexSetter.SetTabIndex(Me.Label23, ManifestKeyHolder.GetInt(145712))
        LabelTextSetter.SetText(Me.Label23, ManifestDataHolder.GetString2(239263))
        '
        'Label24
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label24, ManifestKeyHolder.GetInt(145716) <> 0)
        FontSetter.SetFont(Me.Label24, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(145720), CType(ManifestKeyHolder.GetInt(145724), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(145728), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(145732))))
        BackColorSetter2.SetColor(Me.Label24, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label24, New System.Drawing.Point(ManifestKeyHolder.GetInt(145736), ManifestKeyHolder.GetInt(145740)))
        ControlNameSetter.SetName(Me.Label24, ManifestDataHolder.GetString2(40556))
        SizeSetter.SetSize(Me.Label24, New System.Drawing.Size(ManifestKeyHolder.GetInt(145744), ManifestKeyHolder.GetInt(145748)))
        TabIndexSetter.SetTabIndex(Me.Label24, ManifestKeyHolder.GetInt(145752))
        LabelTextSetter.SetText(Me.Label24, ManifestDataHolder.GetString2(239322))
        '
        'Label25
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label25, ManifestKeyHolder.GetInt(145756) <> 0)
        FontSetter.SetFont(Me.Label25, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(145760), CType(ManifestKeyHolder.GetInt(145764), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(145768), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(145772))))
        BackColorSetter2.SetColor(Me.Label25, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label25, New System.Drawing.Point(ManifestKeyHolder.GetInt(145776), ManifestKeyHolder.GetInt(145780)))
        ControlNameSetter.SetName(Me.Label25, ManifestDataHolder.GetString2(40390))
        SizeSetter.SetSize(Me.Label25, New System.Drawing.Size(ManifestKeyHolder.GetInt(145784), ManifestKeyHolder.GetInt(145788)))
        TabIndexSetter.SetTabIndex(Me.Label25, ManifestKeyHolder.GetInt(145792))
        LabelTextSetter.SetText(Me.Label25, ManifestDataHolder.GetString2(239385))
        '
        'Label26
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label26, ManifestKeyHolder.GetInt(145796) <> 0)
        FontSetter.SetFont(Me.Label26, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(145800), CType(ManifestKeyHolder.GetInt(145804), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(145808), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(145812))))
        BackColorSetter2.SetColor(Me.Label26, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label26, New System.Drawing.Point(ManifestKeyHolder.GetInt(145816), ManifestKeyHolder.GetInt(145820)))
        ControlNameSetter.SetName(Me.Label26, ManifestDataHolder.GetString2(40422))
        SizeSetter.SetSize(Me.Label26, New System.Drawing.Size(ManifestKeyHolder.GetInt(145824), ManifestKeyHolder.GetInt(145828)))
        TabIndexSetter.SetTabIndex(Me.Label26, ManifestKeyHolder.GetInt(145832))
        '
        'txt_subnotpaiduptotal
        '
        Me.txt_subnotpaiduptotal.AutoFormat = CType(ManifestKeyHolder.GetInt(145836), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_subnotpaiduptotal, ColorProvider.GetColor())
        Me.txt_subnotpaiduptotal.Backcolor1 = ColorProvider.GetColor()
        Me.txt_subnotpaiduptotal.ConnectToListView = ManifestKeyHolder.GetInt(145840) <> 0
        Me.txt_subnotpaiduptotal.CustomInputTypeString = Nothing
        Me.txt_subnotpaiduptotal.EnterColor = ColorProvider.GetColor()
        Me.txt_subnotpaiduptotal.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_subnotpaiduptotal.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_subnotpaiduptotal, ForeColorProvider.GetColor())
        Me.txt_subnotpaiduptotal.HelpString = ""
        Me.txt_subnotpaiduptotal.InputType = CType(ManifestKeyHolder.GetInt(145844), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_subnotpaiduptotal.IsValidated = ManifestKeyHolder.GetInt(145848) <> 0
        Me.txt_subnotpaiduptotal.LeaveColor = ColorProvider.GetColor()
        Me.txt_subnotpaiduptotal.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_subnotpaiduptotal.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_subnotpaiduptotal.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_subnotpaiduptotal, New System.Drawing.Point(ManifestKeyHolder.GetInt(145852), ManifestKeyHolder.GetInt(145856)))
        Me.txt_subnotpaiduptotal.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_subnotpaiduptotal.MandatoryField = ManifestKeyHolder.GetInt(145860) <> 0
        Me.txt_subnotpaiduptotal.Max = ManifestKeyHolder.GetConstant(145864)
        Me.txt_subnotpaiduptotal.Min = ManifestKeyHolder.GetConstant(145872)
        ControlNameSetter.SetName(Me.txt_subnotpaiduptotal, ManifestDataHolder.GetString2(239533))
        Me.txt_subnotpaiduptotal.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(145880) <> 0
        Me.txt_subnotpaiduptotal.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(145884) <> 0
        Me.txt_subnotpaiduptotal.Precision = CType(ManifestKeyHolder.GetInt(145888), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_subnotpaiduptotal.RegularExpression = Nothing
        Me.txt_subnotpaiduptotal.RegularExpressionErrorMessage = Nothing
        Me.txt_subnotpaiduptotal.SearchColumnIndex = ManifestKeyHolder.GetInt(145892)
        Me.txt_subnotpaiduptotal.ShowHelp = ManifestKeyHolder.GetInt(145896) <> 0
        Me.txt_subnotpaiduptotal.ShowMessage = ManifestKeyHolder.GetInt(145900) <> 0
        SizeSetter.SetSize(Me.txt_subnotpaiduptotal, New System.Drawing.Size(ManifestKeyHolder.GetInt(145904), ManifestKeyHolder.GetInt(145908)))
        TabIndexSetter.SetTabIndex(Me.txt_subnotpaiduptotal, ManifestKeyHolder.GetInt(145912))
        PickerTagSetter.SetTag(Me.txt_subnotpaiduptotal, ManifestDataHolder.GetString2(239576))
        TextBoxAlignSetter.SetTextAlign(Me.txt_subnotpaiduptotal, CType(ManifestKeyHolder.GetInt(145916), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_subnotpaidupnominal
        '
        Me.txt_subnotpaidupnominal.AutoFormat = CType(ManifestKeyHolder.GetInt(145920), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_subnotpaidupnominal, ColorProvider.GetColor())
        Me.txt_subnotpaidupnominal.Backcolor1 = ColorProvider.GetColor()
        Me.txt_subnotpaidupnominal.ConnectToListView = ManifestKeyHolder.GetInt(145924) <> 0
        Me.txt_subnotpaidupnominal.CustomInputTypeString = Nothing
        Me.txt_subnotpaidupnominal.EnterColor = ColorProvider.GetColor()
        Me.txt_subnotpaidupnominal.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_subnotpaidupnominal.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_subnotpaidupnominal, ForeColorProvider.GetColor())
        Me.txt_subnotpaidupnominal.HelpString = ""
        Me.txt_subnotpaidupnominal.InputType = CType(ManifestKeyHolder.GetInt(145928), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_subnotpaidupnominal.IsValidated = ManifestKeyHolder.GetInt(145932) <> 0
        Me.txt_subnotpaidupnominal.LeaveColor = ColorProvider.GetColor()
        Me.txt_subnotpaidupnominal.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_subnotpaidupnominal.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_subnotpaidupnominal.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_subnotpaidupnominal, New System.Drawing.Point(ManifestKeyHolder.GetInt(145936), ManifestKeyHolder.GetInt(145940)))
        Me.txt_subnotpaidupnominal.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_subnotpaidupnominal.MandatoryField = ManifestKeyHolder.GetInt(145944) <> 0
        Me.txt_subnotpaidupnominal.Max = ManifestKeyHolder.GetConstant(145948)
        Me.txt_subnotpaidupnominal.Min = ManifestKeyHolder.GetConstant(145956)
        ControlNameSetter.SetName(Me.txt_subnotpaidupnominal, ManifestDataHolder.GetString2(239653))
        Me.txt_subnotpaidupnominal.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(145964) <> 0
        Me.txt_subnotpaidupnominal.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(145968) <> 0
        Me.txt_subnotpaidupnominal.Precision = CType(ManifestKeyHolder.GetInt(145972), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_subnotpaidupnominal.RegularExpression = Nothing
        Me.txt_subnotpaidupnominal.RegularExpressionErrorMessage = Nothing
        Me.txt_subnotpaidupnominal.SearchColumnIndex = ManifestKeyHolder.GetInt(145976)
        Me.txt_subnotpaidupnominal.ShowHelp = ManifestKeyHolder.GetInt(145980) <> 0
        Me.txt_subnotpaidupnominal.ShowMessage = ManifestKeyHolder.GetInt(145984) <> 0
        SizeSetter.SetSize(Me.txt_subnotpaidupnominal, New System.Drawing.Size(ManifestKeyHolder.GetInt(145988), ManifestKeyHolder.GetInt(145992)))
        TabIndexSetter.SetTabIndex(Me.txt_subnotpaidupnominal, ManifestKeyHolder.GetInt(145996))
        PickerTagSetter.SetTag(Me.txt_subnotpaidupnominal, ManifestDataHolder.GetString2(239700))
        TextBoxAlignSetter.SetTextAlign(Me.txt_subnotpaidupnominal, CType(ManifestKeyHolder.GetInt(146000), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_subnotpaidupShareNum
        '
        Me.txt_subnotpaidupShareNum.AutoFormat = CType(ManifestKeyHolder.GetInt(146004), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_subnotpaidupShareNum, ColorProvider.GetColor())
        Me.txt_subnotpaidupShareNum.Backcolor1 = ColorProvider.GetColor()
        Me.txt_subnotpaidupShareNum.ConnectToListView = ManifestKeyHolder.GetInt(146008) <> 0
        Me.txt_subnotpaidupShareNum.CustomInputTypeString = Nothing
        Me.txt_subnotpaidupShareNum.EnterColor = ColorProvider.GetColor()
        Me.txt_subnotpaidupShareNum.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_subnotpaidupShareNum.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_subnotpaidupShareNum, ForeColorProvider.GetColor())
        Me.txt_subnotpaidupShareNum.HelpString = ""
        Me.txt_subnotpaidupShareNum.InputType = CType(ManifestKeyHolder.GetInt(146012), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_subnotpaidupShareNum.IsValidated = ManifestKeyHolder.GetInt(146016) <> 0
        Me.txt_subnotpaidupShareNum.LeaveColor = ColorProvider.GetColor()
        Me.txt_subnotpaidupShareNum.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_subnotpaidupShareNum.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_subnotpaidupShareNum.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_subnotpaidupShareNum, New System.Drawing.Point(ManifestKeyHolder.GetInt(146020), ManifestKeyHolder.GetInt(146024)))
        Me.txt_subnotpaidupShareNum.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_subnotpaidupShareNum.MandatoryField = ManifestKeyHolder.GetInt(146028) <> 0
        Me.txt_subnotpaidupShareNum.Max = ManifestKeyHolder.GetConstant(146032)
        Me.txt_subnotpaidupShareNum.Min = ManifestKeyHolder.GetConstant(146040)
        ControlNameSetter.SetName(Me.txt_subnotpaidupShareNum, ManifestDataHolder.GetString2(239741))
        Me.txt_subnotpaidupShareNum.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(146048) <> 0
        Me.txt_subnotpaidupShareNum.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(146052) <> 0
        Me.txt_subnotpaidupShareNum.Precision = CType(ManifestKeyHolder.GetInt(146056), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_subnotpaidupShareNum.RegularExpression = Nothing
        Me.txt_subnotpaidupShareNum.RegularExpressionErrorMessage = Nothing
        Me.txt_subnotpaidupShareNum.SearchColumnIndex = ManifestKeyHolder.GetInt(146060)
        Me.txt_subnotpaidupShareNum.ShowHelp = ManifestKeyHolder.GetInt(146064) <> 0
        Me.txt_subnotpaidupShareNum.ShowMessage = ManifestKeyHolder.GetInt(146068) <> 0
        SizeSetter.SetSize(Me.txt_subnotpaidupShareNum, New System.Drawing.Size(ManifestKeyHolder.GetInt(146072), ManifestKeyHolder.GetInt(146076)))
        TabIndexSetter.SetTabIndex(Me.txt_subnotpaidupShareNum, ManifestKeyHolder.GetInt(146080))
        PickerTagSetter.SetTag(Me.txt_subnotpaidupShareNum, ManifestDataHolder.GetString2(239790))
        TextBoxAlignSetter.SetTextAlign(Me.txt_subnotpaidupShareNum, CType(ManifestKeyHolder.GetInt(146084), System.Windows.Forms.HorizontalAlignment))
        '
        'Label16
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label16, ManifestKeyHolder.GetInt(146088) <> 0)
        FontSetter.SetFont(Me.Label16, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(146092), CType(ManifestKeyHolder.GetInt(146096), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(146100), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(146104))))
        BackColorSetter2.SetColor(Me.Label16, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label16, New System.Drawing.Point(ManifestKeyHolder.GetInt(146108), ManifestKeyHolder.GetInt(146112)))
        ControlNameSetter.SetName(Me.Label16, ManifestDataHolder.GetString2(40993))
        SizeSetter.SetSize(Me.Label16, New System.Drawing.Size(ManifestKeyHolder.GetInt(146116), ManifestKeyHolder.GetInt(146120)))
        TabIndexSetter.SetTabIndex(Me.Label16, ManifestKeyHolder.GetInt(146124))
        LabelTextSetter.SetText(Me.Label16, ManifestDataHolder.GetString2(239869))
        '
        'txt_subpaiduptotal
        '
        Me.txt_subpaiduptotal.AutoFormat = CType(ManifestKeyHolder.GetInt(146128), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_subpaiduptotal, ColorProvider.GetColor())
        Me.txt_subpaiduptotal.Backcolor1 = ColorProvider.GetColor()
        Me.txt_subpaiduptotal.ConnectToListView = ManifestKeyHolder.GetInt(146132) <> 0
        Me.txt_subpaiduptotal.CustomInputTypeString = Nothing
        Me.txt_subpaiduptotal.EnterColor = ColorProvider.GetColor()
        Me.txt_subpaiduptotal.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_subpaiduptotal.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_subpaiduptotal, ForeColorProvider.GetColor())
        Me.txt_subpaiduptotal.HelpString = ""
        Me.txt_subpaiduptotal.InputType = CType(ManifestKeyHolder.GetInt(146136), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_subpaiduptotal.IsValidated = ManifestKeyHolder.GetInt(146140) <> 0
        Me.txt_subpaiduptotal.LeaveColor = ColorProvider.GetColor()
        Me.txt_subpaiduptotal.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_subpaiduptotal.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_subpaiduptotal.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_subpaiduptotal, New System.Drawing.Point(ManifestKeyHolder.GetInt(146144), ManifestKeyHolder.GetInt(146148)))
        Me.txt_subpaiduptotal.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_subpaiduptotal.MandatoryField = ManifestKeyHolder.GetInt(146152) <> 0
        Me.txt_subpaiduptotal.Max = ManifestKeyHolder.GetConstant(146156)
        Me.txt_subpaiduptotal.Min = ManifestKeyHolder.GetConstant(146164)
        ControlNameSetter.SetName(Me.txt_subpaiduptotal, ManifestDataHolder.GetString2(239960))
        Me.txt_subpaiduptotal.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(146172) <> 0
        Me.txt_subpaiduptotal.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(146176) <> 0
        Me.txt_subpaiduptotal.Precision = CType(ManifestKeyHolder.GetInt(146180), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_subpaiduptotal.RegularExpression = Nothing
        Me.txt_subpaiduptotal.RegularExpressionErrorMessage = Nothing
        Me.txt_subpaiduptotal.SearchColumnIndex = ManifestKeyHolder.GetInt(146184)
        Me.txt_subpaiduptotal.ShowHelp = ManifestKeyHolder.GetInt(146188) <> 0
        Me.txt_subpaiduptotal.ShowMessage = ManifestKeyHolder.GetInt(146192) <> 0
        SizeSetter.SetSize(Me.txt_subpaiduptotal, New System.Drawing.Size(ManifestKeyHolder.GetInt(146196), ManifestKeyHolder.GetInt(146200)))
        TabIndexSetter.SetTabIndex(Me.txt_subpaiduptotal, ManifestKeyHolder.GetInt(146204))
        PickerTagSetter.SetTag(Me.txt_subpaiduptotal, ManifestDataHolder.GetString2(239997))
        TextBoxAlignSetter.SetTextAlign(Me.txt_subpaiduptotal, CType(ManifestKeyHolder.GetInt(146208), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_subpaidupnominal
        '
        Me.txt_subpaidupnominal.AutoFormat = CType(ManifestKeyHolder.GetInt(146212), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_subpaidupnominal, ColorProvider.GetColor())
        Me.txt_subpaidupnominal.Backcolor1 = ColorProvider.GetColor()
        Me.txt_subpaidupnominal.ConnectToListView = ManifestKeyHolder.GetInt(146216) <> 0
        Me.txt_subpaidupnominal.CustomInputTypeString = Nothing
        Me.txt_subpaidupnominal.EnterColor = ColorProvider.GetColor()
        Me.txt_subpaidupnominal.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_subpaidupnominal.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_subpaidupnominal, ForeColorProvider.GetColor())
        Me.txt_subpaidupnominal.HelpString = ""
        Me.txt_subpaidupnominal.InputType = CType(ManifestKeyHolder.GetInt(146220), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_subpaidupnominal.IsValidated = ManifestKeyHolder.GetInt(146224) <> 0
        Me.txt_subpaidupnominal.LeaveColor = ColorProvider.GetColor()
        Me.txt_subpaidupnominal.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_subpaidupnominal.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_subpaidupnominal.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_subpaidupnominal, New System.Drawing.Point(ManifestKeyHolder.GetInt(146228), ManifestKeyHolder.GetInt(146232)))
        Me.txt_subpaidupnominal.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_subpaidupnominal.MandatoryField = ManifestKeyHolder.GetInt(146236) <> 0
        Me.txt_subpaidupnominal.Max = ManifestKeyHolder.GetConstant(146240)
        Me.txt_subpaidupnominal.Min = ManifestKeyHolder.GetConstant(146248)
        ControlNameSetter.SetName(Me.txt_subpaidupnominal, ManifestDataHolder.GetString2(240068))
        Me.txt_subpaidupnominal.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(146256) <> 0
        Me.txt_subpaidupnominal.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(146260) <> 0
        Me.txt_subpaidupnominal.Precision = CType(ManifestKeyHolder.GetInt(146264), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_subpaidupnominal.RegularExpression = Nothing
        Me.txt_subpaidupnominal.RegularExpressionErrorMessage = Nothing
        Me.txt_subpaidupnominal.SearchColumnIndex = ManifestKeyHolder.GetInt(146268)
        Me.txt_subpaidupnominal.ShowHelp = ManifestKeyHolder.GetInt(146272) <> 0
        Me.txt_subpaidupnominal.ShowMessage = ManifestKeyHolder.GetInt(146276) <> 0
        SizeSetter.SetSize(Me.txt_subpaidupnominal, New System.Drawing.Size(ManifestKeyHolder.GetInt(146280), ManifestKeyHolder.GetInt(146284)))
        TabIndexSetter.SetTabIndex(Me.txt_subpaidupnominal, ManifestKeyHolder.GetInt(146288))
        TextBoxAlignSetter.SetTextAlign(Me.txt_subpaidupnominal, CType(ManifestKeyHolder.GetInt(146292), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_subpaidupShareNum
        '
        Me.txt_subpaidupShareNum.AutoFormat = CType(ManifestKeyHolder.GetInt(146296), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_subpaidupShareNum, ColorProvider.GetColor())
        Me.txt_subpaidupShareNum.Backcolor1 = ColorProvider.GetColor()
        Me.txt_subpaidupShareNum.ConnectToListView = ManifestKeyHolder.GetInt(146300) <> 0
        Me.txt_subpaidupShareNum.CustomInputTypeString = Nothing
        Me.txt_subpaidupShareNum.EnterColor = ColorProvider.GetColor()
        Me.txt_subpaidupShareNum.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_subpaidupShareNum.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_subpaidupShareNum, ForeColorProvider.GetColor())
        Me.txt_subpaidupShareNum.HelpString = ""
        Me.txt_subpaidupShareNum.InputType = CType(ManifestKeyHolder.GetInt(146304), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_subpaidupShareNum.IsValidated = ManifestKeyHolder.GetInt(146308) <> 0
        Me.txt_subpaidupShareNum.LeaveColor = ColorProvider.GetColor()
        Me.txt_subpaidupShareNum.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_subpaidupShareNum.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_subpaidupShareNum.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_subpaidupShareNum, New System.Drawing.Point(ManifestKeyHolder.GetInt(146312), ManifestKeyHolder.GetInt(146316)))
        Me.txt_subpaidupShareNum.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_subpaidupShareNum.MandatoryField = ManifestKeyHolder.GetInt(146320) <> 0
        Me.txt_subpaidupShareNum.Max = ManifestKeyHolder.GetConstant(146324)
        Me.txt_subpaidupShareNum.Min = ManifestKeyHolder.GetConstant(146332)
        ControlNameSetter.SetName(Me.txt_subpaidupShareNum, ManifestDataHolder.GetString2(240109))
        Me.txt_subpaidupShareNum.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(146340) <> 0
        Me.txt_subpaidupShareNum.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(146344) <> 0
        Me.txt_subpaidupShareNum.Precision = CType(ManifestKeyHolder.GetInt(146348), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_subpaidupShareNum.RegularExpression = Nothing
        Me.txt_subpaidupShareNum.RegularExpressionErrorMessage = Nothing
        Me.txt_subpaidupShareNum.SearchColumnIndex = ManifestKeyHolder.GetInt(146352)
        Me.txt_subpaidupShareNum.ShowHelp = ManifestKeyHolder.GetInt(146356) <> 0
        Me.txt_subpaidupShareNum.ShowMessage = ManifestKeyHolder.GetInt(146360) <> 0
        SizeSetter.SetSize(Me.txt_subpaidupShareNum, New System.Drawing.Size(ManifestKeyHolder.GetInt(146364), ManifestKeyHolder.GetInt(146368)))
        TabIndexSetter.SetTabIndex(Me.txt_subpaidupShareNum, ManifestKeyHolder.GetInt(146372))
        PickerTagSetter.SetTag(Me.txt_subpaidupShareNum, ManifestDataHolder.GetString2(240152))
        TextBoxAlignSetter.SetTextAlign(Me.txt_subpaidupShareNum, CType(ManifestKeyHolder.GetInt(146376), System.Windows.Forms.HorizontalAlignment))
        '
        'Label15
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label15, ManifestKeyHolder.GetInt(146380) <> 0)
        FontSetter.SetFont(Me.Label15, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(146384), CType(ManifestKeyHolder.GetInt(146388), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(146392), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(146396))))
        BackColorSetter2.SetColor(Me.Label15, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label15, New System.Drawing.Point(ManifestKeyHolder.GetInt(146400), ManifestKeyHolder.GetInt(146404)))
        ControlNameSetter.SetName(Me.Label15, ManifestDataHolder.GetString2(40978))
        SizeSetter.SetSize(Me.Label15, New System.Drawing.Size(ManifestKeyHolder.GetInt(146408), ManifestKeyHolder.GetInt(146412)))
        TabIndexSetter.SetTabIndex(Me.Label15, ManifestKeyHolder.GetInt(146416))
        LabelTextSetter.SetText(Me.Label15, ManifestDataHolder.GetString2(240225))
        '
        'btn_Close
        '
        ButtonImageAssigner.SetImage(Me.btn_Close, CType(ResourceImageLoader.GetObject(resources, ManifestDataHolder.GetString2(126147)), System.Drawing.Image))
        ButtonAlignSetter.SetImageAlign(Me.btn_Close, CType(ManifestKeyHolder.GetInt(146420), System.Drawing.ContentAlignment))
        LocationSetter.SetLocation(Me.btn_Close, New System.Drawing.Point(ManifestKeyHolder.GetInt(146424), ManifestKeyHolder.GetInt(146428)))
        ControlNameSetter.SetName(Me.btn_Close, ManifestDataHolder.GetString2(26179))
        SizeSetter.SetSize(Me.btn_Close, New System.Drawing.Size(ManifestKeyHolder.GetInt(146432), ManifestKeyHolder.GetInt(146436)))
        TabIndexSetter.SetTabIndex(Me.btn_Close, ManifestKeyHolder.GetInt(146440))
        ButtonTextSetter.SetText(Me.btn_Close, ManifestDataHolder.GetString2(24582))
        EnabledSetter.SetFlag(Me.btn_Close, ManifestKeyHolder.GetInt(146444) <> 0)
        '
        'cmb_year
        '
        ComboStyleSetter.SetDropDownStyle(Me.cmb_year, CType(ManifestKeyHolder.GetInt(146448), System.Windows.Forms.ComboBoxStyle))
        ComboFlagHelper.SetFormattingEnabled(Me.cmb_year, ManifestKeyHolder.GetInt(146452) <> 0)
        Dim yearItems As System.Windows.Forms.ComboBox.ObjectCollection = ComboItemsProvider.GetItems(Me.cmb_year)
        Dim yearValues As Object() = New Object(ManifestKeyHolder.GetInt(146456) - 1) {}
        yearValues(ManifestKeyHolder.GetInt(146460)) = ManifestDataHolder.GetString2(25800)
        yearValues(ManifestKeyHolder.GetInt(146464)) = ManifestDataHolder.GetString2(25846)
        ItemsAdder.AddRange(yearItems, yearValues)
        LocationSetter.SetLocation(Me.cmb_year, New System.Drawing.Point(ManifestKeyHolder.GetInt(146468), ManifestKeyHolder.GetInt(146472)))
        ControlNameSetter.SetName(Me.cmb_year, ManifestDataHolder.GetString2(125493))
        SizeSetter.SetSize(Me.cmb_year, New System.Drawing.Size(ManifestKeyHolder.GetInt(146476), ManifestKeyHolder.GetInt(146480)))
        TabIndexSetter.SetTabIndex(Me.cmb_year, ManifestKeyHolder.GetInt(146484))
        '
        'Label14
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label14, ManifestKeyHolder.GetInt(146488) <> 0)
        FontSetter.SetFont(Me.Label14, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(146492), CType(ManifestKeyHolder.GetInt(146496), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(146500), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(146504))))
        LocationSetter.SetLocation(Me.Label14, New System.Drawing.Point(ManifestKeyHolder.GetInt(146508), ManifestKeyHolder.GetInt(146512)))
        ControlNameSetter.SetName(Me.Label14, ManifestDataHolder.GetString2(40842))
        SizeSetter.SetSize(Me.Label14, New System.Drawing.Size(ManifestKeyHolder.GetInt(146516), ManifestKeyHolder.GetInt(146520)))
        TabIndexSetter.SetTabIndex(Me.Label14, ManifestKeyHolder.GetInt(146524))
        LabelTextSetter.SetText(Me.Label14, ManifestDataHolder.GetString2(125510))
        '
        'txt_SubscribedTotalvalue
        '
        Me.txt_SubscribedTotalvalue.AutoFormat = CType(ManifestKeyHolder.GetInt(146528), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_SubscribedTotalvalue, ColorProvider.GetColor())
        Me.txt_SubscribedTotalvalue.Backcolor1 = ColorProvider.GetColor()
        Me.txt_SubscribedTotalvalue.ConnectToListView = ManifestKeyHolder.GetInt(146532) <> 0
        Me.txt_SubscribedTotalvalue.CustomInputTypeString = Nothing
        Me.txt_SubscribedTotalvalue.EnterColor = ColorProvider.GetColor()
        Me.txt_SubscribedTotalvalue.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_SubscribedTotalvalue.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_SubscribedTotalvalue, ForeColorProvider.GetColor())
        Me.txt_SubscribedTotalvalue.HelpString = ""
        Me.txt_SubscribedTotalvalue.InputType = CType(ManifestKeyHolder.GetInt(146536), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_SubscribedTotalvalue.IsValidated = ManifestKeyHolder.GetInt(146540) <> 0
        Me.txt_SubscribedTotalvalue.LeaveColor = ColorProvider.GetColor()
        Me.txt_SubscribedTotalvalue.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_SubscribedTotalvalue.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_SubscribedTotalvalue.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_SubscribedTotalvalue, New System.Drawing.Point(ManifestKeyHolder.GetInt(146544), ManifestKeyHolder.GetInt(146548)))
        Me.txt_SubscribedTotalvalue.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_SubscribedTotalvalue.MandatoryField = ManifestKeyHolder.GetInt(146552) <> 0
        Me.txt_SubscribedTotalvalue.Max = ManifestKeyHolder.GetConstant(146556)
        Me.txt_SubscribedTotalvalue.Min = ManifestKeyHolder.GetConstant(146564)
        ControlNameSetter.SetName(Me.txt_SubscribedTotalvalue, ManifestDataHolder.GetString2(240308))
        Me.txt_SubscribedTotalvalue.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(146572) <> 0
        Me.txt_SubscribedTotalvalue.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(146576) <> 0
        Me.txt_SubscribedTotalvalue.Precision = CType(ManifestKeyHolder.GetInt(146580), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_SubscribedTotalvalue.RegularExpression = Nothing
        Me.txt_SubscribedTotalvalue.RegularExpressionErrorMessage = Nothing
        Me.txt_SubscribedTotalvalue.SearchColumnIndex = ManifestKeyHolder.GetInt(146584)
        Me.txt_SubscribedTotalvalue.ShowHelp = ManifestKeyHolder.GetInt(146588) <> 0
        Me.txt_SubscribedTotalvalue.ShowMessage = ManifestKeyHolder.GetInt(146592) <> 0
        SizeSetter.SetSize(Me.txt_SubscribedTotalvalue, New System.Drawing.Size(ManifestKeyHolder.GetInt(146596), ManifestKeyHolder.GetInt(146600)))
        TabIndexSetter.SetTabIndex(Me.txt_SubscribedTotalvalue, ManifestKeyHolder.GetInt(146604))
        PickerTagSetter.SetTag(Me.txt_SubscribedTotalvalue, ManifestDataHolder.GetString2(240357))
        TextBoxAlignSetter.SetTextAlign(Me.txt_SubscribedTotalvalue, CType(ManifestKeyHolder.GetInt(146608), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_SubscribedNominalvalue
        '
        Me.txt_SubscribedNominalvalue.AutoFormat = CType(ManifestKeyHolder.GetInt(146612), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_SubscribedNominalvalue, ColorProvider.GetColor())
        Me.txt_SubscribedNominalvalue.Backcolor1 = ColorProvider.GetColor()
        Me.txt_SubscribedNominalvalue.ConnectToListView = ManifestKeyHolder.GetInt(146616) <> 0
        Me.txt_SubscribedNominalvalue.CustomInputTypeString = Nothing
        EnabledStateSetter.SetFlag(Me.txt_SubscribedNominalvalue, ManifestKeyHolder.GetInt(146620) <> 0)
        Me.txt_SubscribedNominalvalue.EnterColor = ColorProvider.GetColor()
        Me.txt_SubscribedNominalvalue.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_SubscribedNominalvalue.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_SubscribedNominalvalue, ForeColorProvider.GetColor())
        Me.txt_SubscribedNominalvalue.HelpString = ""
        Me.txt_SubscribedNominalvalue.InputType = CType(ManifestKeyHolder.GetInt(146624), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_SubscribedNominalvalue.IsValidated = ManifestKeyHolder.GetInt(146628) <> 0
        Me.txt_SubscribedNominalvalue.LeaveColor = ColorProvider.GetColor()
        Me.txt_SubscribedNominalvalue.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_SubscribedNominalvalue.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_SubscribedNominalvalue.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_SubscribedNominalvalue, New System.Drawing.Point(ManifestKeyHolder.GetInt(146632), ManifestKeyHolder.GetInt(146636)))
        Me.txt_SubscribedNominalvalue.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_SubscribedNominalvalue.MandatoryField = ManifestKeyHolder.GetInt(146640) <> 0
        Me.txt_SubscribedNominalvalue.Max = ManifestKeyHolder.GetConstant(146644)
        Me.txt_SubscribedNominalvalue.Min = ManifestKeyHolder.GetConstant(146652)
        ControlNameSetter.SetName(Me.txt_SubscribedNominalvalue, ManifestDataHolder.GetString2(240404))
        Me.txt_SubscribedNominalvalue.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(146660) <> 0
        Me.txt_SubscribedNominalvalue.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(146664) <> 0
        Me.txt_SubscribedNominalvalue.Precision = CType(ManifestKeyHolder.GetInt(146668), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_SubscribedNominalvalue.RegularExpression = Nothing
        Me.txt_SubscribedNominalvalue.RegularExpressionErrorMessage = Nothing
        Me.txt_SubscribedNominalvalue.SearchColumnIndex = ManifestKeyHolder.GetInt(146672)
        Me.txt_SubscribedNominalvalue.ShowHelp = ManifestKeyHolder.GetInt(146676) <> 0
        Me.txt_SubscribedNominalvalue.ShowMessage = ManifestKeyHolder.GetInt(146680) <> 0
        SizeSetter.SetSize(Me.txt_SubscribedNominalvalue, New System.Drawing.Size(ManifestKeyHolder.GetInt(146684), ManifestKeyHolder.GetInt(146688)))
        TabIndexSetter.SetTabIndex(Me.txt_SubscribedNominalvalue, ManifestKeyHolder.GetInt(146692))
        TextBoxAlignSetter.SetTextAlign(Me.txt_SubscribedNominalvalue, CType(ManifestKeyHolder.GetInt(146696), System.Windows.Forms.HorizontalAlignment))
        VisibilitySetter.SetVisible(Me.txt_SubscribedNominalvalue, ManifestKeyHolder.GetInt(146700) <> 0)
        '
        'txt_SubscribedShareNum
        '
        Me.txt_SubscribedShareNum.AutoFormat = CType(ManifestKeyHolder.GetInt(146704), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_SubscribedShareNum, ColorProvider.GetColor())
        Me.txt_SubscribedShareNum.Backcolor1 = ColorProvider.GetColor()
        Me.txt_SubscribedShareNum.ConnectToListView = ManifestKeyHolder.GetInt(146708) <> 0
        Me.txt_SubscribedShareNum.CustomInputTypeString = Nothing
        Me.txt_SubscribedShareNum.EnterColor = ColorProvider.GetColor()
        Me.txt_SubscribedShareNum.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_SubscribedShareNum.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_SubscribedShareNum, ForeColorProvider.GetColor())
        Me.txt_SubscribedShareNum.HelpString = ""
        Me.txt_SubscribedShareNum.InputType = CType(ManifestKeyHolder.GetInt(146712), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_SubscribedShareNum.IsValidated = ManifestKeyHolder.GetInt(146716) <> 0
        Me.txt_SubscribedShareNum.LeaveColor = ColorProvider.GetColor()
        Me.txt_SubscribedShareNum.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_SubscribedShareNum.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_SubscribedShareNum.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_SubscribedShareNum, New System.Drawing.Point(ManifestKeyHolder.GetInt(146720), ManifestKeyHolder.GetInt(146724)))
        Me.txt_SubscribedShareNum.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_SubscribedShareNum.MandatoryField = ManifestKeyHolder.GetInt(146728) <> 0
        Me.txt_SubscribedShareNum.Max = ManifestKeyHolder.GetConstant(146732)
        Me.txt_SubscribedShareNum.Min = ManifestKeyHolder.GetConstant(146740)
        ControlNameSetter.SetName(Me.txt_SubscribedShareNum, ManifestDataHolder.GetString2(240457))
        Me.txt_SubscribedShareNum.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(146748) <> 0
        Me.txt_SubscribedShareNum.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(146752) <> 0
        Me.txt_SubscribedShareNum.Precision = CType(ManifestKeyHolder.GetInt(146756), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        TextBoxReadOnlySetter.SetFlag(Me.txt_SubscribedShareNum, ManifestKeyHolder.GetInt(146760) <> 0)
        Me.txt_SubscribedShareNum.RegularExpression = Nothing
        Me.txt_SubscribedShareNum.RegularExpressionErrorMessage = Nothing
        Me.txt_SubscribedShareNum.SearchColumnIndex = ManifestKeyHolder.GetInt(146764)
        Me.txt_SubscribedShareNum.ShowHelp = ManifestKeyHolder.GetInt(146768) <> 0
        Me.txt_SubscribedShareNum.ShowMessage = ManifestKeyHolder.GetInt(146772) <> 0
        SizeSetter.SetSize(Me.txt_SubscribedShareNum, New System.Drawing.Size(ManifestKeyHolder.GetInt(146776), ManifestKeyHolder.GetInt(146780)))
        TabIndexSetter.SetTabIndex(Me.txt_SubscribedShareNum, ManifestKeyHolder.GetInt(146784))
        PickerTagSetter.SetTag(Me.txt_SubscribedShareNum, ManifestDataHolder.GetString2(240502))
        TextBoxAlignSetter.SetTextAlign(Me.txt_SubscribedShareNum, CType(ManifestKeyHolder.GetInt(146788), System.Windows.Forms.HorizontalAlignment))
        '
        'Label13
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label13, ManifestKeyHolder.GetInt(146792) <> 0)
        FontSetter.SetFont(Me.Label13, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(146796), CType(ManifestKeyHolder.GetInt(146800), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(146804), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(146808))))
        BackColorSetter2.SetColor(Me.Label13, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label13, New System.Drawing.Point(ManifestKeyHolder.GetInt(146812), ManifestKeyHolder.GetInt(146816)))
        ControlNameSetter.SetName(Me.Label13, ManifestDataHolder.GetString2(39784))
        SizeSetter.SetSize(Me.Label13, New System.Drawing.Size(ManifestKeyHolder.GetInt(146820), ManifestKeyHolder.GetInt(146824)))
        TabIndexSetter.SetTabIndex(Me.Label13, ManifestKeyHolder.GetInt(146828))
        LabelTextSetter.SetText(Me.Label13, ManifestDataHolder.GetString2(240551))
        '
        'btn_save
        '
        ButtonImageAssigner.SetImage(Me.btn_save, ImageResources.save1)
        ButtonAlignSetter.SetImageAlign(Me.btn_save, CType(ManifestKeyHolder.GetInt(146832), System.Drawing.ContentAlignment))
        LocationSetter.SetLocation(Me.btn_save, New System.Drawing.Point(ManifestKeyHolder.GetInt(146836), ManifestKeyHolder.GetInt(146840)))
        ControlNameSetter.SetName(Me.btn_save, ManifestDataHolder.GetString2(39032))
        SizeSetter.SetSize(Me.btn_save, New System.Drawing.Size(ManifestKeyHolder.GetInt(146844), ManifestKeyHolder.GetInt(146848)))
        TabIndexSetter.SetTabIndex(Me.btn_save, ManifestKeyHolder.GetInt(146852))
        ButtonTextSetter.SetText(Me.btn_save, ManifestDataHolder.GetString2(26170))
        EnabledSetter.SetFlag(Me.btn_save, ManifestKeyHolder.GetInt(146856) <> 0)
        '
        'txt_Forefeitedreissuedshare
        '
        Me.txt_Forefeitedreissuedshare.AutoFormat = CType(ManifestKeyHolder.GetInt(146860), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_Forefeitedreissuedshare, ColorProvider.GetColor())
        Me.txt_Forefeitedreissuedshare.Backcolor1 = ColorProvider.GetColor()
        Me.txt_Forefeitedreissuedshare.ConnectToListView = ManifestKeyHolder.GetInt(146864) <> 0
        Me.txt_Forefeitedreissuedshare.CustomInputTypeString = Nothing
        Me.txt_Forefeitedreissuedshare.EnterColor = ColorProvider.GetColor()
        Me.txt_Forefeitedreissuedshare.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_Forefeitedreissuedshare.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_Forefeitedreissuedshare, ForeColorProvider.GetColor())
        Me.txt_Forefeitedreissuedshare.HelpString = ""
        Me.txt_Forefeitedreissuedshare.InputType = CType(ManifestKeyHolder.GetInt(146868), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Forefeitedreissuedshare.IsValidated = ManifestKeyHolder.GetInt(146872) <> 0
        Me.txt_Forefeitedreissuedshare.LeaveColor = ColorProvider.GetColor()
        Me.txt_Forefeitedreissuedshare.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_Forefeitedreissuedshare.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_Forefeitedreissuedshare.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_Forefeitedreissuedshare, New System.Drawing.Point(ManifestKeyHolder.GetInt(146876), ManifestKeyHolder.GetInt(146880)))
        Me.txt_Forefeitedreissuedshare.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_Forefeitedreissuedshare.MandatoryField = ManifestKeyHolder.GetInt(146884) <> 0
        Me.txt_Forefeitedreissuedshare.Max = ManifestKeyHolder.GetConstant(146888)
        Me.txt_Forefeitedreissuedshare.Min = ManifestKeyHolder.GetConstant(146896)
        ControlNameSetter.SetName(Me.txt_Forefeitedreissuedshare, ManifestDataHolder.GetString2(240600))
        Me.txt_Forefeitedreissuedshare.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(146904) <> 0
        Me.txt_Forefeitedreissuedshare.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(146908) <> 0
        Me.txt_Forefeitedreissuedshare.Precision = CType(ManifestKeyHolder.GetInt(146912), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Forefeitedreissuedshare.RegularExpression = Nothing
        Me.txt_Forefeitedreissuedshare.RegularExpressionErrorMessage = Nothing
        Me.txt_Forefeitedreissuedshare.SearchColumnIndex = ManifestKeyHolder.GetInt(146916)
        Me.txt_Forefeitedreissuedshare.ShowHelp = ManifestKeyHolder.GetInt(146920) <> 0
        Me.txt_Forefeitedreissuedshare.ShowMessage = ManifestKeyHolder.GetInt(146924) <> 0
        SizeSetter.SetSize(Me.txt_Forefeitedreissuedshare, New System.Drawing.Size(ManifestKeyHolder.GetInt(146928), ManifestKeyHolder.GetInt(146932)))
        TabIndexSetter.SetTabIndex(Me.txt_Forefeitedreissuedshare, ManifestKeyHolder.GetInt(146936))
        PickerTagSetter.SetTag(Me.txt_Forefeitedreissuedshare, ManifestDataHolder.GetString2(240655))
        TextBoxAlignSetter.SetTextAlign(Me.txt_Forefeitedreissuedshare, CType(ManifestKeyHolder.GetInt(146940), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_Forefeitedshare
        '
        Me.txt_Forefeitedshare.AutoFormat = CType(ManifestKeyHolder.GetInt(146944), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_Forefeitedshare, ColorProvider.GetColor())
        Me.txt_Forefeitedshare.Backcolor1 = ColorProvider.GetColor()
        Me.txt_Forefeitedshare.ConnectToListView = ManifestKeyHolder.GetInt(146948) <> 0
        Me.txt_Forefeitedshare.CustomInputTypeString = Nothing
        Me.txt_Forefeitedshare.EnterColor = ColorProvider.GetColor()
        Me.txt_Forefeitedshare.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_Forefeitedshare.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_Forefeitedshare, ForeColorProvider.GetColor())
        Me.txt_Forefeitedshare.HelpString = ""
        Me.txt_Forefeitedshare.InputType = CType(ManifestKeyHolder.GetInt(146952), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Forefeitedshare.IsValidated = ManifestKeyHolder.GetInt(146956) <> 0
        Me.txt_Forefeitedshare.LeaveColor = ColorProvider.GetColor()
        Me.txt_Forefeitedshare.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_Forefeitedshare.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_Forefeitedshare.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_Forefeitedshare, New System.Drawing.Point(ManifestKeyHolder.GetInt(146960), ManifestKeyHolder.GetInt(146964)))
        Me.txt_Forefeitedshare.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_Forefeitedshare.MandatoryField = ManifestKeyHolder.GetInt(146968) <> 0
        Me.txt_Forefeitedshare.Max = ManifestKeyHolder.GetConstant(146972)
        Me.txt_Forefeitedshare.Min = ManifestKeyHolder.GetConstant(146980)
        ControlNameSetter.SetName(Me.txt_Forefeitedshare, ManifestDataHolder.GetString2(240702))
        Me.txt_Forefeitedshare.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(146988) <> 0
        Me.txt_Forefeitedshare.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(146992) <> 0
        Me.txt_Forefeitedshare.Precision = CType(ManifestKeyHolder.GetInt(146996), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Forefeitedshare.RegularExpression = Nothing
        Me.txt_Forefeitedshare.RegularExpressionErrorMessage = Nothing
        Me.txt_Forefeitedshare.SearchColumnIndex = ManifestKeyHolder.GetInt(147000)
        Me.txt_Forefeitedshare.ShowHelp = ManifestKeyHolder.GetInt(147004) <> 0
        Me.txt_Forefeitedshare.ShowMessage = ManifestKeyHolder.GetInt(147008) <> 0
        SizeSetter.SetSize(Me.txt_Forefeitedshare, New System.Drawing.Size(ManifestKeyHolder.GetInt(147012), ManifestKeyHolder.GetInt(147016)))
        TabIndexSetter.SetTabIndex(Me.txt_Forefeitedshare, ManifestKeyHolder.GetInt(147020))
        PickerTagSetter.SetTag(Me.txt_Forefeitedshare, ManifestDataHolder.GetString2(240741))
        TextBoxAlignSetter.SetTextAlign(Me.txt_Forefeitedshare, CType(ManifestKeyHolder.GetInt(147024), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_unpaidbyother
        '
        Me.txt_unpaidbyother.AutoFormat = CType(ManifestKeyHolder.GetInt(147028), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_unpaidbyother, ColorProvider.GetColor())
        Me.txt_unpaidbyother.Backcolor1 = ColorProvider.GetColor()
        Me.txt_unpaidbyother.ConnectToListView = ManifestKeyHolder.GetInt(147032) <> 0
        Me.txt_unpaidbyother.CustomInputTypeString = Nothing
        Me.txt_unpaidbyother.EnterColor = ColorProvider.GetColor()
        Me.txt_unpaidbyother.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_unpaidbyother.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_unpaidbyother, ForeColorProvider.GetColor())
        Me.txt_unpaidbyother.HelpString = ""
        Me.txt_unpaidbyother.InputType = CType(ManifestKeyHolder.GetInt(147036), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_unpaidbyother.IsValidated = ManifestKeyHolder.GetInt(147040) <> 0
        Me.txt_unpaidbyother.LeaveColor = ColorProvider.GetColor()
        Me.txt_unpaidbyother.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_unpaidbyother.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_unpaidbyother.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_unpaidbyother, New System.Drawing.Point(ManifestKeyHolder.GetInt(147044), ManifestKeyHolder.GetInt(147048)))
        Me.txt_unpaidbyother.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_unpaidbyother.MandatoryField = ManifestKeyHolder.GetInt(147052) <> 0
        Me.txt_unpaidbyother.Max = ManifestKeyHolder.GetConstant(147056)
        Me.txt_unpaidbyother.Min = ManifestKeyHolder.GetConstant(147064)
        ControlNameSetter.SetName(Me.txt_unpaidbyother, ManifestDataHolder.GetString2(240772))
        Me.txt_unpaidbyother.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(147072) <> 0
        Me.txt_unpaidbyother.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(147076) <> 0
        Me.txt_unpaidbyother.Precision = CType(ManifestKeyHolder.GetInt(147080), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_unpaidbyother.RegularExpression = Nothing
        Me.txt_unpaidbyother.RegularExpressionErrorMessage = Nothing
        Me.txt_unpaidbyother.SearchColumnIndex = ManifestKeyHolder.GetInt(147084)
        Me.txt_unpaidbyother.ShowHelp = ManifestKeyHolder.GetInt(147088) <> 0
        Me.txt_unpaidbyother.ShowMessage = ManifestKeyHolder.GetInt(147092) <> 0
        SizeSetter.SetSize(Me.txt_unpaidbyother, New System.Drawing.Size(ManifestKeyHolder.GetInt(147096), ManifestKeyHolder.GetInt(147100)))
        TabIndexSetter.SetTabIndex(Me.txt_unpaidbyother, ManifestKeyHolder.GetInt(147104))
        PickerTagSetter.SetTag(Me.txt_unpaidbyother, ManifestDataHolder.GetString2(240807))
        TextBoxAlignSetter.SetTextAlign(Me.txt_unpaidbyother, CType(ManifestKeyHolder.GetInt(147108), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_unpaidbydirector
        '
        Me.txt_unpaidbydirector.AutoFormat = CType(ManifestKeyHolder.GetInt(147112), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_unpaidbydirector, ColorProvider.GetColor())
        Me.txt_unpaidbydirector.Backcolor1 = ColorProvider.GetColor()
        Me.txt_unpaidbydirector.ConnectToListView = ManifestKeyHolder.GetInt(147116) <> 0
        Me.txt_unpaidbydirector.CustomInputTypeString = Nothing
        Me.txt_unpaidbydirector.EnterColor = ColorProvider.GetColor()
        Me.txt_unpaidbydirector.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_unpaidbydirector.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_unpaidbydirector, ForeColorProvider.GetColor())
        Me.txt_unpaidbydirector.HelpString = ""
        Me.txt_unpaidbydirector.InputType = CType(ManifestKeyHolder.GetInt(147120), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_unpaidbydirector.IsValidated = ManifestKeyHolder.GetInt(147124) <> 0
        Me.txt_unpaidbydirector.LeaveColor = ColorProvider.GetColor()
        Me.txt_unpaidbydirector.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_unpaidbydirector.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_unpaidbydirector.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_unpaidbydirector, New System.Drawing.Point(ManifestKeyHolder.GetInt(147128), ManifestKeyHolder.GetInt(147132)))
        Me.txt_unpaidbydirector.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_unpaidbydirector.MandatoryField = ManifestKeyHolder.GetInt(147136) <> 0
        Me.txt_unpaidbydirector.Max = ManifestKeyHolder.GetConstant(147140)
        Me.txt_unpaidbydirector.Min = ManifestKeyHolder.GetConstant(147148)
        ControlNameSetter.SetName(Me.txt_unpaidbydirector, ManifestDataHolder.GetString2(240846))
        Me.txt_unpaidbydirector.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(147156) <> 0
        Me.txt_unpaidbydirector.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(147160) <> 0
        Me.txt_unpaidbydirector.Precision = CType(ManifestKeyHolder.GetInt(147164), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_unpaidbydirector.RegularExpression = Nothing
        Me.txt_unpaidbydirector.RegularExpressionErrorMessage = Nothing
        Me.txt_unpaidbydirector.SearchColumnIndex = ManifestKeyHolder.GetInt(147168)
        Me.txt_unpaidbydirector.ShowHelp = ManifestKeyHolder.GetInt(147172) <> 0
        Me.txt_unpaidbydirector.ShowMessage = ManifestKeyHolder.GetInt(147176) <> 0
        SizeSetter.SetSize(Me.txt_unpaidbydirector, New System.Drawing.Size(ManifestKeyHolder.GetInt(147180), ManifestKeyHolder.GetInt(147184)))
        TabIndexSetter.SetTabIndex(Me.txt_unpaidbydirector, ManifestKeyHolder.GetInt(147188))
        PickerTagSetter.SetTag(Me.txt_unpaidbydirector, ManifestDataHolder.GetString2(240887))
        TextBoxAlignSetter.SetTextAlign(Me.txt_unpaidbydirector, CType(ManifestKeyHolder.GetInt(147192), System.Windows.Forms.HorizontalAlignment))
        '
        'Label12
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label12, ManifestKeyHolder.GetInt(147196) <> 0)
        FontSetter.SetFont(Me.Label12, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(147200), CType(ManifestKeyHolder.GetInt(147204), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(147208), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(147212))))
        BackColorSetter2.SetColor(Me.Label12, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label12, New System.Drawing.Point(ManifestKeyHolder.GetInt(147216), ManifestKeyHolder.GetInt(147220)))
        ControlNameSetter.SetName(Me.Label12, ManifestDataHolder.GetString2(41372))
        SizeSetter.SetSize(Me.Label12, New System.Drawing.Size(ManifestKeyHolder.GetInt(147224), ManifestKeyHolder.GetInt(147228)))
        TabIndexSetter.SetTabIndex(Me.Label12, ManifestKeyHolder.GetInt(147232))
        LabelTextSetter.SetText(Me.Label12, ManifestDataHolder.GetString2(236821))
        '
        'Label11
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label11, ManifestKeyHolder.GetInt(147236) <> 0)
        FontSetter.SetFont(Me.Label11, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(147240), CType(ManifestKeyHolder.GetInt(147244), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(147248), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(147252))))
        BackColorSetter2.SetColor(Me.Label11, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label11, New System.Drawing.Point(ManifestKeyHolder.GetInt(147256), ManifestKeyHolder.GetInt(147260)))
        ControlNameSetter.SetName(Me.Label11, ManifestDataHolder.GetString2(41436))
        SizeSetter.SetSize(Me.Label11, New System.Drawing.Size(ManifestKeyHolder.GetInt(147264), ManifestKeyHolder.GetInt(147268)))
        TabIndexSetter.SetTabIndex(Me.Label11, ManifestKeyHolder.GetInt(147272))
        LabelTextSetter.SetText(Me.Label11, ManifestDataHolder.GetString2(236786))
        '
        'Label10
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label10, ManifestKeyHolder.GetInt(147276) <> 0)
        FontSetter.SetFont(Me.Label10, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(147280), CType(ManifestKeyHolder.GetInt(147284), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(147288), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(147292))))
        BackColorSetter2.SetColor(Me.Label10, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label10, New System.Drawing.Point(ManifestKeyHolder.GetInt(147296), ManifestKeyHolder.GetInt(147300)))
        ControlNameSetter.SetName(Me.Label10, ManifestDataHolder.GetString2(40737))
        SizeSetter.SetSize(Me.Label10, New System.Drawing.Size(ManifestKeyHolder.GetInt(147304), ManifestKeyHolder.GetInt(147308)))
        TabIndexSetter.SetTabIndex(Me.Label10, ManifestKeyHolder.GetInt(147312))
        LabelTextSetter.SetText(Me.Label10, ManifestDataHolder.GetString2(240932))
        '
        'Label9
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label9, ManifestKeyHolder.GetInt(147316) <> 0)
        FontSetter.SetFont(Me.Label9, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(147320), CType(ManifestKeyHolder.GetInt(147324), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(147328), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(147332))))
        BackColorSetter2.SetColor(Me.Label9, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label9, New System.Drawing.Point(ManifestKeyHolder.GetInt(147336), ManifestKeyHolder.GetInt(147340)))
        ControlNameSetter.SetName(Me.Label9, ManifestDataHolder.GetString2(41514))
        SizeSetter.SetSize(Me.Label9, New System.Drawing.Size(ManifestKeyHolder.GetInt(147344), ManifestKeyHolder.GetInt(147348)))
        TabIndexSetter.SetTabIndex(Me.Label9, ManifestKeyHolder.GetInt(147352))
        LabelTextSetter.SetText(Me.Label9, ManifestDataHolder.GetString2(240977))
        '
        'cmb_AuthShareType
        '
        ComboColorSetter.SetBackColor(Me.cmb_AuthShareType, ColorProvider.GetColor())
        balloonToolTip.BackColor = CLng(ManifestKeyHolder.GetInt(147356))
        balloonToolTip.Centered = ManifestKeyHolder.GetInt(147360) <> 0
        balloonToolTip.DelayTime = ManifestKeyHolder.GetInt(147364)
        balloonToolTip.ForeColor = CLng(ManifestKeyHolder.GetInt(147368))
        balloonToolTip.Icon = CType(ManifestKeyHolder.GetInt(147372), Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        balloonToolTip.PopupOnDemand = ManifestKeyHolder.GetInt(147376) <> 0
        balloonToolTip.Style = CType(ManifestKeyHolder.GetInt(147380), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        balloonToolTip.TipFont = Nothing
        balloonToolTip.TipText = Nothing
        balloonToolTip.Title = Nothing
        balloonToolTip.VisibleTime = ManifestKeyHolder.GetInt(147384)
        Me.cmb_AuthShareType.BaloonToolTip = balloonToolTip
        ComboStyleSetter.SetDropDownStyle(Me.cmb_AuthShareType, CType(ManifestKeyHolder.GetInt(147388), System.Windows.Forms.ComboBoxStyle))
        Me.cmb_AuthShareType.EnterColor = FocusColorProvider.GetColor()
        Me.cmb_AuthShareType.EnterForeColor = ForeColorProvider.GetColor()
        ComboEnterForeColorSetter.SetForeColor(Me.cmb_AuthShareType, ForeColorProvider.GetColor())
        ComboFlagHelper.SetFormattingEnabled(Me.cmb_AuthShareType, ManifestKeyHolder.GetInt(147392) <> 0)
        Dim shareTypeItems As System.Windows.Forms.ComboBox.ObjectCollection = ComboItemsProvider.GetItems(Me.cmb_AuthShareType)
        Dim shareTypeValues As Object() = New Object(ManifestKeyHolder.GetInt(147396) - 1) {}
        shareTypeValues(ManifestKeyHolder.GetInt(147400)) = ManifestDataHolder.GetString2(241028)
        shareTypeValues(ManifestKeyHolder.GetInt(147404)) = ManifestDataHolder.GetString2(241041)
        ItemsAdder.AddRange(shareTypeItems, shareTypeValues)
        Me.cmb_AuthShareType.LeaveColor = ColorProvider.GetColor()
        Me.cmb_AuthShareType.LeaveForeColor = ForeColorProvider.GetColor()
        LocationSetter.SetLocation(Me.cmb_AuthShareType, New System.Drawing.Point(ManifestKeyHolder.GetInt(147408), ManifestKeyHolder.GetInt(147412)))
        ControlNameSetter.SetName(Me.cmb_AuthShareType, ManifestDataHolder.GetString2(241062))
        SizeSetter.SetSize(Me.cmb_AuthShareType, New System.Drawing.Size(ManifestKeyHolder.GetInt(147416), ManifestKeyHolder.GetInt(147420)))
        TabIndexSetter.SetTabIndex(Me.cmb_AuthShareType, ManifestKeyHolder.GetInt(147424))
        Me.cmb_AuthShareType.Text_Align = CType(ManifestKeyHolder.GetInt(147428), WebControl.WebCombo.MText_Align)
        '
        'txt_PaidupTotalvalue
        '
        Me.txt_PaidupTotalvalue.AutoFormat = CType(ManifestKeyHolder.GetInt(147432), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_PaidupTotalvalue, ColorProvider.GetColor())
        Me.txt_PaidupTotalvalue.Backcolor1 = ColorProvider.GetColor()
        Me.txt_PaidupTotalvalue.ConnectToListView = ManifestKeyHolder.GetInt(147436) <> 0
        Me.txt_PaidupTotalvalue.CustomInputTypeString = Nothing
        Me.txt_PaidupTotalvalue.EnterColor = ColorProvider.GetColor()
        Me.txt_PaidupTotalvalue.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_PaidupTotalvalue.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_PaidupTotalvalue, ForeColorProvider.GetColor())
        Me.txt_PaidupTotalvalue.HelpString = ""
        Me.txt_PaidupTotalvalue.InputType = CType(ManifestKeyHolder.GetInt(147440), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_PaidupTotalvalue.IsValidated = ManifestKeyHolder.GetInt(147444) <> 0
        Me.txt_PaidupTotalvalue.LeaveColor = ColorProvider.GetColor()
        Me.txt_PaidupTotalvalue.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_PaidupTotalvalue.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_PaidupTotalvalue.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_PaidupTotalvalue, New System.Drawing.Point(ManifestKeyHolder.GetInt(147448), ManifestKeyHolder.GetInt(147452)))
        Me.txt_PaidupTotalvalue.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_PaidupTotalvalue.MandatoryField = ManifestKeyHolder.GetInt(147456) <> 0
        Me.txt_PaidupTotalvalue.Max = ManifestKeyHolder.GetConstant(147460)
        Me.txt_PaidupTotalvalue.Min = ManifestKeyHolder.GetConstant(147468)
        ControlNameSetter.SetName(Me.txt_PaidupTotalvalue, ManifestDataHolder.GetString2(241097))
        Me.txt_PaidupTotalvalue.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(147476) <> 0
        Me.txt_PaidupTotalvalue.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(147480) <> 0
        Me.txt_PaidupTotalvalue.Precision = CType(ManifestKeyHolder.GetInt(147484), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_PaidupTotalvalue.RegularExpression = Nothing
        Me.txt_PaidupTotalvalue.RegularExpressionErrorMessage = Nothing
        Me.txt_PaidupTotalvalue.SearchColumnIndex = ManifestKeyHolder.GetInt(147488)
        Me.txt_PaidupTotalvalue.ShowHelp = ManifestKeyHolder.GetInt(147492) <> 0
        Me.txt_PaidupTotalvalue.ShowMessage = ManifestKeyHolder.GetInt(147496) <> 0
        SizeSetter.SetSize(Me.txt_PaidupTotalvalue, New System.Drawing.Size(ManifestKeyHolder.GetInt(147500), ManifestKeyHolder.GetInt(147504)))
        TabIndexSetter.SetTabIndex(Me.txt_PaidupTotalvalue, ManifestKeyHolder.GetInt(147508))
        PickerTagSetter.SetTag(Me.txt_PaidupTotalvalue, ManifestDataHolder.GetString2(241138))
        TextBoxAlignSetter.SetTextAlign(Me.txt_PaidupTotalvalue, CType(ManifestKeyHolder.GetInt(147512), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_PaidupShareNum
        '
        Me.txt_PaidupShareNum.AutoFormat = CType(ManifestKeyHolder.GetInt(147516), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_PaidupShareNum, ColorProvider.GetColor())
        Me.txt_PaidupShareNum.Backcolor1 = ColorProvider.GetColor()
        Me.txt_PaidupShareNum.ConnectToListView = ManifestKeyHolder.GetInt(147520) <> 0
        Me.txt_PaidupShareNum.CustomInputTypeString = Nothing
        Me.txt_PaidupShareNum.EnterColor = ColorProvider.GetColor()
        Me.txt_PaidupShareNum.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_PaidupShareNum.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_PaidupShareNum, ForeColorProvider.GetColor())
        Me.txt_PaidupShareNum.HelpString = ""
        Me.txt_PaidupShareNum.InputType = CType(ManifestKeyHolder.GetInt(147524), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_PaidupShareNum.IsValidated = ManifestKeyHolder.GetInt(147528) <> 0
        Me.txt_PaidupShareNum.LeaveColor = ColorProvider.GetColor()
        Me.txt_PaidupShareNum.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_PaidupShareNum.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_PaidupShareNum.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_PaidupShareNum, New System.Drawing.Point(ManifestKeyHolder.GetInt(147532), ManifestKeyHolder.GetInt(147536)))
        Me.txt_PaidupShareNum.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_PaidupShareNum.MandatoryField = ManifestKeyHolder.GetInt(147540) <> 0
        Me.txt_PaidupShareNum.Max = ManifestKeyHolder.GetConstant(147544)
        Me.txt_PaidupShareNum.Min = ManifestKeyHolder.GetConstant(147552)
        ControlNameSetter.SetName(Me.txt_PaidupShareNum, ManifestDataHolder.GetString2(241177))
        Me.txt_PaidupShareNum.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(147560) <> 0
        Me.txt_PaidupShareNum.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(147564) <> 0
        Me.txt_PaidupShareNum.Precision = CType(ManifestKeyHolder.GetInt(147568), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_PaidupShareNum.RegularExpression = Nothing
        Me.txt_PaidupShareNum.RegularExpressionErrorMessage = Nothing
        Me.txt_PaidupShareNum.SearchColumnIndex = ManifestKeyHolder.GetInt(147572)
        Me.txt_PaidupShareNum.ShowHelp = ManifestKeyHolder.GetInt(147576) <> 0
        Me.txt_PaidupShareNum.ShowMessage = ManifestKeyHolder.GetInt(147580) <> 0
        SizeSetter.SetSize(Me.txt_PaidupShareNum, New System.Drawing.Size(ManifestKeyHolder.GetInt(147584), ManifestKeyHolder.GetInt(147588)))
        TabIndexSetter.SetTabIndex(Me.txt_PaidupShareNum, ManifestKeyHolder.GetInt(147592))
        PickerTagSetter.SetTag(Me.txt_PaidupShareNum, ManifestDataHolder.GetString2(241214))
        TextBoxAlignSetter.SetTextAlign(Me.txt_PaidupShareNum, CType(ManifestKeyHolder.GetInt(147596), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_IssuedTotalvalue
        '
        Me.txt_IssuedTotalvalue.AutoFormat = CType(ManifestKeyHolder.GetInt(147600), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_IssuedTotalvalue, ColorProvider.GetColor())
        Me.txt_IssuedTotalvalue.Backcolor1 = ColorProvider.GetColor()
        Me.txt_IssuedTotalvalue.ConnectToListView = ManifestKeyHolder.GetInt(147604) <> 0
        Me.txt_IssuedTotalvalue.CustomInputTypeString = Nothing
        Me.txt_IssuedTotalvalue.EnterColor = ColorProvider.GetColor()
        Me.txt_IssuedTotalvalue.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_IssuedTotalvalue.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_IssuedTotalvalue, ForeColorProvider.GetColor())
        Me.txt_IssuedTotalvalue.HelpString = ""
        Me.txt_IssuedTotalvalue.InputType = CType(ManifestKeyHolder.GetInt(147608), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IssuedTotalvalue.IsValidated = ManifestKeyHolder.GetInt(147612) <> 0
        Me.txt_IssuedTotalvalue.LeaveColor = ColorProvider.GetColor()
        Me.txt_IssuedTotalvalue.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_IssuedTotalvalue.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_IssuedTotalvalue.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_IssuedTotalvalue, New System.Drawing.Point(ManifestKeyHolder.GetInt(147616), ManifestKeyHolder.GetInt(147620)))
        Me.txt_IssuedTotalvalue.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_IssuedTotalvalue.MandatoryField = ManifestKeyHolder.GetInt(147624) <> 0
        Me.txt_IssuedTotalvalue.Max = ManifestKeyHolder.GetConstant(147628)
        Me.txt_IssuedTotalvalue.Min = ManifestKeyHolder.GetConstant(147636)
        ControlNameSetter.SetName(Me.txt_IssuedTotalvalue, ManifestDataHolder.GetString2(241255))
        Me.txt_IssuedTotalvalue.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(147644) <> 0
        Me.txt_IssuedTotalvalue.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(147648) <> 0
        Me.txt_IssuedTotalvalue.Precision = CType(ManifestKeyHolder.GetInt(147652), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IssuedTotalvalue.RegularExpression = Nothing
        Me.txt_IssuedTotalvalue.RegularExpressionErrorMessage = Nothing
        Me.txt_IssuedTotalvalue.SearchColumnIndex = ManifestKeyHolder.GetInt(147656)
        Me.txt_IssuedTotalvalue.ShowHelp = ManifestKeyHolder.GetInt(147660) <> 0
        Me.txt_IssuedTotalvalue.ShowMessage = ManifestKeyHolder.GetInt(147664) <> 0
        SizeSetter.SetSize(Me.txt_IssuedTotalvalue, New System.Drawing.Size(ManifestKeyHolder.GetInt(147668), ManifestKeyHolder.GetInt(147672)))
        TabIndexSetter.SetTabIndex(Me.txt_IssuedTotalvalue, ManifestKeyHolder.GetInt(147676))
        PickerTagSetter.SetTag(Me.txt_IssuedTotalvalue, ManifestDataHolder.GetString2(241296))
        TextBoxAlignSetter.SetTextAlign(Me.txt_IssuedTotalvalue, CType(ManifestKeyHolder.GetInt(147680), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_IssuedNominalvalue
        '
        Me.txt_IssuedNominalvalue.AutoFormat = CType(ManifestKeyHolder.GetInt(147684), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_IssuedNominalvalue, ColorProvider.GetColor())
        Me.txt_IssuedNominalvalue.Backcolor1 = ColorProvider.GetColor()
        Me.txt_IssuedNominalvalue.ConnectToListView = ManifestKeyHolder.GetInt(147688) <> 0
        Me.txt_IssuedNominalvalue.CustomInputTypeString = Nothing
        Me.txt_IssuedNominalvalue.EnterColor = ColorProvider.GetColor()
        Me.txt_IssuedNominalvalue.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_IssuedNominalvalue.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_IssuedNominalvalue, ForeColorProvider.GetColor())
        Me.txt_IssuedNominalvalue.HelpString = ""
        Me.txt_IssuedNominalvalue.InputType = CType(ManifestKeyHolder.GetInt(147692), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IssuedNominalvalue.IsValidated = ManifestKeyHolder.GetInt(147696) <> 0
        Me.txt_IssuedNominalvalue.LeaveColor = ColorProvider.GetColor()
        Me.txt_IssuedNominalvalue.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_IssuedNominalvalue.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_IssuedNominalvalue.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_IssuedNominalvalue, New System.Drawing.Point(ManifestKeyHolder.GetInt(147700), ManifestKeyHolder.GetInt(147704)))
        Me.txt_IssuedNominalvalue.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_IssuedNominalvalue.MandatoryField = ManifestKeyHolder.GetInt(147708) <> 0
        Me.txt_IssuedNominalvalue.Max = ManifestKeyHolder.GetConstant(147712)
        Me.txt_IssuedNominalvalue.Min = ManifestKeyHolder.GetConstant(147720)
        ControlNameSetter.SetName(Me.txt_IssuedNominalvalue, ManifestDataHolder.GetString2(241335))
        Me.txt_IssuedNominalvalue.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(147728) <> 0
        Me.txt_IssuedNominalvalue.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(147732) <> 0
        Me.txt_IssuedNominalvalue.Precision = CType(ManifestKeyHolder.GetInt(147736), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IssuedNominalvalue.RegularExpression = Nothing
        Me.txt_IssuedNominalvalue.RegularExpressionErrorMessage = Nothing
        Me.txt_IssuedNominalvalue.SearchColumnIndex = ManifestKeyHolder.GetInt(147740)
        Me.txt_IssuedNominalvalue.ShowHelp = ManifestKeyHolder.GetInt(147744) <> 0
        Me.txt_IssuedNominalvalue.ShowMessage = ManifestKeyHolder.GetInt(147748) <> 0
        SizeSetter.SetSize(Me.txt_IssuedNominalvalue, New System.Drawing.Size(ManifestKeyHolder.GetInt(147752), ManifestKeyHolder.GetInt(147756)))
        TabIndexSetter.SetTabIndex(Me.txt_IssuedNominalvalue, ManifestKeyHolder.GetInt(147760))
        TextBoxAlignSetter.SetTextAlign(Me.txt_IssuedNominalvalue, CType(ManifestKeyHolder.GetInt(147764), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_IssuedShareNum
        '
        Me.txt_IssuedShareNum.AutoFormat = CType(ManifestKeyHolder.GetInt(147768), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_IssuedShareNum, ColorProvider.GetColor())
        Me.txt_IssuedShareNum.Backcolor1 = ColorProvider.GetColor()
        Me.txt_IssuedShareNum.ConnectToListView = ManifestKeyHolder.GetInt(147772) <> 0
        Me.txt_IssuedShareNum.CustomInputTypeString = Nothing
        Me.txt_IssuedShareNum.EnterColor = ColorProvider.GetColor()
        Me.txt_IssuedShareNum.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_IssuedShareNum.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_IssuedShareNum, ForeColorProvider.GetColor())
        Me.txt_IssuedShareNum.HelpString = ""
        Me.txt_IssuedShareNum.InputType = CType(ManifestKeyHolder.GetInt(147776), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_IssuedShareNum.IsValidated = ManifestKeyHolder.GetInt(147780) <> 0
        Me.txt_IssuedShareNum.LeaveColor = ColorProvider.GetColor()
        Me.txt_IssuedShareNum.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_IssuedShareNum.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_IssuedShareNum.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_IssuedShareNum, New System.Drawing.Point(ManifestKeyHolder.GetInt(147784), ManifestKeyHolder.GetInt(147788)))
        Me.txt_IssuedShareNum.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_IssuedShareNum.MandatoryField = ManifestKeyHolder.GetInt(147792) <> 0
        Me.txt_IssuedShareNum.Max = ManifestKeyHolder.GetConstant(147796)
        Me.txt_IssuedShareNum.Min = ManifestKeyHolder.GetConstant(147804)
        ControlNameSetter.SetName(Me.txt_IssuedShareNum, ManifestDataHolder.GetString2(241380))
        Me.txt_IssuedShareNum.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(147812) <> 0
        Me.txt_IssuedShareNum.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(147816) <> 0
        Me.txt_IssuedShareNum.Precision = CType(ManifestKeyHolder.GetInt(147820), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_IssuedShareNum.RegularExpression = Nothing
        Me.txt_IssuedShareNum.RegularExpressionErrorMessage = Nothing
        Me.txt_IssuedShareNum.SearchColumnIndex = ManifestKeyHolder.GetInt(147824)
        Me.txt_IssuedShareNum.ShowHelp = ManifestKeyHolder.GetInt(147828) <> 0
        Me.txt_IssuedShareNum.ShowMessage = ManifestKeyHolder.GetInt(147832) <> 0
        SizeSetter.SetSize(Me.txt_IssuedShareNum, New System.Drawing.Size(ManifestKeyHolder.GetInt(147836), ManifestKeyHolder.GetInt(147840)))
        TabIndexSetter.SetTabIndex(Me.txt_IssuedShareNum, ManifestKeyHolder.GetInt(147844))
        PickerTagSetter.SetTag(Me.txt_IssuedShareNum, ManifestDataHolder.GetString2(241417))
        TextBoxAlignSetter.SetTextAlign(Me.txt_IssuedShareNum, CType(ManifestKeyHolder.GetInt(147848), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_AuthTotalvalue
        '
        Me.txt_AuthTotalvalue.AutoFormat = CType(ManifestKeyHolder.GetInt(147852), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_AuthTotalvalue, ColorProvider.GetColor())
        Me.txt_AuthTotalvalue.Backcolor1 = ColorProvider.GetColor()
        Me.txt_AuthTotalvalue.ConnectToListView = ManifestKeyHolder.GetInt(147856) <> 0
        Me.txt_AuthTotalvalue.CustomInputTypeString = Nothing
        Me.txt_AuthTotalvalue.EnterColor = ColorProvider.GetColor()
        Me.txt_AuthTotalvalue.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_AuthTotalvalue.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_AuthTotalvalue, ForeColorProvider.GetColor())
        Me.txt_AuthTotalvalue.HelpString = ""
        Me.txt_AuthTotalvalue.InputType = CType(ManifestKeyHolder.GetInt(147860), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_AuthTotalvalue.IsValidated = ManifestKeyHolder.GetInt(147864) <> 0
        Me.txt_AuthTotalvalue.LeaveColor = ColorProvider.GetColor()
        Me.txt_AuthTotalvalue.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_AuthTotalvalue.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_AuthTotalvalue.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_AuthTotalvalue, New System.Drawing.Point(ManifestKeyHolder.GetInt(147868), ManifestKeyHolder.GetInt(147872)))
        Me.txt_AuthTotalvalue.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_AuthTotalvalue.MandatoryField = ManifestKeyHolder.GetInt(147876) <> 0
        Me.txt_AuthTotalvalue.Max = ManifestKeyHolder.GetConstant(147880)
        Me.txt_AuthTotalvalue.Min = ManifestKeyHolder.GetConstant(147888)
        ControlNameSetter.SetName(Me.txt_AuthTotalvalue, ManifestDataHolder.GetString2(241458))
        Me.txt_AuthTotalvalue.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(147896) <> 0
        Me.txt_AuthTotalvalue.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(147900) <> 0
        Me.txt_AuthTotalvalue.Precision = CType(ManifestKeyHolder.GetInt(147904), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_AuthTotalvalue.RegularExpression = Nothing
        Me.txt_AuthTotalvalue.RegularExpressionErrorMessage = Nothing
        Me.txt_AuthTotalvalue.SearchColumnIndex = ManifestKeyHolder.GetInt(147908)
        Me.txt_AuthTotalvalue.ShowHelp = ManifestKeyHolder.GetInt(147912) <> 0
        Me.txt_AuthTotalvalue.ShowMessage = ManifestKeyHolder.GetInt(147916) <> 0
        SizeSetter.SetSize(Me.txt_AuthTotalvalue, New System.Drawing.Size(ManifestKeyHolder.GetInt(147920), ManifestKeyHolder.GetInt(147924)))
        TabIndexSetter.SetTabIndex(Me.txt_AuthTotalvalue, ManifestKeyHolder.GetInt(147928))
        PickerTagSetter.SetTag(Me.txt_AuthTotalvalue, ManifestDataHolder.GetString2(241495))
        TextBoxAlignSetter.SetTextAlign(Me.txt_AuthTotalvalue, CType(ManifestKeyHolder.GetInt(147932), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_AuthNominalvalue
        '
        Me.txt_AuthNominalvalue.AutoFormat = CType(ManifestKeyHolder.GetInt(147936), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_AuthNominalvalue, ColorProvider.GetColor())
        Me.txt_AuthNominalvalue.Backcolor1 = ColorProvider.GetColor()
        Me.txt_AuthNominalvalue.ConnectToListView = ManifestKeyHolder.GetInt(147940) <> 0
        Me.txt_AuthNominalvalue.CustomInputTypeString = Nothing
        Me.txt_AuthNominalvalue.EnterColor = ColorProvider.GetColor()
        Me.txt_AuthNominalvalue.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_AuthNominalvalue.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_AuthNominalvalue, ForeColorProvider.GetColor())
        Me.txt_AuthNominalvalue.HelpString = ""
        Me.txt_AuthNominalvalue.InputType = CType(ManifestKeyHolder.GetInt(147944), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_AuthNominalvalue.IsValidated = ManifestKeyHolder.GetInt(147948) <> 0
        Me.txt_AuthNominalvalue.LeaveColor = ColorProvider.GetColor()
        Me.txt_AuthNominalvalue.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_AuthNominalvalue.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_AuthNominalvalue.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_AuthNominalvalue, New System.Drawing.Point(ManifestKeyHolder.GetInt(147952), ManifestKeyHolder.GetInt(147956)))
        Me.txt_AuthNominalvalue.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_AuthNominalvalue.MandatoryField = ManifestKeyHolder.GetInt(147960) <> 0
        Me.txt_AuthNominalvalue.Max = ManifestKeyHolder.GetConstant(147964)
        Me.txt_AuthNominalvalue.Min = ManifestKeyHolder.GetConstant(147972)
        ControlNameSetter.SetName(Me.txt_AuthNominalvalue, ManifestDataHolder.GetString2(241542))
        Me.txt_AuthNominalvalue.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(147980) <> 0
        Me.txt_AuthNominalvalue.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(147984) <> 0
        Me.txt_AuthNominalvalue.Precision = CType(ManifestKeyHolder.GetInt(147988), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_AuthNominalvalue.RegularExpression = Nothing
        Me.txt_AuthNominalvalue.RegularExpressionErrorMessage = Nothing
        Me.txt_AuthNominalvalue.SearchColumnIndex = ManifestKeyHolder.GetInt(147992)
        Me.txt_AuthNominalvalue.ShowHelp = ManifestKeyHolder.GetInt(147996) <> 0
        Me.txt_AuthNominalvalue.ShowMessage = ManifestKeyHolder.GetInt(148000) <> 0
        SizeSetter.SetSize(Me.txt_AuthNominalvalue, New System.Drawing.Size(ManifestKeyHolder.GetInt(148004), ManifestKeyHolder.GetInt(148008)))
        TabIndexSetter.SetTabIndex(Me.txt_AuthNominalvalue, ManifestKeyHolder.GetInt(148012))
        PickerTagSetter.SetTag(Me.txt_AuthNominalvalue, ManifestDataHolder.GetString2(241583))
        TextBoxAlignSetter.SetTextAlign(Me.txt_AuthNominalvalue, CType(ManifestKeyHolder.GetInt(148016), System.Windows.Forms.HorizontalAlignment))
        '
        'txt_AuthShareNum
        '
        Me.txt_AuthShareNum.AutoFormat = CType(ManifestKeyHolder.GetInt(148020), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        ControlBackColorSetter.SetBackColor(Me.txt_AuthShareNum, ColorProvider.GetColor())
        Me.txt_AuthShareNum.Backcolor1 = ColorProvider.GetColor()
        Me.txt_AuthShareNum.ConnectToListView = ManifestKeyHolder.GetInt(148024) <> 0
        Me.txt_AuthShareNum.CustomInputTypeString = Nothing
        Me.txt_AuthShareNum.EnterColor = ColorProvider.GetColor()
        Me.txt_AuthShareNum.EnterFocusColor = FocusColorProvider.GetColor()
        Me.txt_AuthShareNum.EnterForeColor = ForeColorProvider.GetColor()
        ForeColorSetter.SetForeColor(Me.txt_AuthShareNum, ForeColorProvider.GetColor())
        Me.txt_AuthShareNum.HelpString = ""
        Me.txt_AuthShareNum.InputType = CType(ManifestKeyHolder.GetInt(148028), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_AuthShareNum.IsValidated = ManifestKeyHolder.GetInt(148032) <> 0
        Me.txt_AuthShareNum.LeaveColor = ColorProvider.GetColor()
        Me.txt_AuthShareNum.LeaveFocusColor = ColorProvider.GetColor()
        Me.txt_AuthShareNum.LeaveForeColor = ForeColorProvider.GetColor()
        Me.txt_AuthShareNum.ListView = Nothing
        LocationSetter.SetLocation(Me.txt_AuthShareNum, New System.Drawing.Point(ManifestKeyHolder.GetInt(148036), ManifestKeyHolder.GetInt(148040)))
        Me.txt_AuthShareNum.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.txt_AuthShareNum.MandatoryField = ManifestKeyHolder.GetInt(148044) <> 0
        Me.txt_AuthShareNum.Max = ManifestKeyHolder.GetConstant(148048)
        Me.txt_AuthShareNum.Min = ManifestKeyHolder.GetConstant(148056)
        ControlNameSetter.SetName(Me.txt_AuthShareNum, ManifestDataHolder.GetString2(241616))
        Me.txt_AuthShareNum.OnEnterBackMoveFocus = ManifestKeyHolder.GetInt(148064) <> 0
        Me.txt_AuthShareNum.OnLeftRightMoveFocus = ManifestKeyHolder.GetInt(148068) <> 0
        Me.txt_AuthShareNum.Precision = CType(ManifestKeyHolder.GetInt(148072), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_AuthShareNum.RegularExpression = Nothing
        Me.txt_AuthShareNum.RegularExpressionErrorMessage = Nothing
        Me.txt_AuthShareNum.SearchColumnIndex = ManifestKeyHolder.GetInt(148076)
        Me.txt_AuthShareNum.ShowHelp = ManifestKeyHolder.GetInt(148080) <> 0
        Me.txt_AuthShareNum.ShowMessage = ManifestKeyHolder.GetInt(148084) <> 0
        SizeSetter.SetSize(Me.txt_AuthShareNum, New System.Drawing.Size(ManifestKeyHolder.GetInt(148088), ManifestKeyHolder.GetInt(148092)))
        TabIndexSetter.SetTabIndex(Me.txt_AuthShareNum, ManifestKeyHolder.GetInt(148096))
        PickerTagSetter.SetTag(Me.txt_AuthShareNum, ManifestDataHolder.GetString2(241649))
        TextBoxAlignSetter.SetTextAlign(Me.txt_AuthShareNum, CType(ManifestKeyHolder.GetInt(148100), System.Windows.Forms.HorizontalAlignment))
        '
        'Label8
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label8, ManifestKeyHolder.GetInt(148104) <> 0)
        FontSetter.SetFont(Me.Label8, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(148108), CType(ManifestKeyHolder.GetInt(148112), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(148116), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(148120))))
        BackColorSetter2.SetColor(Me.Label8, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label8, New System.Drawing.Point(ManifestKeyHolder.GetInt(148124), ManifestKeyHolder.GetInt(148128)))
        ControlNameSetter.SetName(Me.Label8, ManifestDataHolder.GetString2(41527))
        SizeSetter.SetSize(Me.Label8, New System.Drawing.Size(ManifestKeyHolder.GetInt(148132), ManifestKeyHolder.GetInt(148136)))
        TabIndexSetter.SetTabIndex(Me.Label8, ManifestKeyHolder.GetInt(148140))
        LabelTextSetter.SetText(Me.Label8, ManifestDataHolder.GetString2(241698))
        '
        'Label7
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label7, ManifestKeyHolder.GetInt(148144) <> 0)
        FontSetter.SetFont(Me.Label7, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(148148), CType(ManifestKeyHolder.GetInt(148152), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(148156), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(148160))))
        BackColorSetter2.SetColor(Me.Label7, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label7, New System.Drawing.Point(ManifestKeyHolder.GetInt(148164), ManifestKeyHolder.GetInt(148168)))
        ControlNameSetter.SetName(Me.Label7, ManifestDataHolder.GetString2(41540))
        SizeSetter.SetSize(Me.Label7, New System.Drawing.Size(ManifestKeyHolder.GetInt(148172), ManifestKeyHolder.GetInt(148176)))
        TabIndexSetter.SetTabIndex(Me.Label7, ManifestKeyHolder.GetInt(148180))
        LabelTextSetter.SetText(Me.Label7, ManifestDataHolder.GetString2(241743))
        '
        'Label6
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label6, ManifestKeyHolder.GetInt(148184) <> 0)
        FontSetter.SetFont(Me.Label6, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(148188), CType(ManifestKeyHolder.GetInt(148192), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(148196), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(148200))))
        BackColorSetter2.SetColor(Me.Label6, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label6, New System.Drawing.Point(ManifestKeyHolder.GetInt(148204), ManifestKeyHolder.GetInt(148208)))
        ControlNameSetter.SetName(Me.Label6, ManifestDataHolder.GetString2(41616))
        SizeSetter.SetSize(Me.Label6, New System.Drawing.Size(ManifestKeyHolder.GetInt(148212), ManifestKeyHolder.GetInt(148216)))
        TabIndexSetter.SetTabIndex(Me.Label6, ManifestKeyHolder.GetInt(148220))
        LabelTextSetter.SetText(Me.Label6, ManifestDataHolder.GetString2(241790))
        '
        'Label5
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label5, ManifestKeyHolder.GetInt(148224) <> 0)
        FontSetter.SetFont(Me.Label5, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(148228), CType(ManifestKeyHolder.GetInt(148232), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(148236), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(148240))))
        BackColorSetter2.SetColor(Me.Label5, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label5, New System.Drawing.Point(ManifestKeyHolder.GetInt(148244), ManifestKeyHolder.GetInt(148248)))
        ControlNameSetter.SetName(Me.Label5, ManifestDataHolder.GetString2(8977))
        SizeSetter.SetSize(Me.Label5, New System.Drawing.Size(ManifestKeyHolder.GetInt(148252), ManifestKeyHolder.GetInt(148256)))
        TabIndexSetter.SetTabIndex(Me.Label5, ManifestKeyHolder.GetInt(148260))
        LabelTextSetter.SetText(Me.Label5, ManifestDataHolder.GetString2(241833))
        '
        'Label4
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label4, ManifestKeyHolder.GetInt(148264) <> 0)
        FontSetter.SetFont(Me.Label4, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(148268), CType(ManifestKeyHolder.GetInt(148272), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(148276), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(148280))))
        BackColorSetter2.SetColor(Me.Label4, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label4, New System.Drawing.Point(ManifestKeyHolder.GetInt(148284), ManifestKeyHolder.GetInt(148288)))
        ControlNameSetter.SetName(Me.Label4, ManifestDataHolder.GetString2(8943))
        SizeSetter.SetSize(Me.Label4, New System.Drawing.Size(ManifestKeyHolder.GetInt(148292), ManifestKeyHolder.GetInt(148296)))
        TabIndexSetter.SetTabIndex(Me.Label4, ManifestKeyHolder.GetInt(148300))
        LabelTextSetter.SetText(Me.Label4, ManifestDataHolder.GetString2(221921))
        '
        'lbl_msg
        '
        LabelAutoSizeSetter.SetAutoSize(Me.lbl_msg, ManifestKeyHolder.GetInt(148304) <> 0)
        FontSetter.SetFont(Me.lbl_msg, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(148308), CType(ManifestKeyHolder.GetInt(148312), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(148316), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(148320))))
        BackColorSetter2.SetColor(Me.lbl_msg, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.lbl_msg, New System.Drawing.Point(ManifestKeyHolder.GetInt(148324), ManifestKeyHolder.GetInt(148328)))
        ControlNameSetter.SetName(Me.lbl_msg, ManifestDataHolder.GetString2(149438))
        SizeSetter.SetSize(Me.lbl_msg, New System.Drawing.Size(ManifestKeyHolder.GetInt(148332), ManifestKeyHolder.GetInt(148336)))
        TabIndexSetter.SetTabIndex(Me.lbl_msg, ManifestKeyHolder.GetInt(148340))
        '
        'Label3
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label3, ManifestKeyHolder.GetInt(148344) <> 0)
        FontSetter.SetFont(Me.Label3, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(148348), CType(ManifestKeyHolder.GetInt(148352), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(148356), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(148360))))
        BackColorSetter2.SetColor(Me.Label3, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label3, New System.Drawing.Point(ManifestKeyHolder.GetInt(148364), ManifestKeyHolder.GetInt(148368)))
        ControlNameSetter.SetName(Me.Label3, ManifestDataHolder.GetString2(8907))
        SizeSetter.SetSize(Me.Label3, New System.Drawing.Size(ManifestKeyHolder.GetInt(148372), ManifestKeyHolder.GetInt(148376)))
        TabIndexSetter.SetTabIndex(Me.Label3, ManifestKeyHolder.GetInt(148380))
        LabelTextSetter.SetText(Me.Label3, ManifestDataHolder.GetString2(241874))
        '
        'Label2
        '
        LabelAutoSizeSetter.SetAutoSize(Me.Label2, ManifestKeyHolder.GetInt(148384) <> 0)
        FontSetter.SetFont(Me.Label2, FontFactory.CreateFont(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(148388), CType(ManifestKeyHolder.GetInt(148392), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(148396), System.Drawing.GraphicsUnit), CByte(ManifestKeyHolder.GetInt(148400))))
        BackColorSetter2.SetColor(Me.Label2, EmptyColorProvider.GetColor())
        LocationSetter.SetLocation(Me.Label2, New System.Drawing.Point(ManifestKeyHolder.GetInt(148404), ManifestKeyHolder.GetInt(148408)))
        ControlNameSetter.SetName(Me.Label2, ManifestDataHolder.GetString2(8873))
        SizeSetter.SetSize(Me.Label2, New System.Drawing.Size(ManifestKeyHolder.GetInt(148412), ManifestKeyHolder.GetInt(148416)))
        TabIndexSetter.SetTabIndex(Me.Label2, ManifestKeyHolder.GetInt(148420))
        LabelTextSetter.SetText(Me.Label2, ManifestDataHolder.GetString2(241897))
        '
        'Frm_Detailsofsharecapital
        '
        AutoScaleDimensionsSetter.SetAutoScaleDimensions(Me, New System.Drawing.SizeF(ManifestKeyHolder.DecodeFloat(148424), ManifestKeyHolder.DecodeFloat(148428)))
        AutoScaleModeSetter.SetAutoScaleMode(Me, CType(ManifestKeyHolder.GetInt(148432), System.Windows.Forms.AutoScaleMode))
        FormSizeSetter.SetClientSize(Me, New System.Drawing.Size(ManifestKeyHolder.GetInt(148436), ManifestKeyHolder.GetInt(148440)))
        ControlAdder.AddControl(ControlsAccessor.GetFormControls(Me), Me.GradientPanel1)
        ControlBoxSetter.SetFlag(Me, ManifestKeyHolder.GetInt(148444) <> 0)
        ControlNameSetter.NameSetterForm(Me, ManifestDataHolder.GetString2(241946))
        FormTextSetter.SetText(Me, ManifestDataHolder.GetString2(241997))
        ControlLayoutResumer.ResumeLayout(Me.GradientPanel1, ManifestKeyHolder.GetInt(148448) <> 0)
        ControlRefresher.PerformLayout(Me.GradientPanel1)
        ControlLayoutResumer.ResumeLayout(Me.GroupBox2, ManifestKeyHolder.GetInt(148452) <> 0)
        ControlLayoutResumer.ResumeLayout(Me.GroupBox1, ManifestKeyHolder.GetInt(148456) <> 0)
        ControlRefresher.PerformLayout(Me.GroupBox1)
        ControlLayoutResumer.ResumeLayout(Me.GroupBox4, ManifestKeyHolder.GetInt(148460) <> 0)
        ControlRefresher.PerformLayout(Me.GroupBox4)
        ControlLayoutResumer.ResumeLayout(Me.GroupBox3, ManifestKeyHolder.GetInt(148464) <> 0)
        ControlRefresher.PerformLayout(Me.GroupBox3)
        ControlLayoutResumer.ResumeFormLayout(Me, ManifestKeyHolder.GetInt(148468) <> 0)

    End Sub
End Class
