Imports System.Runtime.InteropServices
Imports App

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ExMapping
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            Try
                'This code is to kill Excel process when we closed the form..
                Marshal.FinalReleaseComObject(exl)
            Catch ex As Exception
            End Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ExMapping))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Roundingoff = New WebControl.WebCombo()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.btn_Export = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.exl = New AxDSOFramer.AxFramerControl()
        Me.tgv_Taxonomy = New AdvancedDataGridView.TreeGridView()
        Me.clm_LabelName = New AdvancedDataGridView.TreeGridColumn()
        Me.clm_NoteNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_CrYr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_PrYr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_lblNme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveMappingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToMappingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveSelectMappingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.exl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = CType(EnumLookup.GetInt(133780), System.Windows.Forms.DockStyle)
        Me.SplitContainer1.Location = New System.Drawing.Point(EnumLookup.GetInt(133784), EnumLookup.GetInt(133788))
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = CType(EnumLookup.GetInt(133792), System.Windows.Forms.Orientation)
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.WebCombo1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmb_Roundingoff)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn_Search)
        Me.SplitContainer1.Panel1.Controls.Add(Me.WebTextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn_Export)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(EnumLookup.GetInt(133796), EnumLookup.GetInt(133800))
        Me.SplitContainer1.SplitterDistance = EnumLookup.GetInt(133804)
        Me.SplitContainer1.TabIndex = EnumLookup.GetInt(133808)
        '
        'WebCombo1
        '
        Me.WebCombo1.Anchor = CType(EnumLookup.GetInt(133812), System.Windows.Forms.AnchorStyles)
        Me.WebCombo1.BackColor = ColorProvider.GetColor()
        CBalloonToolTip1.BackColor = CLng(EnumLookup.GetInt(133816))
        CBalloonToolTip1.Centered = EnumLookup.GetInt(133820) <> 0
        CBalloonToolTip1.DelayTime = EnumLookup.GetInt(133824)
        CBalloonToolTip1.ForeColor = CLng(EnumLookup.GetInt(133828))
        CBalloonToolTip1.Icon = CType(EnumLookup.GetInt(133832), Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        CBalloonToolTip1.PopupOnDemand = EnumLookup.GetInt(133836) <> 0
        CBalloonToolTip1.Style = CType(EnumLookup.GetInt(133840), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = EnumLookup.GetInt(133844)
        Me.WebCombo1.BaloonToolTip = CBalloonToolTip1
        Me.WebCombo1.DropDownStyle = CType(EnumLookup.GetInt(133848), System.Windows.Forms.ComboBoxStyle)
        Me.WebCombo1.EnterColor = FocusColorProvider.GetColor()
        Me.WebCombo1.EnterForeColor = ForeColorProvider.GetColor()
        Me.WebCombo1.ForeColor = ForeColorProvider.GetColor()
        Me.WebCombo1.FormattingEnabled = EnumLookup.GetInt(133852) <> 0
        Me.WebCombo1.Items.AddRange(New Object() {ManifestDataHolder.GetString2(218516), ManifestDataHolder.GetString2(218543), ManifestDataHolder.GetString2(218576)})
        Me.WebCombo1.LeaveColor = ColorProvider.GetColor()
        Me.WebCombo1.LeaveForeColor = ForeColorProvider.GetColor()
        Me.WebCombo1.Location = New System.Drawing.Point(EnumLookup.GetInt(133872), EnumLookup.GetInt(133876))
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(EnumLookup.GetInt(133880), EnumLookup.GetInt(133884))
        Me.WebCombo1.TabIndex = EnumLookup.GetInt(133888)
        Me.WebCombo1.Text_Align = CType(EnumLookup.GetInt(133892), WebControl.WebCombo.MText_Align)
        '
        'Label5
        '
        Me.Label5.Anchor = CType(EnumLookup.GetInt(133896), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = EnumLookup.GetInt(133900) <> 0
        Me.Label5.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(133904), CType(EnumLookup.GetInt(133908), System.Drawing.FontStyle), CType(EnumLookup.GetInt(133912), System.Drawing.GraphicsUnit), CType(EnumLookup.GetInt(133916), Byte))
        Me.Label5.Location = New System.Drawing.Point(EnumLookup.GetInt(133920), EnumLookup.GetInt(133924))
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(EnumLookup.GetInt(133928), EnumLookup.GetInt(133932))
        Me.Label5.TabIndex = EnumLookup.GetInt(133936)
        Me.Label5.Text = ManifestDataHolder.GetString2(218585)
        '
        'cmb_Roundingoff
        '
        Me.cmb_Roundingoff.Anchor = CType(EnumLookup.GetInt(133940), System.Windows.Forms.AnchorStyles)
        Me.cmb_Roundingoff.BackColor = ColorProvider.GetColor()
        CBalloonToolTip2.BackColor = CLng(EnumLookup.GetInt(133944))
        CBalloonToolTip2.Centered = EnumLookup.GetInt(133948) <> 0
        CBalloonToolTip2.DelayTime = EnumLookup.GetInt(133952)
        CBalloonToolTip2.ForeColor = CLng(EnumLookup.GetInt(133956))
        CBalloonToolTip2.Icon = CType(EnumLookup.GetInt(133960), Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        CBalloonToolTip2.PopupOnDemand = EnumLookup.GetInt(133964) <> 0
        CBalloonToolTip2.Style = CType(EnumLookup.GetInt(133968), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = EnumLookup.GetInt(133972)
        Me.cmb_Roundingoff.BaloonToolTip = CBalloonToolTip2
        Me.cmb_Roundingoff.DropDownStyle = CType(EnumLookup.GetInt(133976), System.Windows.Forms.ComboBoxStyle)
        Me.cmb_Roundingoff.EnterColor = FocusColorProvider.GetColor()
        Me.cmb_Roundingoff.EnterForeColor = ForeColorProvider.GetColor()
        Me.cmb_Roundingoff.ForeColor = ForeColorProvider.GetColor()
        Me.cmb_Roundingoff.FormattingEnabled = EnumLookup.GetInt(133980) <> 0
        Me.cmb_Roundingoff.Items.AddRange(New Object() {ManifestDataHolder.GetString2(218614), ManifestDataHolder.GetString2(218627)})
        Me.cmb_Roundingoff.LeaveColor = ColorProvider.GetColor()
        Me.cmb_Roundingoff.LeaveForeColor = ForeColorProvider.GetColor()
        Me.cmb_Roundingoff.Location = New System.Drawing.Point(EnumLookup.GetInt(133996), EnumLookup.GetInt(134000))
        Me.cmb_Roundingoff.Name = "cmb_Roundingoff"
        Me.cmb_Roundingoff.Size = New System.Drawing.Size(EnumLookup.GetInt(134004), EnumLookup.GetInt(134008))
        Me.cmb_Roundingoff.TabIndex = EnumLookup.GetInt(134012)
        Me.cmb_Roundingoff.Text_Align = CType(EnumLookup.GetInt(134016), WebControl.WebCombo.MText_Align)
        '
        'btn_Search
        '
        Me.btn_Search.Anchor = CType(EnumLookup.GetInt(134020), System.Windows.Forms.AnchorStyles)
        Me.btn_Search.Location = New System.Drawing.Point(EnumLookup.GetInt(134024), EnumLookup.GetInt(134028))
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(EnumLookup.GetInt(134032), EnumLookup.GetInt(134036))
        Me.btn_Search.TabIndex = EnumLookup.GetInt(134040)
        Me.btn_Search.Text = ManifestDataHolder.GetString2(75765)
        Me.btn_Search.UseVisualStyleBackColor = EnumLookup.GetInt(134044) <> 0
        '
        'WebTextBox1
        '
        Me.WebTextBox1.Anchor = CType(EnumLookup.GetInt(134048), System.Windows.Forms.AnchorStyles)
        Me.WebTextBox1.AutoFormat = CType(EnumLookup.GetInt(134052), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.WebTextBox1.BackColor = ColorProvider.GetColor()
        Me.WebTextBox1.Backcolor1 = ColorProvider.GetColor()
        Me.WebTextBox1.ConnectToListView = EnumLookup.GetInt(134056) <> 0
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = ColorProvider.GetColor()
        Me.WebTextBox1.EnterFocusColor = FocusColorProvider.GetColor()
        Me.WebTextBox1.EnterForeColor = ForeColorProvider.GetColor()
        Me.WebTextBox1.ForeColor = ForeColorProvider.GetColor()
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = CType(EnumLookup.GetInt(134060), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.WebTextBox1.IsValidated = EnumLookup.GetInt(134064) <> 0
        Me.WebTextBox1.LeaveColor = ColorProvider.GetColor()
        Me.WebTextBox1.LeaveFocusColor = ColorProvider.GetColor()
        Me.WebTextBox1.LeaveForeColor = ForeColorProvider.GetColor()
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(EnumLookup.GetInt(134068), EnumLookup.GetInt(134072))
        Me.WebTextBox1.MandatoryColor = MandatoryColorProvider.GetColor()
        Me.WebTextBox1.MandatoryField = EnumLookup.GetInt(134076) <> 0
        Me.WebTextBox1.Max = EnumLookup.GetConstant(134080)
        Me.WebTextBox1.Min = EnumLookup.GetConstant(134088)
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = EnumLookup.GetInt(134096) <> 0
        Me.WebTextBox1.OnLeftRightMoveFocus = EnumLookup.GetInt(134100) <> 0
        Me.WebTextBox1.Precision = CType(EnumLookup.GetInt(134104), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = EnumLookup.GetInt(134108)
        Me.WebTextBox1.ShowHelp = EnumLookup.GetInt(134112) <> 0
        Me.WebTextBox1.ShowMessage = EnumLookup.GetInt(134116) <> 0
        Me.WebTextBox1.Size = New System.Drawing.Size(EnumLookup.GetInt(134120), EnumLookup.GetInt(134124))
        Me.WebTextBox1.TabIndex = EnumLookup.GetInt(134128)
        Me.WebTextBox1.Text = ManifestDataHolder.GetString2(217678)
        '
        'btn_Export
        '
        Me.btn_Export.Location = New System.Drawing.Point(EnumLookup.GetInt(134132), EnumLookup.GetInt(134136))
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Size = New System.Drawing.Size(EnumLookup.GetInt(134140), EnumLookup.GetInt(134144))
        Me.btn_Export.TabIndex = EnumLookup.GetInt(134148)
        Me.btn_Export.Text = ManifestDataHolder.GetString2(218673)
        Me.btn_Export.UseVisualStyleBackColor = EnumLookup.GetInt(134152) <> 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(EnumLookup.GetInt(134156), EnumLookup.GetInt(134160))
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(EnumLookup.GetInt(134164), EnumLookup.GetInt(134168))
        Me.Button1.TabIndex = EnumLookup.GetInt(134172)
        Me.Button1.Text = ManifestDataHolder.GetString2(218686)
        Me.Button1.UseVisualStyleBackColor = EnumLookup.GetInt(134176) <> 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = CType(EnumLookup.GetInt(134180), System.Windows.Forms.DockStyle)
        Me.SplitContainer2.Location = New System.Drawing.Point(EnumLookup.GetInt(134184), EnumLookup.GetInt(134188))
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = CType(EnumLookup.GetInt(134192), System.Windows.Forms.Orientation)
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(EnumLookup.GetInt(134196), EnumLookup.GetInt(134200))
        Me.SplitContainer2.SplitterDistance = EnumLookup.GetInt(134204)
        Me.SplitContainer2.TabIndex = EnumLookup.GetInt(134208)
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = CType(EnumLookup.GetInt(134212), System.Windows.Forms.DockStyle)
        Me.SplitContainer3.Location = New System.Drawing.Point(EnumLookup.GetInt(134216), EnumLookup.GetInt(134220))
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.exl)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.tgv_Taxonomy)
        Me.SplitContainer3.Size = New System.Drawing.Size(EnumLookup.GetInt(134224), EnumLookup.GetInt(134228))
        Me.SplitContainer3.SplitterDistance = EnumLookup.GetInt(134232)
        Me.SplitContainer3.TabIndex = EnumLookup.GetInt(134236)
        '
        'exl
        '
        Me.exl.Dock = CType(EnumLookup.GetInt(134240), System.Windows.Forms.DockStyle)
        Me.exl.Enabled = EnumLookup.GetInt(134244) <> 0
        Me.exl.Location = New System.Drawing.Point(EnumLookup.GetInt(134248), EnumLookup.GetInt(134252))
        Me.exl.Name = "exl"
        Me.exl.OcxState = CType(resources.GetObject("exl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.exl.Size = New System.Drawing.Size(EnumLookup.GetInt(134256), EnumLookup.GetInt(134260))
        Me.exl.TabIndex = EnumLookup.GetInt(134264)
        '
        'tgv_Taxonomy
        '
        Me.tgv_Taxonomy.AllowUserToAddRows = EnumLookup.GetInt(134268) <> 0
        Me.tgv_Taxonomy.AllowUserToDeleteRows = EnumLookup.GetInt(134272) <> 0
        Me.tgv_Taxonomy.AllowUserToResizeRows = EnumLookup.GetInt(134276) <> 0
        Me.tgv_Taxonomy.ChangeEscape = EnumLookup.GetInt(134280) <> 0
        Me.tgv_Taxonomy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_LabelName, Me.clm_NoteNo, Me.clm_CrYr, Me.clm_PrYr, Me.clm_lblNme})
        Me.tgv_Taxonomy.DataColumns = Nothing
        Me.tgv_Taxonomy.DataColumnsTable = Nothing
        Me.tgv_Taxonomy.DataConnection = Nothing
        Me.tgv_Taxonomy.Dock = CType(EnumLookup.GetInt(134308), System.Windows.Forms.DockStyle)
        Me.tgv_Taxonomy.EditMode = CType(EnumLookup.GetInt(134312), System.Windows.Forms.DataGridViewEditMode)
        Me.tgv_Taxonomy.ImageList = Nothing
        Me.tgv_Taxonomy.Location = New System.Drawing.Point(EnumLookup.GetInt(134316), EnumLookup.GetInt(134320))
        Me.tgv_Taxonomy.Name = "tgv_Taxonomy"
        Me.tgv_Taxonomy.RowHeadersVisible = EnumLookup.GetInt(134324) <> 0
        Me.tgv_Taxonomy.ShowLines = EnumLookup.GetInt(134328) <> 0
        Me.tgv_Taxonomy.Size = New System.Drawing.Size(EnumLookup.GetInt(134332), EnumLookup.GetInt(134336))
        Me.tgv_Taxonomy.TabIndex = EnumLookup.GetInt(134340)
        '
        'clm_LabelName
        '
        Me.clm_LabelName.DefaultNodeImage = Nothing
        Me.clm_LabelName.HeaderText = ManifestDataHolder.GetString2(107664)
        Me.clm_LabelName.Name = "clm_LabelName"
        Me.clm_LabelName.ReadOnly = EnumLookup.GetInt(134344) <> 0
        Me.clm_LabelName.SortMode = CType(EnumLookup.GetInt(134348), System.Windows.Forms.DataGridViewColumnSortMode)
        Me.clm_LabelName.Width = EnumLookup.GetInt(134352)
        '
        'clm_NoteNo
        '
        Me.clm_NoteNo.HeaderText = ManifestDataHolder.GetString2(218722)
        Me.clm_NoteNo.Name = "clm_NoteNo"
        Me.clm_NoteNo.ReadOnly = EnumLookup.GetInt(134356) <> 0
        Me.clm_NoteNo.SortMode = CType(EnumLookup.GetInt(134360), System.Windows.Forms.DataGridViewColumnSortMode)
        Me.clm_NoteNo.Visible = EnumLookup.GetInt(134364) <> 0
        '
        'clm_CrYr
        '
        Me.clm_CrYr.HeaderText = ManifestDataHolder.GetString2(25800)
        Me.clm_CrYr.Name = "clm_CrYr"
        Me.clm_CrYr.ReadOnly = EnumLookup.GetInt(134368) <> 0
        Me.clm_CrYr.SortMode = CType(EnumLookup.GetInt(134372), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'clm_PrYr
        '
        Me.clm_PrYr.HeaderText = ManifestDataHolder.GetString2(25846)
        Me.clm_PrYr.Name = "clm_PrYr"
        Me.clm_PrYr.ReadOnly = EnumLookup.GetInt(134376) <> 0
        Me.clm_PrYr.SortMode = CType(EnumLookup.GetInt(134380), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'clm_lblNme
        '
        Me.clm_lblNme.HeaderText = ManifestDataHolder.GetString2(82257)
        Me.clm_lblNme.Name = "clm_lblNme"
        Me.clm_lblNme.ReadOnly = EnumLookup.GetInt(134384) <> 0
        Me.clm_lblNme.SortMode = CType(EnumLookup.GetInt(134388), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveMappingToolStripMenuItem, Me.RemoveSelectMappingToolStripMenuItem, Me.GoToMappingToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = EnumLookup.GetInt(134408) <> 0
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(EnumLookup.GetInt(134412), EnumLookup.GetInt(134416))
        '
        'RemoveMappingToolStripMenuItem
        '
        Me.RemoveMappingToolStripMenuItem.Name = "RemoveMappingToolStripMenuItem"
        Me.RemoveMappingToolStripMenuItem.Size = New System.Drawing.Size(EnumLookup.GetInt(134420), EnumLookup.GetInt(134424))
        Me.RemoveMappingToolStripMenuItem.Text = ManifestDataHolder.GetString2(218874)
        '
        'GoToMappingToolStripMenuItem
        '
        Me.GoToMappingToolStripMenuItem.Name = "GoToMappingToolStripMenuItem"
        Me.GoToMappingToolStripMenuItem.Size = New System.Drawing.Size(EnumLookup.GetInt(134428), EnumLookup.GetInt(134432))
        Me.GoToMappingToolStripMenuItem.Text = ManifestDataHolder.GetString2(218960)
        '
        'RemoveSelectMappingToolStripMenuItem
        '
        Me.RemoveSelectMappingToolStripMenuItem.Name = "RemoveSelectMappingToolStripMenuItem"
        Me.RemoveSelectMappingToolStripMenuItem.Size = New System.Drawing.Size(EnumLookup.GetInt(134436), EnumLookup.GetInt(134440))
        Me.RemoveSelectMappingToolStripMenuItem.Text = ManifestDataHolder.GetString2(219060)
        '
        'frm_ExMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(EnumLookup.DecodeFloat(134444), EnumLookup.DecodeFloat(134448))
        Me.AutoScaleMode = CType(EnumLookup.GetInt(134452), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(EnumLookup.GetInt(134456), EnumLookup.GetInt(134460))
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frm_ExMapping"
        Me.Text = "frm_ExMapping"
        Me.SplitContainer1.Panel1.ResumeLayout(EnumLookup.GetInt(134464) <> 0)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(EnumLookup.GetInt(134468) <> 0)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(EnumLookup.GetInt(134472) <> 0)
        Me.SplitContainer2.Panel1.ResumeLayout(EnumLookup.GetInt(134476) <> 0)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(EnumLookup.GetInt(134480) <> 0)
        Me.SplitContainer3.Panel1.ResumeLayout(EnumLookup.GetInt(134484) <> 0)
        Me.SplitContainer3.Panel2.ResumeLayout(EnumLookup.GetInt(134488) <> 0)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(EnumLookup.GetInt(134492) <> 0)
        CType(Me.exl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tgv_Taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(EnumLookup.GetInt(134496) <> 0)
        Me.ResumeLayout(EnumLookup.GetInt(134500) <> 0)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents exl As AxDSOFramer.AxFramerControl
    Friend WithEvents tgv_Taxonomy As AdvancedDataGridView.TreeGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_Search As System.Windows.Forms.Button
    Public WithEvents WebTextBox1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents cmb_Roundingoff As WebControl.WebCombo
    Public WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents clm_LabelName As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_NoteNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_CrYr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_PrYr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_lblNme As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Export As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveMappingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToMappingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveSelectMappingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
