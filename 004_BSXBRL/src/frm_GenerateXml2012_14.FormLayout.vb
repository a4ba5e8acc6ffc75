Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports System.Text
Imports System.IO
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.Utils
Imports System.Drawing
Imports DevExpress.XtraEditors.Mask
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles

Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Me._components = AppHelpers.ContainerFactory.Create()
        Dim resources As System.ComponentModel.ComponentResourceManager = AppHelpers.ResourceFactory.Create(AppHelpers.TypeResolver.ResolveType(GetType(frm_GenerateXml2012_14).TypeHandle))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = AppHelpers.CellStyleFactory.Create()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = AppHelpers.CellStyleFactory.Create()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = AppHelpers.CellStyleFactory.Create()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = AppHelpers.CellStyleFactory.Create()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = AppHelpers.CellStyleFactory.Create()
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.SplitContainer3 = AppHelpers.SplitContainerFactory.Create()
        Me.txt_Prec = New Microsoft.Web.WebUtil.WebTextBox()
        Me.YearOfOperationCheckBox = AppHelpers.CheckBoxFactory.Create()
        Me.GroupBox5 = AppHelpers.GroupBoxFactory.Create()
        Me.SrnCheckBox = AppHelpers.CheckBoxFactory.Create()
        Me.txt_Srn1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label15 = AppHelpers.LabelFactory.Create()
        Me.GroupBox3 = AppHelpers.GroupBoxFactory.Create()
        Me.Label6 = AppHelpers.LabelFactory.Create()
        Me.dte_PMeetng = AppHelpers.DatePickerFactory.Create()
        Me.Label8 = AppHelpers.LabelFactory.Create()
        Me.dte_PEnd = AppHelpers.DatePickerFactory.Create()
        Me.Label10 = AppHelpers.LabelFactory.Create()
        Me.dte_PStart = AppHelpers.DatePickerFactory.Create()
        Me.GroupBox4 = AppHelpers.GroupBoxFactory.Create()
        Me.Label11 = AppHelpers.LabelFactory.Create()
        Me.dte_OEnd = AppHelpers.DatePickerFactory.Create()
        Me.Label14 = AppHelpers.LabelFactory.Create()
        Me.dte_OStart = AppHelpers.DatePickerFactory.Create()
        Me.GroupBox2 = AppHelpers.GroupBoxFactory.Create()
        Me.txt_period = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label7 = AppHelpers.LabelFactory.Create()
        Me.Label4 = AppHelpers.LabelFactory.Create()
        Me.dte_CClosureEnd = AppHelpers.DatePickerFactory.Create()
        Me.Label12 = AppHelpers.LabelFactory.Create()
        Me.dte_CClosureStart = AppHelpers.DatePickerFactory.Create()
        Me.Label5 = AppHelpers.LabelFactory.Create()
        Me.dte_CEnd = AppHelpers.DatePickerFactory.Create()
        Me.Label2 = AppHelpers.LabelFactory.Create()
        Me.Label3 = AppHelpers.LabelFactory.Create()
        Me.Label9 = AppHelpers.LabelFactory.Create()
        Me.dte_CStart = AppHelpers.DatePickerFactory.Create()
        Me.dte_CMeetng = AppHelpers.DatePickerFactory.Create()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.Clm_name = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_Notes = AppHelpers.TextColumnFactory.Create()
        Me.Clm_CurrentYear = AppHelpers.TextColumnFactory.Create()
        Me.clm_PrevYear = AppHelpers.TextColumnFactory.Create()
        Me.Clm_LabelName = AppHelpers.TextColumnFactory.Create()
        Me.clm_DisplayName = AppHelpers.TextColumnFactory.Create()
        Me.CurrentYearToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.PreviousYearToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.EditFootNoteToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.CurrentYearToolStripMenuItem1 = AppHelpers.MenuItemFactory.Create()
        Me.PreviousYearToolStripMenuItem1 = AppHelpers.MenuItemFactory.Create()
        Me.AddFootNoteToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.GoToLinkedCellToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.LinkScheduleToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.RemoveScheduleToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.AddNoteNoToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.RemoveNoteNoToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.ChangeSignToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.bkw_FillTree = AppHelpers.BackgroundWorkerFactory.Create()
        Me.BackgroundWorker1 = AppHelpers.BackgroundWorkerFactory.Create()
        Me.ContextMenuStrip2 = AppHelpers.ContextMenuFactory.Create(Me._components)
        Me.AddToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.ReplaceToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.ExpandAllToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.PropertiesToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.RemoveFootNoteToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.GoToNoteToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.GoToParentToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.ViewDetailsToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.RemoveTaggingToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        Me.ContextMenuStrip1 = AppHelpers.ContextMenuFactory.Create(Me._components)
        Me.SplitContainer2 = AppHelpers.SplitContainerFactory.Create()
        Me.Button3 = AppHelpers.ButtonFactory.Create()
        Me.btn_Close = AppHelpers.ButtonFactory.Create()
        Me.lbl_Message = AppHelpers.LabelFactory.Create()
        Me.btn_Search = AppHelpers.ButtonFactory.Create()
        Me.GroupBox1 = AppHelpers.GroupBoxFactory.Create()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.SplitContainer1 = AppHelpers.SplitContainerFactory.Create()
        Me.Label1 = AppHelpers.LabelFactory.Create()
        AppHelpers.ControlInitializer.Apply(Me.SplitContainer3)
        AppHelpers.ControlLayoutHelper.Suspend(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer3))
        AppHelpers.ControlLayoutHelper.Suspend(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer3))
        AppHelpers.ControlLayoutHelper.Suspend(Me.SplitContainer3)
        AppHelpers.ControlLayoutHelper.Suspend(Me.GroupBox5)
        AppHelpers.ControlLayoutHelper.Suspend(Me.GroupBox3)
        AppHelpers.ControlLayoutHelper.Suspend(Me.GroupBox4)
        AppHelpers.ControlLayoutHelper.Suspend(Me.GroupBox2)
        AppHelpers.ControlInitializer.Apply(Me.tgv_Taxonomy)
        AppHelpers.ControlLayoutHelper.Suspend(Me.ContextMenuStrip2)
        AppHelpers.ControlLayoutHelper.Suspend(Me.ContextMenuStrip1)
        AppHelpers.ControlInitializer.Apply(Me.SplitContainer2)
        AppHelpers.ControlLayoutHelper.Suspend(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer2))
        AppHelpers.ControlLayoutHelper.Suspend(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer2))
        AppHelpers.ControlLayoutHelper.Suspend(Me.SplitContainer2)
        AppHelpers.ControlLayoutHelper.Suspend(Me.GroupBox1)
        AppHelpers.ControlInitializer.Apply(Me.SplitContainer1)
        AppHelpers.ControlLayoutHelper.Suspend(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer1))
        AppHelpers.ControlLayoutHelper.Suspend(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer1))
        AppHelpers.ControlLayoutHelper.Suspend(Me.SplitContainer1)
        AppHelpers.ControlLayoutHelper.SuspendForm(Me)
        '
        'SplitContainer3
        '
        AppHelpers.DockStyleSetter.Apply(Me.SplitContainer3, CType(AppHelpers.EnumLookup.GetInt(583208), System.Windows.Forms.DockStyle))
        AppHelpers.LocationSetter.SetLocation(Me.SplitContainer3, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583212), AppHelpers.EnumLookup.GetInt(583216)))
        AppHelpers.ControlNameSetter.Apply(Me.SplitContainer3, AppHelpers.ManifestDataHolder.GetString2(26595))
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer3)), Me.txt_Prec)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer3)), Me.YearOfOperationCheckBox)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer3)), Me.GroupBox5)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer3)), Me.GroupBox3)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer3)), Me.GroupBox4)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer3)), Me.GroupBox2)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer3)), Me.tgv_Taxonomy)
        AppHelpers.SizeSetter.Apply(Me.SplitContainer3, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583220), AppHelpers.EnumLookup.GetInt(583224)))
        AppHelpers.SplitterDistanceSetter.Apply(Me.SplitContainer3, AppHelpers.EnumLookup.GetInt(583228))
        AppHelpers.TabIndexSetter.Apply(Me.SplitContainer3, AppHelpers.EnumLookup.GetInt(583232))
        '
        'txt_Prec
        '
        Me.txt_Prec.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(583236), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        AppHelpers.ControlBackColorSetter.Apply(Me.txt_Prec, AppHelpers.ColorProvider.GetValue())
        Me.txt_Prec.Backcolor1 = AppHelpers.ColorProvider.GetValue()
        Me.txt_Prec.ConnectToListView = AppHelpers.EnumLookup.GetInt(583240) <> 0
        Me.txt_Prec.CustomInputTypeString = Nothing
        Me.txt_Prec.EnterColor = AppHelpers.ColorProvider.GetValue()
        Me.txt_Prec.EnterFocusColor = AppHelpers.FocusColorProvider.GetValue()
        Me.txt_Prec.EnterForeColor = AppHelpers.ForeColorProvider.GetValue()
        AppHelpers.ForeColorSetter.Apply(Me.txt_Prec, AppHelpers.ForeColorProvider.GetValue())
        Me.txt_Prec.HelpString = ""
        Me.txt_Prec.InputType = CType(AppHelpers.EnumLookup.GetInt(583244), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Prec.IsValidated = AppHelpers.EnumLookup.GetInt(583248) <> 0
        Me.txt_Prec.LeaveColor = AppHelpers.ColorProvider.GetValue()
        Me.txt_Prec.LeaveFocusColor = AppHelpers.ColorProvider.GetValue()
        Me.txt_Prec.LeaveForeColor = AppHelpers.ForeColorProvider.GetValue()
        Me.txt_Prec.ListView = Nothing
        AppHelpers.LocationSetter.SetLocation(Me.txt_Prec, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583252), AppHelpers.EnumLookup.GetInt(583256)))
        Me.txt_Prec.MandatoryColor = AppHelpers.MandatoryColorProvider.GetValue()
        Me.txt_Prec.MandatoryField = AppHelpers.EnumLookup.GetInt(583260) <> 0
        Me.txt_Prec.Max = AppHelpers.EnumLookup.GetConstant(583264)
        Me.txt_Prec.Min = AppHelpers.EnumLookup.GetConstant(583272)
        AppHelpers.ControlNameSetter.Apply(Me.txt_Prec, AppHelpers.ManifestDataHolder.GetString2(611605))
        Me.txt_Prec.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(583280) <> 0
        Me.txt_Prec.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(583284) <> 0
        Me.txt_Prec.Precision = CType(AppHelpers.EnumLookup.GetInt(583288), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Prec.RegularExpression = Nothing
        Me.txt_Prec.RegularExpressionErrorMessage = Nothing
        Me.txt_Prec.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(583292)
        Me.txt_Prec.ShowHelp = AppHelpers.EnumLookup.GetInt(583296) <> 0
        Me.txt_Prec.ShowMessage = AppHelpers.EnumLookup.GetInt(583300) <> 0
        AppHelpers.SizeSetter.Apply(Me.txt_Prec, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583304), AppHelpers.EnumLookup.GetInt(583308)))
        AppHelpers.TabIndexSetter.Apply(Me.txt_Prec, AppHelpers.EnumLookup.GetInt(583312))
        AppHelpers.TextBoxAlignSetter.Apply(Me.txt_Prec, CType(AppHelpers.EnumLookup.GetInt(583316), System.Windows.Forms.HorizontalAlignment))
        AppHelpers.VisibilitySetter.Apply(Me.txt_Prec, AppHelpers.EnumLookup.GetInt(583320) <> 0)
        '
        'YearOfOperationCheckBox
        '
        AppHelpers.CheckedSetter.Apply(Me.YearOfOperationCheckBox, AppHelpers.EnumLookup.GetInt(583324) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.YearOfOperationCheckBox, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583328), AppHelpers.EnumLookup.GetInt(583332)))
        AppHelpers.ControlNameSetter.Apply(Me.YearOfOperationCheckBox, AppHelpers.ManifestDataHolder.GetString2(106560))
        AppHelpers.SizeSetter.Apply(Me.YearOfOperationCheckBox, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583336), AppHelpers.EnumLookup.GetInt(583340)))
        AppHelpers.TabIndexSetter.Apply(Me.YearOfOperationCheckBox, AppHelpers.EnumLookup.GetInt(583344))
        AppHelpers.ButtonTextSetter.Apply(Me.YearOfOperationCheckBox, AppHelpers.ManifestDataHolder.GetString2(611622))
        AppHelpers.EnabledSetter.Apply(Me.YearOfOperationCheckBox, AppHelpers.EnumLookup.GetInt(583348) <> 0)
        AppHelpers.VisibilitySetter.Apply(Me.YearOfOperationCheckBox, AppHelpers.EnumLookup.GetInt(583352) <> 0)
        '
        'GroupBox5
        '
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox5), Me.SrnCheckBox)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox5), Me.txt_Srn1)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox5), Me.Label15)
        AppHelpers.LocationSetter.SetLocation(Me.GroupBox5, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583356), AppHelpers.EnumLookup.GetInt(583360)))
        AppHelpers.ControlNameSetter.Apply(Me.GroupBox5, AppHelpers.ManifestDataHolder.GetString2(106104))
        AppHelpers.SizeSetter.Apply(Me.GroupBox5, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583364), AppHelpers.EnumLookup.GetInt(583368)))
        AppHelpers.TabIndexSetter.Apply(Me.GroupBox5, AppHelpers.EnumLookup.GetInt(583372))
        AppHelpers.TabStopSetter.Apply(Me.GroupBox5, AppHelpers.EnumLookup.GetInt(583376) <> 0)
        AppHelpers.ComponentTagSetter.Apply(Me.GroupBox5, AppHelpers.ManifestDataHolder.GetString2(611687))
        '
        'SrnCheckBox
        '
        AppHelpers.CheckedSetter.Apply(Me.SrnCheckBox, AppHelpers.EnumLookup.GetInt(583380) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.SrnCheckBox, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583384), AppHelpers.EnumLookup.GetInt(583388)))
        AppHelpers.ControlNameSetter.Apply(Me.SrnCheckBox, AppHelpers.ManifestDataHolder.GetString2(611696))
        AppHelpers.SizeSetter.Apply(Me.SrnCheckBox, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583392), AppHelpers.EnumLookup.GetInt(583396)))
        AppHelpers.TabIndexSetter.Apply(Me.SrnCheckBox, AppHelpers.EnumLookup.GetInt(583400))
        AppHelpers.ButtonTextSetter.Apply(Me.SrnCheckBox, AppHelpers.ManifestDataHolder.GetString2(611711))
        AppHelpers.EnabledSetter.Apply(Me.SrnCheckBox, AppHelpers.EnumLookup.GetInt(583404) <> 0)
        '
        'txt_Srn1
        '
        Me.txt_Srn1.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(583408), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        AppHelpers.ControlBackColorSetter.Apply(Me.txt_Srn1, AppHelpers.ColorProvider.GetValue())
        Me.txt_Srn1.Backcolor1 = AppHelpers.ColorProvider.GetValue()
        Me.txt_Srn1.ConnectToListView = AppHelpers.EnumLookup.GetInt(583412) <> 0
        Me.txt_Srn1.CustomInputTypeString = Nothing
        AppHelpers.EnabledStateSetter.Apply(Me.txt_Srn1, AppHelpers.EnumLookup.GetInt(583416) <> 0)
        Me.txt_Srn1.EnterColor = AppHelpers.ColorProvider.GetValue()
        Me.txt_Srn1.EnterFocusColor = AppHelpers.FocusColorProvider.GetValue()
        Me.txt_Srn1.EnterForeColor = AppHelpers.ForeColorProvider.GetValue()
        AppHelpers.ForeColorSetter.Apply(Me.txt_Srn1, AppHelpers.ForeColorProvider.GetValue())
        Me.txt_Srn1.HelpString = ""
        Me.txt_Srn1.InputType = CType(AppHelpers.EnumLookup.GetInt(583420), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Srn1.IsValidated = AppHelpers.EnumLookup.GetInt(583424) <> 0
        Me.txt_Srn1.LeaveColor = AppHelpers.ColorProvider.GetValue()
        Me.txt_Srn1.LeaveFocusColor = AppHelpers.ColorProvider.GetValue()
        Me.txt_Srn1.LeaveForeColor = AppHelpers.ForeColorProvider.GetValue()
        Me.txt_Srn1.ListView = Nothing
        AppHelpers.LocationSetter.SetLocation(Me.txt_Srn1, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583428), AppHelpers.EnumLookup.GetInt(583432)))
        Me.txt_Srn1.MandatoryColor = AppHelpers.MandatoryColorProvider.GetValue()
        Me.txt_Srn1.MandatoryField = AppHelpers.EnumLookup.GetInt(583436) <> 0
        Me.txt_Srn1.Max = AppHelpers.EnumLookup.GetConstant(583440)
        AppHelpers.MaxLengthSetter.Apply(Me.txt_Srn1, AppHelpers.EnumLookup.GetInt(583448))
        Me.txt_Srn1.Min = AppHelpers.EnumLookup.GetConstant(583452)
        AppHelpers.ControlNameSetter.Apply(Me.txt_Srn1, AppHelpers.ManifestDataHolder.GetString2(612023))
        Me.txt_Srn1.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(583460) <> 0
        Me.txt_Srn1.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(583464) <> 0
        Me.txt_Srn1.Precision = CType(AppHelpers.EnumLookup.GetInt(583468), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Srn1.RegularExpression = Nothing
        Me.txt_Srn1.RegularExpressionErrorMessage = Nothing
        Me.txt_Srn1.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(583472)
        Me.txt_Srn1.ShowHelp = AppHelpers.EnumLookup.GetInt(583476) <> 0
        Me.txt_Srn1.ShowMessage = AppHelpers.EnumLookup.GetInt(583480) <> 0
        AppHelpers.SizeSetter.Apply(Me.txt_Srn1, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583484), AppHelpers.EnumLookup.GetInt(583488)))
        AppHelpers.TabIndexSetter.Apply(Me.txt_Srn1, AppHelpers.EnumLookup.GetInt(583492))
        AppHelpers.PickerTagSetter.Apply(Me.txt_Srn1, AppHelpers.ManifestDataHolder.GetString2(632386))
        '
        'Label15
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label15, AppHelpers.EnumLookup.GetInt(583496) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label15, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583500), AppHelpers.EnumLookup.GetInt(583504)))
        AppHelpers.ControlNameSetter.Apply(Me.Label15, AppHelpers.ManifestDataHolder.GetString2(40978))
        AppHelpers.SizeSetter.Apply(Me.Label15, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583508), AppHelpers.EnumLookup.GetInt(583512)))
        AppHelpers.TabIndexSetter.Apply(Me.Label15, AppHelpers.EnumLookup.GetInt(583516))
        AppHelpers.LabelTextSetter.Apply(Me.Label15, AppHelpers.ManifestDataHolder.GetString2(612426))
        '
        'GroupBox3
        '
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox3), Me.Label6)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox3), Me.dte_PMeetng)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox3), Me.Label8)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox3), Me.dte_PEnd)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox3), Me.Label10)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox3), Me.dte_PStart)
        AppHelpers.LocationSetter.SetLocation(Me.GroupBox3, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583520), AppHelpers.EnumLookup.GetInt(583524)))
        AppHelpers.ControlNameSetter.Apply(Me.GroupBox3, AppHelpers.ManifestDataHolder.GetString2(89582))
        AppHelpers.SizeSetter.Apply(Me.GroupBox3, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583528), AppHelpers.EnumLookup.GetInt(583532)))
        AppHelpers.TabIndexSetter.Apply(Me.GroupBox3, AppHelpers.EnumLookup.GetInt(583536))
        AppHelpers.TabStopSetter.Apply(Me.GroupBox3, AppHelpers.EnumLookup.GetInt(583540) <> 0)
        AppHelpers.ComponentTagSetter.Apply(Me.GroupBox3, AppHelpers.ManifestDataHolder.GetString2(25846))
        '
        'Label6
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label6, AppHelpers.EnumLookup.GetInt(583544) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label6, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583548), AppHelpers.EnumLookup.GetInt(583552)))
        AppHelpers.ControlNameSetter.Apply(Me.Label6, AppHelpers.ManifestDataHolder.GetString2(41616))
        AppHelpers.SizeSetter.Apply(Me.Label6, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583556), AppHelpers.EnumLookup.GetInt(583560)))
        AppHelpers.TabIndexSetter.Apply(Me.Label6, AppHelpers.EnumLookup.GetInt(583564))
        AppHelpers.LabelTextSetter.Apply(Me.Label6, AppHelpers.ManifestDataHolder.GetString2(369610))
        '
        'dte_PMeetng
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_PMeetng, AppHelpers.EnumLookup.GetInt(583568) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_PMeetng, CType(AppHelpers.EnumLookup.GetInt(583572), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_PMeetng, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583576), AppHelpers.EnumLookup.GetInt(583580)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_PMeetng, AppHelpers.ManifestDataHolder.GetString2(612566))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_PMeetng, AppHelpers.EnumLookup.GetInt(583584) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_PMeetng, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583588), AppHelpers.EnumLookup.GetInt(583592)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_PMeetng, AppHelpers.EnumLookup.GetInt(583596))
        AppHelpers.PickerTagSetter.Apply(Me.dte_PMeetng, AppHelpers.ResourceLookup3.GetString(resources, AppHelpers.ManifestDataHolder.GetString2(612589)))
        '
        'Label8
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label8, AppHelpers.EnumLookup.GetInt(583600) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label8, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583604), AppHelpers.EnumLookup.GetInt(583608)))
        AppHelpers.ControlNameSetter.Apply(Me.Label8, AppHelpers.ManifestDataHolder.GetString2(41527))
        AppHelpers.SizeSetter.Apply(Me.Label8, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583612), AppHelpers.EnumLookup.GetInt(583616)))
        AppHelpers.TabIndexSetter.Apply(Me.Label8, AppHelpers.EnumLookup.GetInt(583620))
        AppHelpers.LabelTextSetter.Apply(Me.Label8, AppHelpers.ManifestDataHolder.GetString2(612620))
        '
        'dte_PEnd
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_PEnd, AppHelpers.EnumLookup.GetInt(583624) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_PEnd, CType(AppHelpers.EnumLookup.GetInt(583628), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_PEnd, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583632), AppHelpers.EnumLookup.GetInt(583636)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_PEnd, AppHelpers.ManifestDataHolder.GetString2(612641))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_PEnd, AppHelpers.EnumLookup.GetInt(583640) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_PEnd, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583644), AppHelpers.EnumLookup.GetInt(583648)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_PEnd, AppHelpers.EnumLookup.GetInt(583652))
        AppHelpers.PickerTagSetter.Apply(Me.dte_PEnd, AppHelpers.ManifestDataHolder.GetString2(625653))
        '
        'Label10
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label10, AppHelpers.EnumLookup.GetInt(583656) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label10, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583660), AppHelpers.EnumLookup.GetInt(583664)))
        AppHelpers.ControlNameSetter.Apply(Me.Label10, AppHelpers.ManifestDataHolder.GetString2(40737))
        AppHelpers.SizeSetter.Apply(Me.Label10, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583668), AppHelpers.EnumLookup.GetInt(583672)))
        AppHelpers.TabIndexSetter.Apply(Me.Label10, AppHelpers.EnumLookup.GetInt(583676))
        AppHelpers.LabelTextSetter.Apply(Me.Label10, AppHelpers.ManifestDataHolder.GetString2(612683))
        '
        'dte_PStart
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_PStart, AppHelpers.EnumLookup.GetInt(583680) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_PStart, CType(AppHelpers.EnumLookup.GetInt(583684), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_PStart, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583688), AppHelpers.EnumLookup.GetInt(583692)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_PStart, AppHelpers.ManifestDataHolder.GetString2(612708))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_PStart, AppHelpers.EnumLookup.GetInt(583696) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_PStart, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583700), AppHelpers.EnumLookup.GetInt(583704)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_PStart, AppHelpers.EnumLookup.GetInt(583708))
        AppHelpers.PickerTagSetter.Apply(Me.dte_PStart, AppHelpers.ManifestDataHolder.GetString2(626045))
        '
        'GroupBox4
        '
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox4), Me.Label11)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox4), Me.dte_OEnd)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox4), Me.Label14)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox4), Me.dte_OStart)
        AppHelpers.LocationSetter.SetLocation(Me.GroupBox4, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583712), AppHelpers.EnumLookup.GetInt(583716)))
        AppHelpers.ControlNameSetter.Apply(Me.GroupBox4, AppHelpers.ManifestDataHolder.GetString2(88905))
        AppHelpers.SizeSetter.Apply(Me.GroupBox4, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583720), AppHelpers.EnumLookup.GetInt(583724)))
        AppHelpers.TabIndexSetter.Apply(Me.GroupBox4, AppHelpers.EnumLookup.GetInt(583728))
        AppHelpers.TabStopSetter.Apply(Me.GroupBox4, AppHelpers.EnumLookup.GetInt(583732) <> 0)
        AppHelpers.ComponentTagSetter.Apply(Me.GroupBox4, AppHelpers.ManifestDataHolder.GetString2(612758))
        '
        'Label11
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label11, AppHelpers.EnumLookup.GetInt(583736) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label11, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583740), AppHelpers.EnumLookup.GetInt(583744)))
        AppHelpers.ControlNameSetter.Apply(Me.Label11, AppHelpers.ManifestDataHolder.GetString2(41436))
        AppHelpers.SizeSetter.Apply(Me.Label11, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583748), AppHelpers.EnumLookup.GetInt(583752)))
        AppHelpers.TabIndexSetter.Apply(Me.Label11, AppHelpers.EnumLookup.GetInt(583756))
        AppHelpers.LabelTextSetter.Apply(Me.Label11, AppHelpers.ManifestDataHolder.GetString2(612620))
        '
        'dte_OEnd
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_OEnd, AppHelpers.EnumLookup.GetInt(583760) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_OEnd, CType(AppHelpers.EnumLookup.GetInt(583764), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_OEnd, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583768), AppHelpers.EnumLookup.GetInt(583772)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_OEnd, AppHelpers.ManifestDataHolder.GetString2(612803))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_OEnd, AppHelpers.EnumLookup.GetInt(583776) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_OEnd, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583780), AppHelpers.EnumLookup.GetInt(583784)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_OEnd, AppHelpers.EnumLookup.GetInt(583788))
        AppHelpers.PickerTagSetter.Apply(Me.dte_OEnd, AppHelpers.ManifestDataHolder.GetString2(632754))
        '
        'Label14
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label14, AppHelpers.EnumLookup.GetInt(583792) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label14, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583796), AppHelpers.EnumLookup.GetInt(583800)))
        AppHelpers.ControlNameSetter.Apply(Me.Label14, AppHelpers.ManifestDataHolder.GetString2(40842))
        AppHelpers.SizeSetter.Apply(Me.Label14, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583804), AppHelpers.EnumLookup.GetInt(583808)))
        AppHelpers.TabIndexSetter.Apply(Me.Label14, AppHelpers.EnumLookup.GetInt(583812))
        AppHelpers.LabelTextSetter.Apply(Me.Label14, AppHelpers.ManifestDataHolder.GetString2(612683))
        '
        'dte_OStart
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_OStart, AppHelpers.EnumLookup.GetInt(583816) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_OStart, CType(AppHelpers.EnumLookup.GetInt(583820), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_OStart, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583824), AppHelpers.EnumLookup.GetInt(583828)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_OStart, AppHelpers.ManifestDataHolder.GetString2(612845))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_OStart, AppHelpers.EnumLookup.GetInt(583832) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_OStart, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583836), AppHelpers.EnumLookup.GetInt(583840)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_OStart, AppHelpers.EnumLookup.GetInt(583844))
        AppHelpers.PickerTagSetter.Apply(Me.dte_OStart, AppHelpers.ManifestDataHolder.GetString2(632763))
        '
        'GroupBox2
        '
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.txt_period)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.Label7)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.Label4)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.dte_CClosureEnd)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.Label12)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.dte_CClosureStart)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.Label5)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.dte_CEnd)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.Label2)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.Label3)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.Label9)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.dte_CStart)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox2), Me.dte_CMeetng)
        AppHelpers.LocationSetter.SetLocation(Me.GroupBox2, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583848), AppHelpers.EnumLookup.GetInt(583852)))
        AppHelpers.ControlNameSetter.Apply(Me.GroupBox2, AppHelpers.ManifestDataHolder.GetString2(41846))
        AppHelpers.SizeSetter.Apply(Me.GroupBox2, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583856), AppHelpers.EnumLookup.GetInt(583860)))
        AppHelpers.TabIndexSetter.Apply(Me.GroupBox2, AppHelpers.EnumLookup.GetInt(583864))
        AppHelpers.TabStopSetter.Apply(Me.GroupBox2, AppHelpers.EnumLookup.GetInt(583868) <> 0)
        AppHelpers.ComponentTagSetter.Apply(Me.GroupBox2, AppHelpers.ManifestDataHolder.GetString2(25800))
        '
        'txt_period
        '
        Me.txt_period.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(583872), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        AppHelpers.ControlBackColorSetter.Apply(Me.txt_period, AppHelpers.ColorProvider.GetValue())
        Me.txt_period.Backcolor1 = AppHelpers.ColorProvider.GetValue()
        Me.txt_period.ConnectToListView = AppHelpers.EnumLookup.GetInt(583876) <> 0
        Me.txt_period.CustomInputTypeString = Nothing
        Me.txt_period.EnterColor = AppHelpers.ColorProvider.GetValue()
        Me.txt_period.EnterFocusColor = AppHelpers.FocusColorProvider.GetValue()
        Me.txt_period.EnterForeColor = AppHelpers.ForeColorProvider.GetValue()
        AppHelpers.ForeColorSetter.Apply(Me.txt_period, AppHelpers.ForeColorProvider.GetValue())
        Me.txt_period.HelpString = ""
        Me.txt_period.InputType = CType(AppHelpers.EnumLookup.GetInt(583880), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_period.IsValidated = AppHelpers.EnumLookup.GetInt(583884) <> 0
        Me.txt_period.LeaveColor = AppHelpers.ColorProvider.GetValue()
        Me.txt_period.LeaveFocusColor = AppHelpers.ColorProvider.GetValue()
        Me.txt_period.LeaveForeColor = AppHelpers.ForeColorProvider.GetValue()
        Me.txt_period.ListView = Nothing
        AppHelpers.LocationSetter.SetLocation(Me.txt_period, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583888), AppHelpers.EnumLookup.GetInt(583892)))
        Me.txt_period.MandatoryColor = AppHelpers.MandatoryColorProvider.GetValue()
        Me.txt_period.MandatoryField = AppHelpers.EnumLookup.GetInt(583896) <> 0
        Me.txt_period.Max = AppHelpers.EnumLookup.GetConstant(583900)
        AppHelpers.MaxLengthSetter.Apply(Me.txt_period, AppHelpers.EnumLookup.GetInt(583908))
        Me.txt_period.Min = AppHelpers.EnumLookup.GetConstant(583912)
        AppHelpers.ControlNameSetter.Apply(Me.txt_period, AppHelpers.ManifestDataHolder.GetString2(612895))
        Me.txt_period.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(583920) <> 0
        Me.txt_period.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(583924) <> 0
        Me.txt_period.Precision = CType(AppHelpers.EnumLookup.GetInt(583928), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_period.RegularExpression = Nothing
        Me.txt_period.RegularExpressionErrorMessage = Nothing
        Me.txt_period.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(583932)
        Me.txt_period.ShowHelp = AppHelpers.EnumLookup.GetInt(583936) <> 0
        Me.txt_period.ShowMessage = AppHelpers.EnumLookup.GetInt(583940) <> 0
        AppHelpers.SizeSetter.Apply(Me.txt_period, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583944), AppHelpers.EnumLookup.GetInt(583948)))
        AppHelpers.TabIndexSetter.Apply(Me.txt_period, AppHelpers.EnumLookup.GetInt(583952))
        AppHelpers.PickerTagSetter.Apply(Me.txt_period, AppHelpers.ResourceLookup3.GetString(resources, AppHelpers.ManifestDataHolder.GetString2(612916)))
        '
        'Label7
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label7, AppHelpers.EnumLookup.GetInt(583956) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label7, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583960), AppHelpers.EnumLookup.GetInt(583964)))
        AppHelpers.ControlNameSetter.Apply(Me.Label7, AppHelpers.ManifestDataHolder.GetString2(41540))
        AppHelpers.SizeSetter.Apply(Me.Label7, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583968), AppHelpers.EnumLookup.GetInt(583972)))
        AppHelpers.TabIndexSetter.Apply(Me.Label7, AppHelpers.EnumLookup.GetInt(583976))
        AppHelpers.LabelTextSetter.Apply(Me.Label7, AppHelpers.ManifestDataHolder.GetString2(612489))
        '
        'Label4
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label4, AppHelpers.EnumLookup.GetInt(583980) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label4, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(583984), AppHelpers.EnumLookup.GetInt(583988)))
        AppHelpers.ControlNameSetter.Apply(Me.Label4, AppHelpers.ManifestDataHolder.GetString2(8943))
        AppHelpers.SizeSetter.Apply(Me.Label4, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(583992), AppHelpers.EnumLookup.GetInt(583996)))
        AppHelpers.TabIndexSetter.Apply(Me.Label4, AppHelpers.EnumLookup.GetInt(584000))
        AppHelpers.LabelTextSetter.Apply(Me.Label4, AppHelpers.ManifestDataHolder.GetString2(612620))
        '
        'dte_CClosureEnd
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_CClosureEnd, AppHelpers.EnumLookup.GetInt(584004) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_CClosureEnd, CType(AppHelpers.EnumLookup.GetInt(584008), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_CClosureEnd, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584012), AppHelpers.EnumLookup.GetInt(584016)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_CClosureEnd, AppHelpers.ManifestDataHolder.GetString2(612945))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_CClosureEnd, AppHelpers.EnumLookup.GetInt(584020) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_CClosureEnd, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584024), AppHelpers.EnumLookup.GetInt(584028)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_CClosureEnd, AppHelpers.EnumLookup.GetInt(584032))
        AppHelpers.PickerTagSetter.Apply(Me.dte_CClosureEnd, AppHelpers.ResourceLookup3.GetString(resources, AppHelpers.ManifestDataHolder.GetString2(612976)))
        '
        'Label12
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label12, AppHelpers.EnumLookup.GetInt(584036) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label12, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584040), AppHelpers.EnumLookup.GetInt(584044)))
        AppHelpers.ControlNameSetter.Apply(Me.Label12, AppHelpers.ManifestDataHolder.GetString2(41372))
        AppHelpers.SizeSetter.Apply(Me.Label12, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584048), AppHelpers.EnumLookup.GetInt(584052)))
        AppHelpers.TabIndexSetter.Apply(Me.Label12, AppHelpers.EnumLookup.GetInt(584056))
        AppHelpers.LabelTextSetter.Apply(Me.Label12, AppHelpers.ManifestDataHolder.GetString2(612683))
        '
        'dte_CClosureStart
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_CClosureStart, AppHelpers.EnumLookup.GetInt(584060) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_CClosureStart, CType(AppHelpers.EnumLookup.GetInt(584064), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_CClosureStart, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584068), AppHelpers.EnumLookup.GetInt(584072)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_CClosureStart, AppHelpers.ManifestDataHolder.GetString2(613015))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_CClosureStart, AppHelpers.EnumLookup.GetInt(584076) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_CClosureStart, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584080), AppHelpers.EnumLookup.GetInt(584084)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_CClosureStart, AppHelpers.EnumLookup.GetInt(584088))
        AppHelpers.PickerTagSetter.Apply(Me.dte_CClosureStart, AppHelpers.ResourceLookup3.GetString(resources, AppHelpers.ManifestDataHolder.GetString2(613050)))
        '
        'Label5
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label5, AppHelpers.EnumLookup.GetInt(584092) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label5, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584096), AppHelpers.EnumLookup.GetInt(584100)))
        AppHelpers.ControlNameSetter.Apply(Me.Label5, AppHelpers.ManifestDataHolder.GetString2(8977))
        AppHelpers.SizeSetter.Apply(Me.Label5, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584104), AppHelpers.EnumLookup.GetInt(584108)))
        AppHelpers.TabIndexSetter.Apply(Me.Label5, AppHelpers.EnumLookup.GetInt(584112))
        AppHelpers.LabelTextSetter.Apply(Me.Label5, AppHelpers.ManifestDataHolder.GetString2(612620))
        '
        'dte_CEnd
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_CEnd, AppHelpers.EnumLookup.GetInt(584116) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_CEnd, CType(AppHelpers.EnumLookup.GetInt(584120), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_CEnd, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584124), AppHelpers.EnumLookup.GetInt(584128)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_CEnd, AppHelpers.ManifestDataHolder.GetString2(613093))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_CEnd, AppHelpers.EnumLookup.GetInt(584132) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_CEnd, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584136), AppHelpers.EnumLookup.GetInt(584140)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_CEnd, AppHelpers.EnumLookup.GetInt(584144))
        AppHelpers.PickerTagSetter.Apply(Me.dte_CEnd, AppHelpers.ManifestDataHolder.GetString2(625653))
        '
        'Label2
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label2, AppHelpers.EnumLookup.GetInt(584148) <> 0)
        AppHelpers.FontSetter.Apply(Me.Label2, AppHelpers.FontFactory.Create(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(584152), CType(AppHelpers.EnumLookup.GetInt(584156), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(584160), System.Drawing.GraphicsUnit), CByte(AppHelpers.EnumLookup.GetInt(584164))))
        AppHelpers.LocationSetter.SetLocation(Me.Label2, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584168), AppHelpers.EnumLookup.GetInt(584172)))
        AppHelpers.ControlNameSetter.Apply(Me.Label2, AppHelpers.ManifestDataHolder.GetString2(8873))
        AppHelpers.SizeSetter.Apply(Me.Label2, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584176), AppHelpers.EnumLookup.GetInt(584180)))
        AppHelpers.TabIndexSetter.Apply(Me.Label2, AppHelpers.EnumLookup.GetInt(584184))
        AppHelpers.LabelTextSetter.Apply(Me.Label2, AppHelpers.ManifestDataHolder.GetString2(613135))
        '
        'Label3
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label3, AppHelpers.EnumLookup.GetInt(584188) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label3, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584192), AppHelpers.EnumLookup.GetInt(584196)))
        AppHelpers.ControlNameSetter.Apply(Me.Label3, AppHelpers.ManifestDataHolder.GetString2(8907))
        AppHelpers.SizeSetter.Apply(Me.Label3, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584200), AppHelpers.EnumLookup.GetInt(584204)))
        AppHelpers.TabIndexSetter.Apply(Me.Label3, AppHelpers.EnumLookup.GetInt(584208))
        AppHelpers.LabelTextSetter.Apply(Me.Label3, AppHelpers.ManifestDataHolder.GetString2(612683))
        '
        'Label9
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label9, AppHelpers.EnumLookup.GetInt(584212) <> 0)
        AppHelpers.LocationSetter.SetLocation(Me.Label9, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584216), AppHelpers.EnumLookup.GetInt(584220)))
        AppHelpers.ControlNameSetter.Apply(Me.Label9, AppHelpers.ManifestDataHolder.GetString2(41514))
        AppHelpers.SizeSetter.Apply(Me.Label9, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584224), AppHelpers.EnumLookup.GetInt(584228)))
        AppHelpers.TabIndexSetter.Apply(Me.Label9, AppHelpers.EnumLookup.GetInt(584232))
        AppHelpers.LabelTextSetter.Apply(Me.Label9, AppHelpers.ManifestDataHolder.GetString2(369610))
        '
        'dte_CStart
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_CStart, AppHelpers.EnumLookup.GetInt(584236) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_CStart, CType(AppHelpers.EnumLookup.GetInt(584240), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_CStart, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584244), AppHelpers.EnumLookup.GetInt(584248)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_CStart, AppHelpers.ManifestDataHolder.GetString2(613220))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_CStart, AppHelpers.EnumLookup.GetInt(584252) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_CStart, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584256), AppHelpers.EnumLookup.GetInt(584260)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_CStart, AppHelpers.EnumLookup.GetInt(584264))
        AppHelpers.PickerTagSetter.Apply(Me.dte_CStart, AppHelpers.ManifestDataHolder.GetString2(626045))
        '
        'dte_CMeetng
        '
        AppHelpers.ControlEnabler.Apply(Me.dte_CMeetng, AppHelpers.EnumLookup.GetInt(584268) <> 0)
        AppHelpers.DatePickerFormatSetter.Apply(Me.dte_CMeetng, CType(AppHelpers.EnumLookup.GetInt(584272), System.Windows.Forms.DateTimePickerFormat))
        AppHelpers.LocationSetter.SetLocation(Me.dte_CMeetng, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584276), AppHelpers.EnumLookup.GetInt(584280)))
        AppHelpers.ControlNameSetter.Apply(Me.dte_CMeetng, AppHelpers.ManifestDataHolder.GetString2(613270))
        AppHelpers.DatePickerEnabler.Apply(Me.dte_CMeetng, AppHelpers.EnumLookup.GetInt(584284) <> 0)
        AppHelpers.SizeSetter.Apply(Me.dte_CMeetng, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584288), AppHelpers.EnumLookup.GetInt(584292)))
        AppHelpers.TabIndexSetter.Apply(Me.dte_CMeetng, AppHelpers.EnumLookup.GetInt(584296))
        AppHelpers.PickerTagSetter.Apply(Me.dte_CMeetng, AppHelpers.ResourceLookup3.GetString(resources, AppHelpers.ManifestDataHolder.GetString2(613293)))
        '
        'tgv_Taxonomy
        '
        AppHelpers.AllowAddRowsSetter.Apply(Me.tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(584300) <> 0)
        AppHelpers.AutoSizeSetter.Apply(Me.tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(584304) <> 0)
        AppHelpers.ColumnHeadersSetter.Apply(Me.tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(584308) <> 0)
        AppHelpers.RowDeletionAllower.Apply(Me.tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(584312) <> 0)
        AppHelpers.CellBorderStyleSetter.Apply(Me.tgv_Taxonomy, CType(AppHelpers.EnumLookup.GetInt(584316), System.Windows.Forms.DataGridViewCellBorderStyle))
        DirectCast(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).ChangeEscape = AppHelpers.EnumLookup.GetInt(584320) <> 0
        AppHelpers.CellStyleAlignmentSetter.Apply(DataGridViewCellStyle1, CType(AppHelpers.EnumLookup.GetInt(584324), System.Windows.Forms.DataGridViewContentAlignment))
        AppHelpers.StyleAppearanceSetter.Apply(DataGridViewCellStyle1, AppHelpers.BorderLabelHelper.GetValue())
        AppHelpers.StyleFontSetter.Apply(DataGridViewCellStyle1, AppHelpers.FontFactory.Create(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(584328), CType(AppHelpers.EnumLookup.GetInt(584332), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(584336), System.Drawing.GraphicsUnit), CByte(AppHelpers.EnumLookup.GetInt(584340))))
        AppHelpers.ChildNodeAdder.AddNode(DataGridViewCellStyle1, AppHelpers.GridForeColorProvider.GetValue())
        AppHelpers.SelectionBackColorSetter.Apply(DataGridViewCellStyle1, AppHelpers.GridSelectionColorProvider.GetValue())
        AppHelpers.CellSelectionForeColorSetter.Apply(DataGridViewCellStyle1, AppHelpers.SelectionForeColorProvider.GetValue())
        AppHelpers.CellWrapModeSetter.Apply(DataGridViewCellStyle1, CType(AppHelpers.EnumLookup.GetInt(584344), System.Windows.Forms.DataGridViewTriState))
        AppHelpers.DefaultCellStyleSetter.Apply(Me.tgv_Taxonomy, DataGridViewCellStyle1)
        AppHelpers.GridTabIndexSetter.Apply(Me.tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(584348))
        Dim gridColumns As System.Windows.Forms.DataGridViewColumnCollection = AppHelpers.ColumnsAccessor.GetItems(Me.tgv_Taxonomy)
        Dim columnArray As System.Windows.Forms.DataGridViewColumn() = New System.Windows.Forms.DataGridViewColumn(AppHelpers.EnumLookup.GetInt(584352) - 1) {}
        columnArray(AppHelpers.EnumLookup.GetInt(584356)) = Me.Clm_name
        columnArray(AppHelpers.EnumLookup.GetInt(584360)) = Me.clm_Notes
        columnArray(AppHelpers.EnumLookup.GetInt(584364)) = Me.Clm_CurrentYear
        columnArray(AppHelpers.EnumLookup.GetInt(584368)) = Me.clm_PrevYear
        columnArray(AppHelpers.EnumLookup.GetInt(584372)) = Me.Clm_LabelName
        columnArray(AppHelpers.EnumLookup.GetInt(584376)) = Me.clm_DisplayName
        AppHelpers.ColumnCollectionSetter.AddRange(gridColumns, columnArray)
        DirectCast(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).DataColumns = Nothing
        DirectCast(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).DataColumnsTable = Nothing
        DirectCast(Me.tgv_Taxonomy, GenericDataGridView.GenericDataGridView).DataConnection = Nothing
        AppHelpers.CellStyleAlignmentSetter.Apply(DataGridViewCellStyle2, CType(AppHelpers.EnumLookup.GetInt(584380), System.Windows.Forms.DataGridViewContentAlignment))
        AppHelpers.StyleAppearanceSetter.Apply(DataGridViewCellStyle2, AppHelpers.GridStyleColorProvider.GetValue())
        AppHelpers.StyleFontSetter.Apply(DataGridViewCellStyle2, AppHelpers.FontFactory.Create(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(584384), CType(AppHelpers.EnumLookup.GetInt(584388), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(584392), System.Drawing.GraphicsUnit), CByte(AppHelpers.EnumLookup.GetInt(584396))))
        AppHelpers.ChildNodeAdder.AddNode(DataGridViewCellStyle2, AppHelpers.EmptyColorProvider.GetValue())
        AppHelpers.SelectionBackColorSetter.Apply(DataGridViewCellStyle2, AppHelpers.GridSelectionColorProvider.GetValue())
        AppHelpers.CellSelectionForeColorSetter.Apply(DataGridViewCellStyle2, AppHelpers.SelectionForeColorProvider.GetValue())
        AppHelpers.CellWrapModeSetter.Apply(DataGridViewCellStyle2, CType(AppHelpers.EnumLookup.GetInt(584400), System.Windows.Forms.DataGridViewTriState))
        AppHelpers.GridRowStyleSetter.Apply(Me.tgv_Taxonomy, DataGridViewCellStyle2)
        AppHelpers.DockSetter.Apply(Me.tgv_Taxonomy, CType(AppHelpers.EnumLookup.GetInt(584404), System.Windows.Forms.DockStyle))
        AppHelpers.EditModeSetter.Apply(Me.tgv_Taxonomy, CType(AppHelpers.EnumLookup.GetInt(584408), System.Windows.Forms.DataGridViewEditMode))
        Me.tgv_Taxonomy.ImageList = Nothing
        AppHelpers.LocationSetter.SetLocation(Me.tgv_Taxonomy, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584412), AppHelpers.EnumLookup.GetInt(584416)))
        AppHelpers.MultiSelectSetter.Apply(Me.tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(584420) <> 0)
        AppHelpers.ControlNameSetter.Apply(Me.tgv_Taxonomy, AppHelpers.ManifestDataHolder.GetString2(32787))
        AppHelpers.CellStyleAlignmentSetter.Apply(DataGridViewCellStyle3, CType(AppHelpers.EnumLookup.GetInt(584424), System.Windows.Forms.DataGridViewContentAlignment))
        AppHelpers.StyleAppearanceSetter.Apply(DataGridViewCellStyle3, AppHelpers.BorderLabelHelper.GetValue())
        AppHelpers.StyleFontSetter.Apply(DataGridViewCellStyle3, AppHelpers.FontFactory.Create(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(584428), CType(AppHelpers.EnumLookup.GetInt(584432), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(584436), System.Drawing.GraphicsUnit), CByte(AppHelpers.EnumLookup.GetInt(584440))))
        AppHelpers.ChildNodeAdder.AddNode(DataGridViewCellStyle3, AppHelpers.GridForeColorProvider.GetValue())
        AppHelpers.SelectionBackColorSetter.Apply(DataGridViewCellStyle3, AppHelpers.GridSelectionColorProvider.GetValue())
        AppHelpers.CellSelectionForeColorSetter.Apply(DataGridViewCellStyle3, AppHelpers.SelectionForeColorProvider.GetValue())
        AppHelpers.CellWrapModeSetter.Apply(DataGridViewCellStyle3, CType(AppHelpers.EnumLookup.GetInt(584444), System.Windows.Forms.DataGridViewTriState))
        AppHelpers.RowHeaderStyleSetter.Apply(Me.tgv_Taxonomy, DataGridViewCellStyle3)
        AppHelpers.RowHeadersSetter.Apply(Me.tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(584448) <> 0)
        AppHelpers.GridSelectionModeSetter.Apply(Me.tgv_Taxonomy, CType(AppHelpers.EnumLookup.GetInt(584452), System.Windows.Forms.DataGridViewSelectionMode))
        AppHelpers.SizeSetter.Apply(Me.tgv_Taxonomy, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584456), AppHelpers.EnumLookup.GetInt(584460)))
        AppHelpers.TabIndexSetter.Apply(Me.tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(584464))
        '
        'Clm_name
        '
        Me.Clm_name.DefaultNodeImage = Nothing
        AppHelpers.ColumnHeaderTextSetter.Apply(Me.Clm_name, AppHelpers.ManifestDataHolder.GetString2(25774))
        AppHelpers.ColumnNameSetter.Apply(Me.Clm_name, AppHelpers.ManifestDataHolder.GetString2(355944))
        AppHelpers.ColumnSortModeSetter.Apply(Me.Clm_name, CType(AppHelpers.EnumLookup.GetInt(584468), System.Windows.Forms.DataGridViewColumnSortMode))
        AppHelpers.ColumnWidthSetter.Apply(Me.Clm_name, AppHelpers.EnumLookup.GetInt(584472))
        '
        'clm_Notes
        '
        AppHelpers.ColumnHeaderTextSetter.Apply(Me.clm_Notes, AppHelpers.ManifestDataHolder.GetString2(355961))
        AppHelpers.ColumnNameSetter.Apply(Me.clm_Notes, AppHelpers.ManifestDataHolder.GetString2(355972))
        AppHelpers.ColumnSortModeSetter.Apply(Me.clm_Notes, CType(AppHelpers.EnumLookup.GetInt(584476), System.Windows.Forms.DataGridViewColumnSortMode))
        AppHelpers.ColumnWidthSetter.Apply(Me.clm_Notes, AppHelpers.EnumLookup.GetInt(584480))
        '
        'Clm_CurrentYear
        '
        AppHelpers.CellStyleAlignmentSetter.Apply(DataGridViewCellStyle4, CType(AppHelpers.EnumLookup.GetInt(584484), System.Windows.Forms.DataGridViewContentAlignment))
        AppHelpers.ColumnStyleSetter.Apply(Me.Clm_CurrentYear, DataGridViewCellStyle4)
        AppHelpers.ColumnHeaderTextSetter.Apply(Me.Clm_CurrentYear, AppHelpers.ManifestDataHolder.GetString2(25800))
        AppHelpers.ColumnNameSetter.Apply(Me.Clm_CurrentYear, AppHelpers.ManifestDataHolder.GetString2(355991))
        AppHelpers.ColumnSortModeSetter.Apply(Me.Clm_CurrentYear, CType(AppHelpers.EnumLookup.GetInt(584488), System.Windows.Forms.DataGridViewColumnSortMode))
        '
        'clm_PrevYear
        '
        AppHelpers.CellStyleAlignmentSetter.Apply(DataGridViewCellStyle5, CType(AppHelpers.EnumLookup.GetInt(584492), System.Windows.Forms.DataGridViewContentAlignment))
        AppHelpers.ColumnStyleSetter.Apply(Me.clm_PrevYear, DataGridViewCellStyle5)
        AppHelpers.ColumnHeaderTextSetter.Apply(Me.clm_PrevYear, AppHelpers.ManifestDataHolder.GetString2(25846))
        AppHelpers.ColumnNameSetter.Apply(Me.clm_PrevYear, AppHelpers.ManifestDataHolder.GetString2(356022))
        AppHelpers.ColumnSortModeSetter.Apply(Me.clm_PrevYear, CType(AppHelpers.EnumLookup.GetInt(584496), System.Windows.Forms.DataGridViewColumnSortMode))
        '
        'Clm_LabelName
        '
        AppHelpers.ColumnHeaderTextSetter.Apply(Me.Clm_LabelName, AppHelpers.ManifestDataHolder.GetString2(82257))
        AppHelpers.ColumnNameSetter.Apply(Me.Clm_LabelName, AppHelpers.ManifestDataHolder.GetString2(356047))
        AppHelpers.ColumnSortModeSetter.Apply(Me.Clm_LabelName, CType(AppHelpers.EnumLookup.GetInt(584500), System.Windows.Forms.DataGridViewColumnSortMode))
        AppHelpers.ColumnReadOnlySetter.Apply(Me.Clm_LabelName, AppHelpers.EnumLookup.GetInt(584504) <> 0)
        '
        'clm_DisplayName
        '
        AppHelpers.ColumnHeaderTextSetter.Apply(Me.clm_DisplayName, AppHelpers.ManifestDataHolder.GetString2(107664))
        AppHelpers.ColumnNameSetter.Apply(Me.clm_DisplayName, AppHelpers.ManifestDataHolder.GetString2(32827))
        AppHelpers.ColumnSortModeSetter.Apply(Me.clm_DisplayName, CType(AppHelpers.EnumLookup.GetInt(584508), System.Windows.Forms.DataGridViewColumnSortMode))
        AppHelpers.ColumnReadOnlySetter.Apply(Me.clm_DisplayName, AppHelpers.EnumLookup.GetInt(584512) <> 0)
        '
        'CurrentYearToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.CurrentYearToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292635))
        AppHelpers.ItemSizeSetter.Apply(Me.CurrentYearToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584516), AppHelpers.EnumLookup.GetInt(584520)))
        AppHelpers.ItemTagSetter.Apply(Me.CurrentYearToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(25800))
        '
        'PreviousYearToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.PreviousYearToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292692))
        AppHelpers.ItemSizeSetter.Apply(Me.PreviousYearToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584524), AppHelpers.EnumLookup.GetInt(584528)))
        AppHelpers.ItemTagSetter.Apply(Me.PreviousYearToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(25846))
        '
        'EditFootNoteToolStripMenuItem
        '
        Dim editFootNoteItems As System.Windows.Forms.ToolStripItemCollection = AppHelpers.DropDownItemsAccessor.GetItems(Me.EditFootNoteToolStripMenuItem)
        Dim editFootNoteArray As System.Windows.Forms.ToolStripItem() = New System.Windows.Forms.ToolStripItem(AppHelpers.EnumLookup.GetInt(584532) - 1) {}
        editFootNoteArray(AppHelpers.EnumLookup.GetInt(584536)) = Me.CurrentYearToolStripMenuItem1
        editFootNoteArray(AppHelpers.EnumLookup.GetInt(584540)) = Me.PreviousYearToolStripMenuItem1
        AppHelpers.ItemsArrayUtil.AddRange(editFootNoteItems, editFootNoteArray)
        AppHelpers.ItemNameSetter.Apply(Me.EditFootNoteToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357815))
        AppHelpers.ItemSizeSetter.Apply(Me.EditFootNoteToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584544), AppHelpers.EnumLookup.GetInt(584548)))
        AppHelpers.ItemTagSetter.Apply(Me.EditFootNoteToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(364763))
        '
        'CurrentYearToolStripMenuItem1
        '
        AppHelpers.ItemNameSetter.Apply(Me.CurrentYearToolStripMenuItem1, AppHelpers.ManifestDataHolder.GetString2(357895))
        AppHelpers.ItemSizeSetter.Apply(Me.CurrentYearToolStripMenuItem1, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584552), AppHelpers.EnumLookup.GetInt(584556)))
        AppHelpers.ItemTagSetter.Apply(Me.CurrentYearToolStripMenuItem1, AppHelpers.ManifestDataHolder.GetString2(25800))
        '
        'PreviousYearToolStripMenuItem1
        '
        AppHelpers.ItemNameSetter.Apply(Me.PreviousYearToolStripMenuItem1, AppHelpers.ManifestDataHolder.GetString2(357954))
        AppHelpers.ItemSizeSetter.Apply(Me.PreviousYearToolStripMenuItem1, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584560), AppHelpers.EnumLookup.GetInt(584564)))
        AppHelpers.ItemTagSetter.Apply(Me.PreviousYearToolStripMenuItem1, AppHelpers.ManifestDataHolder.GetString2(25846))
        '
        'AddFootNoteToolStripMenuItem
        '
        Dim addFootNoteItems As System.Windows.Forms.ToolStripItemCollection = AppHelpers.DropDownItemsAccessor.GetItems(Me.AddFootNoteToolStripMenuItem)
        Dim addFootNoteArray As System.Windows.Forms.ToolStripItem() = New System.Windows.Forms.ToolStripItem(AppHelpers.EnumLookup.GetInt(584568) - 1) {}
        addFootNoteArray(AppHelpers.EnumLookup.GetInt(584572)) = Me.CurrentYearToolStripMenuItem
        addFootNoteArray(AppHelpers.EnumLookup.GetInt(584576)) = Me.PreviousYearToolStripMenuItem
        AppHelpers.ItemsArrayUtil.AddRange(addFootNoteItems, addFootNoteArray)
        AppHelpers.ItemNameSetter.Apply(Me.AddFootNoteToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292549))
        AppHelpers.ItemSizeSetter.Apply(Me.AddFootNoteToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584580), AppHelpers.EnumLookup.GetInt(584584)))
        AppHelpers.ItemTagSetter.Apply(Me.AddFootNoteToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357788))
        '
        'GoToLinkedCellToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.GoToLinkedCellToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357725))
        AppHelpers.MenuItemTextSetter.Apply(Me.GoToLinkedCellToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(293059))
        AppHelpers.ItemSizeSetter.Apply(Me.GoToLinkedCellToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584588), AppHelpers.EnumLookup.GetInt(584592)))
        AppHelpers.ItemTagSetter.Apply(Me.GoToLinkedCellToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(293064))
        '
        'LinkScheduleToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.LinkScheduleToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357408))
        AppHelpers.ItemSizeSetter.Apply(Me.LinkScheduleToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584596), AppHelpers.EnumLookup.GetInt(584600)))
        AppHelpers.ItemTagSetter.Apply(Me.LinkScheduleToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357467))
        AppHelpers.MenuItemStateSetter.Apply(Me.LinkScheduleToolStripMenuItem, AppHelpers.EnumLookup.GetInt(584604) <> 0)
        '
        'RemoveScheduleToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.RemoveScheduleToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357494))
        AppHelpers.ItemSizeSetter.Apply(Me.RemoveScheduleToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584608), AppHelpers.EnumLookup.GetInt(584612)))
        AppHelpers.ItemTagSetter.Apply(Me.RemoveScheduleToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(293591))
        AppHelpers.MenuItemStateSetter.Apply(Me.RemoveScheduleToolStripMenuItem, AppHelpers.EnumLookup.GetInt(584616) <> 0)
        '
        'AddNoteNoToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.AddNoteNoToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357557))
        AppHelpers.MenuItemTextSetter.Apply(Me.AddNoteNoToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(293156))
        AppHelpers.ItemSizeSetter.Apply(Me.AddNoteNoToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584620), AppHelpers.EnumLookup.GetInt(584624)))
        AppHelpers.ItemTagSetter.Apply(Me.AddNoteNoToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357610))
        '
        'RemoveNoteNoToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.RemoveNoteNoToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357635))
        AppHelpers.ItemSizeSetter.Apply(Me.RemoveNoteNoToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584628), AppHelpers.EnumLookup.GetInt(584632)))
        AppHelpers.ItemTagSetter.Apply(Me.RemoveNoteNoToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357694))
        '
        'ChangeSignToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.ChangeSignToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292871))
        AppHelpers.MenuItemTextSetter.Apply(Me.ChangeSignToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(358084))
        AppHelpers.ItemSizeSetter.Apply(Me.ChangeSignToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584636), AppHelpers.EnumLookup.GetInt(584640)))
        AppHelpers.ItemTagSetter.Apply(Me.ChangeSignToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292939))
        '
        'ContextMenuStrip2
        '
        Dim menuStrip2Items As System.Windows.Forms.ToolStripItemCollection = AppHelpers.ContextMenuItemsReader.GetItems(Me.ContextMenuStrip2)
        Dim menuStrip2Array As System.Windows.Forms.ToolStripItem() = New System.Windows.Forms.ToolStripItem(AppHelpers.EnumLookup.GetInt(584644) - 1) {}
        menuStrip2Array(AppHelpers.EnumLookup.GetInt(584648)) = Me.AddToolStripMenuItem
        menuStrip2Array(AppHelpers.EnumLookup.GetInt(584652)) = Me.ReplaceToolStripMenuItem
        AppHelpers.ItemsArrayUtil.AddRange(menuStrip2Items, menuStrip2Array)
        AppHelpers.ControlNameSetter.Apply(Me.ContextMenuStrip2, AppHelpers.ManifestDataHolder.GetString2(7719))
        AppHelpers.SizeSetter.Apply(Me.ContextMenuStrip2, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584656), AppHelpers.EnumLookup.GetInt(584660)))
        '
        'AddToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.AddToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(358501))
        AppHelpers.ItemSizeSetter.Apply(Me.AddToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584664), AppHelpers.EnumLookup.GetInt(584668)))
        AppHelpers.ItemTagSetter.Apply(Me.AddToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(32923))
        '
        'ReplaceToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.ReplaceToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(358542))
        AppHelpers.ItemSizeSetter.Apply(Me.ReplaceToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584672), AppHelpers.EnumLookup.GetInt(584676)))
        AppHelpers.ItemTagSetter.Apply(Me.ReplaceToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(76585))
        '
        'ExpandAllToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.ExpandAllToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(293186))
        AppHelpers.ItemSizeSetter.Apply(Me.ExpandAllToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584680), AppHelpers.EnumLookup.GetInt(584684)))
        AppHelpers.ItemTagSetter.Apply(Me.ExpandAllToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(293239))
        '
        'PropertiesToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.PropertiesToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292383))
        AppHelpers.MenuItemTextSetter.Apply(Me.PropertiesToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(265971))
        AppHelpers.ItemSizeSetter.Apply(Me.PropertiesToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584688), AppHelpers.EnumLookup.GetInt(584692)))
        AppHelpers.ItemTagSetter.Apply(Me.PropertiesToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292438))
        '
        'RemoveFootNoteToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.RemoveFootNoteToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(358099))
        AppHelpers.ItemSizeSetter.Apply(Me.RemoveFootNoteToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584696), AppHelpers.EnumLookup.GetInt(584700)))
        AppHelpers.ItemTagSetter.Apply(Me.RemoveFootNoteToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(358162))
        '
        'GoToNoteToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.GoToNoteToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(358195))
        AppHelpers.MenuItemTextSetter.Apply(Me.GoToNoteToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292265))
        AppHelpers.ItemSizeSetter.Apply(Me.GoToNoteToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584704), AppHelpers.EnumLookup.GetInt(584708)))
        AppHelpers.ItemTagSetter.Apply(Me.GoToNoteToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(358246))
        '
        'GoToParentToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.GoToParentToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(293507))
        AppHelpers.MenuItemTextSetter.Apply(Me.GoToParentToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292265))
        AppHelpers.ItemSizeSetter.Apply(Me.GoToParentToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584712), AppHelpers.EnumLookup.GetInt(584716)))
        AppHelpers.ItemTagSetter.Apply(Me.GoToParentToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(292270))
        '
        'ViewDetailsToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.ViewDetailsToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(358267))
        AppHelpers.MenuItemTextSetter.Apply(Me.ViewDetailsToolStripMenuItem, "")
        AppHelpers.ItemSizeSetter.Apply(Me.ViewDetailsToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584720), AppHelpers.EnumLookup.GetInt(584724)))
        AppHelpers.ItemTagSetter.Apply(Me.ViewDetailsToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(358324))
        '
        'RemoveTaggingToolStripMenuItem
        '
        AppHelpers.ItemNameSetter.Apply(Me.RemoveTaggingToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357318))
        AppHelpers.MenuItemTextSetter.Apply(Me.RemoveTaggingToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(122209))
        AppHelpers.ItemSizeSetter.Apply(Me.RemoveTaggingToolStripMenuItem, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584728), AppHelpers.EnumLookup.GetInt(584732)))
        AppHelpers.ItemTagSetter.Apply(Me.RemoveTaggingToolStripMenuItem, AppHelpers.ManifestDataHolder.GetString2(357379))
        '
        'ContextMenuStrip1
        '
        Dim menuStrip1Items As System.Windows.Forms.ToolStripItemCollection = AppHelpers.ContextMenuItemsReader.GetItems(Me.ContextMenuStrip1)
        Dim menuStrip1Array As System.Windows.Forms.ToolStripItem() = New System.Windows.Forms.ToolStripItem(AppHelpers.EnumLookup.GetInt(584736) - 1) {}
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584740)) = Me.RemoveTaggingToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584744)) = Me.LinkScheduleToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584748)) = Me.RemoveScheduleToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584752)) = Me.AddNoteNoToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584756)) = Me.RemoveNoteNoToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584760)) = Me.GoToLinkedCellToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584764)) = Me.AddFootNoteToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584768)) = Me.EditFootNoteToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584772)) = Me.ChangeSignToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584776)) = Me.RemoveFootNoteToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584780)) = Me.GoToNoteToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584784)) = Me.GoToParentToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584788)) = Me.ViewDetailsToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584792)) = Me.PropertiesToolStripMenuItem
        menuStrip1Array(AppHelpers.EnumLookup.GetInt(584796)) = Me.ExpandAllToolStripMenuItem
        AppHelpers.ItemsArrayUtil.AddRange(menuStrip1Items, menuStrip1Array)
        AppHelpers.ControlNameSetter.Apply(Me.ContextMenuStrip1, AppHelpers.ManifestDataHolder.GetString2(7719))
        AppHelpers.SizeSetter.Apply(Me.ContextMenuStrip1, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584800), AppHelpers.EnumLookup.GetInt(584804)))
        '
        'SplitContainer2
        '
        AppHelpers.DockStyleSetter.Apply(Me.SplitContainer2, CType(AppHelpers.EnumLookup.GetInt(584808), System.Windows.Forms.DockStyle))
        AppHelpers.LocationSetter.SetLocation(Me.SplitContainer2, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584812), AppHelpers.EnumLookup.GetInt(584816)))
        AppHelpers.ControlNameSetter.Apply(Me.SplitContainer2, AppHelpers.ManifestDataHolder.GetString2(26859))
        AppHelpers.OrientationSetter.Apply(Me.SplitContainer2, CType(AppHelpers.EnumLookup.GetInt(584820), System.Windows.Forms.Orientation))
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer2)), Me.SplitContainer3)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer2)), Me.Button3)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer2)), Me.btn_Close)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer2)), Me.lbl_Message)
        AppHelpers.SizeSetter.Apply(Me.SplitContainer2, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584824), AppHelpers.EnumLookup.GetInt(584828)))
        AppHelpers.SplitterDistanceSetter.Apply(Me.SplitContainer2, AppHelpers.EnumLookup.GetInt(584832))
        AppHelpers.TabIndexSetter.Apply(Me.SplitContainer2, AppHelpers.EnumLookup.GetInt(584836))
        '
        'Button3
        '
        AppHelpers.ButtonImageSetter.Apply(Me.Button3, CType(AppHelpers.ResourceImageLoader.GetObject(resources, AppHelpers.ManifestDataHolder.GetString2(149304)), System.Drawing.Image))
        AppHelpers.FontSetter.Apply(Me.Button3, AppHelpers.FontFactory.Create(AppHelpers.ManifestDataHolder.GetString2(26693), AppHelpers.EnumLookup.DecodeFloat(584840), CType(AppHelpers.EnumLookup.GetInt(584844), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(584848), System.Drawing.GraphicsUnit), CByte(AppHelpers.EnumLookup.GetInt(584852))))
        AppHelpers.LocationSetter.SetLocation(Me.Button3, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584856), AppHelpers.EnumLookup.GetInt(584860)))
        AppHelpers.ControlNameSetter.Apply(Me.Button3, AppHelpers.ManifestDataHolder.GetString2(39978))
        AppHelpers.SizeSetter.Apply(Me.Button3, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584864), AppHelpers.EnumLookup.GetInt(584868)))
        AppHelpers.TabIndexSetter.Apply(Me.Button3, AppHelpers.EnumLookup.GetInt(584872))
        AppHelpers.ButtonTextSetter.Apply(Me.Button3, AppHelpers.ManifestDataHolder.GetString2(301631))
        AppHelpers.EnabledSetter.Apply(Me.Button3, AppHelpers.EnumLookup.GetInt(584876) <> 0)
        '
        'btn_Close
        '
        AppHelpers.ButtonImageSetter.Apply(Me.btn_Close, CType(AppHelpers.ResourceImageLoader.GetObject(resources, AppHelpers.ManifestDataHolder.GetString2(39167)), System.Drawing.Image))
        AppHelpers.FontSetter.Apply(Me.btn_Close, AppHelpers.FontFactory.Create(AppHelpers.ManifestDataHolder.GetString2(26693), AppHelpers.EnumLookup.DecodeFloat(584880), CType(AppHelpers.EnumLookup.GetInt(584884), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(584888), System.Drawing.GraphicsUnit), CByte(AppHelpers.EnumLookup.GetInt(584892))))
        AppHelpers.ButtonAlignSetter.Apply(Me.btn_Close, CType(AppHelpers.EnumLookup.GetInt(584896), System.Drawing.ContentAlignment))
        AppHelpers.LocationSetter.SetLocation(Me.btn_Close, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584900), AppHelpers.EnumLookup.GetInt(584904)))
        AppHelpers.ControlNameSetter.Apply(Me.btn_Close, AppHelpers.ManifestDataHolder.GetString2(26179))
        AppHelpers.SizeSetter.Apply(Me.btn_Close, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584908), AppHelpers.EnumLookup.GetInt(584912)))
        AppHelpers.TabIndexSetter.Apply(Me.btn_Close, AppHelpers.EnumLookup.GetInt(584916))
        AppHelpers.ButtonTextSetter.Apply(Me.btn_Close, AppHelpers.ManifestDataHolder.GetString2(24582))
        AppHelpers.EnabledSetter.Apply(Me.btn_Close, AppHelpers.EnumLookup.GetInt(584920) <> 0)
        '
        'lbl_Message
        '
        AppHelpers.LabelAutoSizeSetter.Apply(Me.lbl_Message, AppHelpers.EnumLookup.GetInt(584924) <> 0)
        AppHelpers.FontSetter.Apply(Me.lbl_Message, AppHelpers.FontFactory.Create(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(584928), CType(AppHelpers.EnumLookup.GetInt(584932), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(584936), System.Drawing.GraphicsUnit), CByte(AppHelpers.EnumLookup.GetInt(584940))))
        AppHelpers.LocationSetter.SetLocation(Me.lbl_Message, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584944), AppHelpers.EnumLookup.GetInt(584948)))
        AppHelpers.ControlNameSetter.Apply(Me.lbl_Message, AppHelpers.ManifestDataHolder.GetString2(292962))
        AppHelpers.SizeSetter.Apply(Me.lbl_Message, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584952), AppHelpers.EnumLookup.GetInt(584956)))
        AppHelpers.TabIndexSetter.Apply(Me.lbl_Message, AppHelpers.EnumLookup.GetInt(584960))
        '
        'btn_Search
        '
        AppHelpers.ButtonImageSetter.Apply(Me.btn_Search, CType(AppHelpers.ResourceImageLoader.GetObject(resources, AppHelpers.ManifestDataHolder.GetString2(9982)), System.Drawing.Image))
        AppHelpers.FontSetter.Apply(Me.btn_Search, AppHelpers.FontFactory.Create(AppHelpers.ManifestDataHolder.GetString2(26693), AppHelpers.EnumLookup.DecodeFloat(584964), CType(AppHelpers.EnumLookup.GetInt(584968), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(584972), System.Drawing.GraphicsUnit), CByte(AppHelpers.EnumLookup.GetInt(584976))))
        AppHelpers.LocationSetter.SetLocation(Me.btn_Search, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(584980), AppHelpers.EnumLookup.GetInt(584984)))
        AppHelpers.ControlNameSetter.Apply(Me.btn_Search, AppHelpers.ManifestDataHolder.GetString2(10035))
        AppHelpers.SizeSetter.Apply(Me.btn_Search, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(584988), AppHelpers.EnumLookup.GetInt(584992)))
        AppHelpers.TabIndexSetter.Apply(Me.btn_Search, AppHelpers.EnumLookup.GetInt(584996))
        AppHelpers.ButtonTextSetter.Apply(Me.btn_Search, AppHelpers.ManifestDataHolder.GetString2(75765))
        AppHelpers.EnabledSetter.Apply(Me.btn_Search, AppHelpers.EnumLookup.GetInt(585000) <> 0)
        '
        'GroupBox1
        '
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox1), Me.WebCombo1)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox1), Me.btn_Search)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(Me.GroupBox1), Me.WebTextBox1)
        AppHelpers.LocationSetter.SetLocation(Me.GroupBox1, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(585004), AppHelpers.EnumLookup.GetInt(585008)))
        AppHelpers.ControlNameSetter.Apply(Me.GroupBox1, AppHelpers.ManifestDataHolder.GetString2(40014))
        AppHelpers.SizeSetter.Apply(Me.GroupBox1, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(585012), AppHelpers.EnumLookup.GetInt(585016)))
        AppHelpers.TabIndexSetter.Apply(Me.GroupBox1, AppHelpers.EnumLookup.GetInt(585020))
        AppHelpers.TabStopSetter.Apply(Me.GroupBox1, AppHelpers.EnumLookup.GetInt(585024) <> 0)
        '
        'WebCombo1
        '
        AppHelpers.ComboColorSetter.Apply(Me.WebCombo1, AppHelpers.ColorProvider.GetValue())
        CBalloonToolTip1.BackColor = CLng(AppHelpers.EnumLookup.GetInt(585028))
        CBalloonToolTip1.Centered = AppHelpers.EnumLookup.GetInt(585032) <> 0
        CBalloonToolTip1.DelayTime = AppHelpers.EnumLookup.GetInt(585036)
        CBalloonToolTip1.ForeColor = CLng(AppHelpers.EnumLookup.GetInt(585040))
        CBalloonToolTip1.Icon = CType(AppHelpers.EnumLookup.GetInt(585044), Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        CBalloonToolTip1.PopupOnDemand = AppHelpers.EnumLookup.GetInt(585048) <> 0
        CBalloonToolTip1.Style = CType(AppHelpers.EnumLookup.GetInt(585052), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = AppHelpers.EnumLookup.GetInt(585056)
        Me.WebCombo1.BaloonToolTip = CBalloonToolTip1
        AppHelpers.ComboStyleSetter.Apply(Me.WebCombo1, CType(AppHelpers.EnumLookup.GetInt(585060), System.Windows.Forms.ComboBoxStyle))
        Me.WebCombo1.EnterColor = AppHelpers.FocusColorProvider.GetValue()
        Me.WebCombo1.EnterForeColor = AppHelpers.ForeColorProvider.GetValue()
        AppHelpers.ComboEnterForeColorSetter.Apply(Me.WebCombo1, AppHelpers.ForeColorProvider.GetValue())
        AppHelpers.ComboFlagHelper.Apply(Me.WebCombo1, AppHelpers.EnumLookup.GetInt(585064) <> 0)
        Dim comboItems As System.Windows.Forms.ComboBox.ObjectCollection = AppHelpers.ComboItemsProvider.GetItems(Me.WebCombo1)
        Dim comboArray As Object() = New Object(AppHelpers.EnumLookup.GetInt(585068) - 1) {}
        comboArray(AppHelpers.EnumLookup.GetInt(585072)) = AppHelpers.ManifestDataHolder.GetString2(218516)
        comboArray(AppHelpers.EnumLookup.GetInt(585076)) = AppHelpers.ManifestDataHolder.GetString2(218543)
        AppHelpers.ItemsAdder.AddRange(comboItems, comboArray)
        Me.WebCombo1.LeaveColor = AppHelpers.ColorProvider.GetValue()
        Me.WebCombo1.LeaveForeColor = AppHelpers.ForeColorProvider.GetValue()
        AppHelpers.LocationSetter.SetLocation(Me.WebCombo1, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(585080), AppHelpers.EnumLookup.GetInt(585084)))
        AppHelpers.ControlNameSetter.Apply(Me.WebCombo1, AppHelpers.ManifestDataHolder.GetString2(39623))
        AppHelpers.SizeSetter.Apply(Me.WebCombo1, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(585088), AppHelpers.EnumLookup.GetInt(585092)))
        AppHelpers.TabIndexSetter.Apply(Me.WebCombo1, AppHelpers.EnumLookup.GetInt(585096))
        Me.WebCombo1.Text_Align = CType(AppHelpers.EnumLookup.GetInt(585100), WebControl.WebCombo.MText_Align)
        '
        'WebTextBox1
        '
        Me.WebTextBox1.AutoFormat = CType(AppHelpers.EnumLookup.GetInt(585104), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        AppHelpers.ControlBackColorSetter.Apply(Me.WebTextBox1, AppHelpers.ColorProvider.GetValue())
        Me.WebTextBox1.Backcolor1 = AppHelpers.ColorProvider.GetValue()
        Me.WebTextBox1.ConnectToListView = AppHelpers.EnumLookup.GetInt(585108) <> 0
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = AppHelpers.ColorProvider.GetValue()
        Me.WebTextBox1.EnterFocusColor = AppHelpers.FocusColorProvider.GetValue()
        Me.WebTextBox1.EnterForeColor = AppHelpers.ForeColorProvider.GetValue()
        AppHelpers.ForeColorSetter.Apply(Me.WebTextBox1, AppHelpers.ForeColorProvider.GetValue())
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = CType(AppHelpers.EnumLookup.GetInt(585112), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.WebTextBox1.IsValidated = AppHelpers.EnumLookup.GetInt(585116) <> 0
        Me.WebTextBox1.LeaveColor = AppHelpers.ColorProvider.GetValue()
        Me.WebTextBox1.LeaveFocusColor = AppHelpers.ColorProvider.GetValue()
        Me.WebTextBox1.LeaveForeColor = AppHelpers.ForeColorProvider.GetValue()
        Me.WebTextBox1.ListView = Nothing
        AppHelpers.LocationSetter.SetLocation(Me.WebTextBox1, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(585120), AppHelpers.EnumLookup.GetInt(585124)))
        Me.WebTextBox1.MandatoryColor = AppHelpers.MandatoryColorProvider.GetValue()
        Me.WebTextBox1.MandatoryField = AppHelpers.EnumLookup.GetInt(585128) <> 0
        Me.WebTextBox1.Max = AppHelpers.EnumLookup.GetConstant(585132)
        Me.WebTextBox1.Min = AppHelpers.EnumLookup.GetConstant(585140)
        AppHelpers.ControlNameSetter.Apply(Me.WebTextBox1, AppHelpers.ManifestDataHolder.GetString2(217655))
        Me.WebTextBox1.OnEnterBackMoveFocus = AppHelpers.EnumLookup.GetInt(585148) <> 0
        Me.WebTextBox1.OnLeftRightMoveFocus = AppHelpers.EnumLookup.GetInt(585152) <> 0
        Me.WebTextBox1.Precision = CType(AppHelpers.EnumLookup.GetInt(585156), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = AppHelpers.EnumLookup.GetInt(585160)
        Me.WebTextBox1.ShowHelp = AppHelpers.EnumLookup.GetInt(585164) <> 0
        Me.WebTextBox1.ShowMessage = AppHelpers.EnumLookup.GetInt(585168) <> 0
        AppHelpers.SizeSetter.Apply(Me.WebTextBox1, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(585172), AppHelpers.EnumLookup.GetInt(585176)))
        AppHelpers.TabIndexSetter.Apply(Me.WebTextBox1, AppHelpers.EnumLookup.GetInt(585180))
        AppHelpers.ControlTextWriter.Apply(Me.WebTextBox1, AppHelpers.ManifestDataHolder.GetString2(217678))
        '
        'SplitContainer1
        '
        AppHelpers.DockStyleSetter.Apply(Me.SplitContainer1, CType(AppHelpers.EnumLookup.GetInt(585184), System.Windows.Forms.DockStyle))
        AppHelpers.LocationSetter.SetLocation(Me.SplitContainer1, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(585188), AppHelpers.EnumLookup.GetInt(585192)))
        AppHelpers.ControlNameSetter.Apply(Me.SplitContainer1, AppHelpers.ManifestDataHolder.GetString2(26523))
        AppHelpers.OrientationSetter.Apply(Me.SplitContainer1, CType(AppHelpers.EnumLookup.GetInt(585196), System.Windows.Forms.Orientation))
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer1)), Me.GroupBox1)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer1)), Me.Label1)
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer1)), Me.SplitContainer2)
        AppHelpers.SizeSetter.Apply(Me.SplitContainer1, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(585200), AppHelpers.EnumLookup.GetInt(585204)))
        AppHelpers.SplitterDistanceSetter.Apply(Me.SplitContainer1, AppHelpers.EnumLookup.GetInt(585208))
        AppHelpers.TabIndexSetter.Apply(Me.SplitContainer1, AppHelpers.EnumLookup.GetInt(585212))
        '
        'Label1
        '
        AppHelpers.AnchorSetter.Apply(Me.Label1, CType(AppHelpers.EnumLookup.GetInt(585216), System.Windows.Forms.AnchorStyles))
        AppHelpers.LabelAutoSizeSetter.Apply(Me.Label1, AppHelpers.EnumLookup.GetInt(585220) <> 0)
        AppHelpers.FontSetter.Apply(Me.Label1, AppHelpers.FontFactory.Create(AppHelpers.ManifestDataHolder.GetString2(8475), AppHelpers.EnumLookup.DecodeFloat(585224), CType(AppHelpers.EnumLookup.GetInt(585228), System.Drawing.FontStyle), CType(AppHelpers.EnumLookup.GetInt(585232), System.Drawing.GraphicsUnit), CByte(AppHelpers.EnumLookup.GetInt(585236))))
        AppHelpers.BackColorSetter2.Apply(Me.Label1, AppHelpers.DefaultTextColorProvider.GetValue())
        AppHelpers.LocationSetter.SetLocation(Me.Label1, New System.Drawing.Point(AppHelpers.EnumLookup.GetInt(585240), AppHelpers.EnumLookup.GetInt(585244)))
        AppHelpers.ControlNameSetter.Apply(Me.Label1, AppHelpers.ManifestDataHolder.GetString2(8805))
        AppHelpers.SizeSetter.Apply(Me.Label1, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(585248), AppHelpers.EnumLookup.GetInt(585252)))
        AppHelpers.TabIndexSetter.Apply(Me.Label1, AppHelpers.EnumLookup.GetInt(585256))
        AppHelpers.LabelTextSetter.Apply(Me.Label1, AppHelpers.ManifestDataHolder.GetString2(613324))
        '
        'frm_GenerateXml2012_14
        '
        AppHelpers.AutoScaleDimensionsSetter.Apply(Me, New System.Drawing.SizeF(AppHelpers.EnumLookup.DecodeFloat(585260), AppHelpers.EnumLookup.DecodeFloat(585264)))
        AppHelpers.AutoScaleModeSetter.Apply(Me, CType(AppHelpers.EnumLookup.GetInt(585268), System.Windows.Forms.AutoScaleMode))
        AppHelpers.FormSizeSetter.Apply(Me, New System.Drawing.Size(AppHelpers.EnumLookup.GetInt(585272), AppHelpers.EnumLookup.GetInt(585276)))
        AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetFormControls(Me), Me.SplitContainer1)
        AppHelpers.ControlBoxSetter.Apply(Me, AppHelpers.EnumLookup.GetInt(585280) <> 0)
        AppHelpers.ControlNameSetter.NameSetterForm(Me, AppHelpers.ManifestDataHolder.GetString2(632905))
        AppHelpers.FormTextSetter.Apply(Me, AppHelpers.ManifestDataHolder.GetString2(591081))
        AppHelpers.ControlLayoutResumer.Apply(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer3), AppHelpers.EnumLookup.GetInt(585284) <> 0)
        AppHelpers.ControlRefresher.Apply(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer3))
        AppHelpers.ControlLayoutResumer.Apply(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer3), AppHelpers.EnumLookup.GetInt(585288) <> 0)
        AppHelpers.ControlInitFinisher.Apply(Me.SplitContainer3)
        AppHelpers.ControlLayoutResumer.Apply(Me.SplitContainer3, AppHelpers.EnumLookup.GetInt(585292) <> 0)
        AppHelpers.ControlLayoutResumer.Apply(Me.GroupBox5, AppHelpers.EnumLookup.GetInt(585296) <> 0)
        AppHelpers.ControlRefresher.Apply(Me.GroupBox5)
        AppHelpers.ControlLayoutResumer.Apply(Me.GroupBox3, AppHelpers.EnumLookup.GetInt(585300) <> 0)
        AppHelpers.ControlRefresher.Apply(Me.GroupBox3)
        AppHelpers.ControlLayoutResumer.Apply(Me.GroupBox4, AppHelpers.EnumLookup.GetInt(585304) <> 0)
        AppHelpers.ControlRefresher.Apply(Me.GroupBox4)
        AppHelpers.ControlLayoutResumer.Apply(Me.GroupBox2, AppHelpers.EnumLookup.GetInt(585308) <> 0)
        AppHelpers.ControlRefresher.Apply(Me.GroupBox2)
        AppHelpers.ControlInitFinisher.Apply(Me.tgv_Taxonomy)
        AppHelpers.ControlLayoutResumer.Apply(Me.ContextMenuStrip2, AppHelpers.EnumLookup.GetInt(585312) <> 0)
        AppHelpers.ControlLayoutResumer.Apply(Me.ContextMenuStrip1, AppHelpers.EnumLookup.GetInt(585316) <> 0)
        AppHelpers.ControlLayoutResumer.Apply(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer2), AppHelpers.EnumLookup.GetInt(585320) <> 0)
        AppHelpers.ControlLayoutResumer.Apply(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer2), AppHelpers.EnumLookup.GetInt(585324) <> 0)
        AppHelpers.ControlRefresher.Apply(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer2))
        AppHelpers.ControlInitFinisher.Apply(Me.SplitContainer2)
        AppHelpers.ControlLayoutResumer.Apply(Me.SplitContainer2, AppHelpers.EnumLookup.GetInt(585328) <> 0)
        AppHelpers.ControlLayoutResumer.Apply(Me.GroupBox1, AppHelpers.EnumLookup.GetInt(585332) <> 0)
        AppHelpers.ControlRefresher.Apply(Me.GroupBox1)
        AppHelpers.ControlLayoutResumer.Apply(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer1), AppHelpers.EnumLookup.GetInt(585336) <> 0)
        AppHelpers.ControlRefresher.Apply(AppHelpers.Panel1Accessor.GetPanel(Me.SplitContainer1))
        AppHelpers.ControlLayoutResumer.Apply(AppHelpers.Panel2Accessor.GetPanel(Me.SplitContainer1), AppHelpers.EnumLookup.GetInt(585340) <> 0)
        AppHelpers.ControlInitFinisher.Apply(Me.SplitContainer1)
        AppHelpers.ControlLayoutResumer.Apply(Me.SplitContainer1, AppHelpers.EnumLookup.GetInt(585344) <> 0)
        AppHelpers.ControlLayoutResumer.ApplyToForm(Me, AppHelpers.EnumLookup.GetInt(585348) <> 0)
    End Sub

#End Region

End Class
