Partial Class FlowDiagram
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeControls()
        ' Builds the whole strip: four populated context menus and an empty fifth, the shortcut
        ' panel, the arrow pictures and the step buttons, then adds them to this control in a
        ' fixed z-order. The context menus are created with _components, so disposing that
        ' container disposes them. They are components, not child controls, so the Controls
        ' collection never reaches them.
        Me._components = New System.ComponentModel.Container()
        ' Resource keys are built from control names, such as "btn_WhatsNew.Image", and looked up
        ' in the resource file tied to FlowDiagram. Renaming a control without renaming its key
        ' leaves GetObject with nothing to find for that control.
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FlowDiagram))
        ' Five strips are created here, each registered with _components. The menu items below are
        ' created with no container, and an item ends up in a strip only through that strip's
        ' AddRange call further down.
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.OrganisationBackupAndRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyBackupAndRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuditorMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        ' ContextMenuStrip2 gets the longest list, five items, which is why its stored height of
        ' 114 is the tallest of the five strips.
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.DetailsOfShareCapitalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReconcilationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShareHolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApplicationMoneyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        ' ContextMenuStrip3's first three items have generic numbered field names, unlike the
        ' descriptive names in the other strips, so only their captions say what each entry is.
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FinancialTaggingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntangibleAssetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip5 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        ' Panel1 groups the five shortcut buttons and their five caption labels. Their Location
        ' values are measured from the panel's top-left corner, not from this control's.
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        ' btn_Excel, btn_Calc, btn_Word, btn_OpnTkt and btn_teamviewer are all VSplitButton, the
        ' same type as most step buttons, but they are parented to Panel1 rather than to this
        ' control.
        Me.btn_Excel = New FormContCS.VSplitButton()
        Me.btn_Calc = New FormContCS.VSplitButton()
        Me.btn_Word = New FormContCS.VSplitButton()
        Me.btn_OpnTkt = New FormContCS.VSplitButton()
        Me.btn_teamviewer = New FormContCS.VSplitButton()
        ' btn_WhatsNew is also a VSplitButton, but unlike the others it is given no action
        ' colours, font or caption, only an anchor, an Image, a place, a size and a hidden state.
        Me.btn_WhatsNew = New FormContCS.VSplitButton()
        ' Twenty-seven picture boxes are created here, numbered 1 to 28 with no PictureBox23. The
        ' order of creation has no effect on drawing; the order of the Controls.Add calls near the
        ' end decides which one lies in front.
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.PictureBox21 = New System.Windows.Forms.PictureBox()
        Me.PictureBox22 = New System.Windows.Forms.PictureBox()
        Me.PictureBox24 = New System.Windows.Forms.PictureBox()
        Me.PictureBox25 = New System.Windows.Forms.PictureBox()
        Me.PictureBox26 = New System.Windows.Forms.PictureBox()
        Me.PictureBox18 = New System.Windows.Forms.PictureBox()
        Me.PictureBox17 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox27 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox28 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox20 = New System.Windows.Forms.PictureBox()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        ' Sixteen buttons follow: fifteen 71 x 58 step buttons and Btn_Exit. Ten step buttons and
        ' Btn_Exit are VSplitButton, and the other five step buttons are VButton.
        Me.VSplitButton5 = New FormContCS.VSplitButton()
        Me.VSplitButton3 = New FormContCS.VSplitButton()
        Me.VSplitButton4 = New FormContCS.VSplitButton()
        Me.VButton1 = New FormContCS.VButton()
        ' VButton3 is created as a VSplitButton, as are VButton4 to VButton6. VButton1,
        ' btn_Director, btn_shareCapital, btn_Masters and btn_FixedAssets are VButton. Only the
        ' split ones set ActionsBackcolor here, and only the VButton ones set IsDialogResult.
        Me.VButton3 = New FormContCS.VSplitButton()
        Me.btn_NT = New FormContCS.VSplitButton()
        Me.btn_Director = New FormContCS.VButton()
        Me.btn_shareCapital = New FormContCS.VButton()
        Me.btn_Masters = New FormContCS.VButton()
        Me.btn_FixedAssets = New FormContCS.VButton()
        Me.Btn_XML = New FormContCS.VSplitButton()
        Me.btn_FT = New FormContCS.VSplitButton()
        Me.VButton6 = New FormContCS.VSplitButton()
        Me.VButton5 = New FormContCS.VSplitButton()
        Me.VButton4 = New FormContCS.VSplitButton()
        Me.Btn_Exit = New FormContCS.VSplitButton()
        ' Each SuspendLayout here is matched by a ResumeLayout at the end of the method, and each
        ' BeginInit by an EndInit. A new container given SuspendLayout needs its ResumeLayout
        ' below, and a new picture box given BeginInit needs its EndInit, or that control stays in
        ' the suspended or initialising state.
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        ' Panel1 is suspended as well because ten children are added to it below. Without this,
        ' each Add could trigger a layout pass of the panel.
        Me.Panel1.SuspendLayout()
        ' EndInit for each picture box runs only after all its properties are set and it has been
        ' added to Controls. Property lines for a picture box belong between its BeginInit and
        ' EndInit.
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        ' PictureBox3 is the last of the twenty-seven BeginInit calls, and the EndInit block near
        ' the end walks the same list in the same order.
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        ' The control's own layout is suspended last and resumed last, so the forty-five
        ' Controls.Add calls and the final Size change all run without a layout pass in between.
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrganisationBackupAndRestoreToolStripMenuItem, Me.CompanyBackupAndRestoreToolStripMenuItem, Me.AuditorMasterToolStripMenuItem})
        ' This method assigns none of the five strips to any control's ContextMenuStrip property,
        ' so a right-click opens none of them on the strength of this setup alone.
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        ' The strip sizes itself to its items when shown. The stored 70 px height is 3 rows of 22
        ' plus 4 px of border, and each item is one pixel narrower than the strip (268 against
        ' 269).
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(269, 70)
        '
        'OrganisationBackupAndRestoreToolStripMenuItem
        '
        Me.OrganisationBackupAndRestoreToolStripMenuItem.Name = "OrganisationBackupAndRestoreToolStripMenuItem"
        ' A ToolStripMenuItem sizes itself to its caption by default, so 268 x 22 is only the
        ' stored value, not a fixed width, and a longer caption gives a wider item.
        Me.OrganisationBackupAndRestoreToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        ' The caption has no ampersand, so the item has no underlined access key. Putting one
        ' before a letter would make that letter the item's mnemonic.
        Me.OrganisationBackupAndRestoreToolStripMenuItem.Text = "Organisation Backup And Restore"
        '
        'CompanyBackupAndRestoreToolStripMenuItem
        '
        Me.CompanyBackupAndRestoreToolStripMenuItem.Name = "CompanyBackupAndRestoreToolStripMenuItem"
        Me.CompanyBackupAndRestoreToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.CompanyBackupAndRestoreToolStripMenuItem.Text = "Company Backup And Restore"
        '
        'AuditorMasterToolStripMenuItem
        '
        Me.AuditorMasterToolStripMenuItem.Name = "AuditorMasterToolStripMenuItem"
        Me.AuditorMasterToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.AuditorMasterToolStripMenuItem.Text = "Auditor Master"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetailsOfShareCapitalToolStripMenuItem, Me.ReconcilationToolStripMenuItem1, Me.ShareHolderToolStripMenuItem, Me.ApplicationMoneyToolStripMenuItem1, Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem})
        ' Unlike the third and fourth strips, this strip's Name string matches its field name.
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        ' 114 = 5 rows of 22 plus 4 px of border for the five items. Each item is 368 wide against
        ' the strip's 369.
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(369, 114)
        '
        'DetailsOfShareCapitalToolStripMenuItem
        '
        Me.DetailsOfShareCapitalToolStripMenuItem.Name = "DetailsOfShareCapitalToolStripMenuItem"
        Me.DetailsOfShareCapitalToolStripMenuItem.Size = New System.Drawing.Size(368, 22)
        ' This item is captioned Balance Sheet Entry, whatever its field name suggests. Code that
        ' reacts to it refers to it by DetailsOfShareCapitalToolStripMenuItem.
        Me.DetailsOfShareCapitalToolStripMenuItem.Text = "Balance Sheet Entry"
        '
        'ReconcilationToolStripMenuItem1
        '
        Me.ReconcilationToolStripMenuItem1.Name = "ReconcilationToolStripMenuItem1"
        Me.ReconcilationToolStripMenuItem1.Size = New System.Drawing.Size(368, 22)
        ' Reconcile Share Capital is the second entry. The 1 at the end of its field name changes
        ' nothing about order or behaviour.
        Me.ReconcilationToolStripMenuItem1.Text = "Reconcile Share Capital"
        '
        'ShareHolderToolStripMenuItem
        '
        Me.ShareHolderToolStripMenuItem.Name = "ShareHolderToolStripMenuItem"
        Me.ShareHolderToolStripMenuItem.Size = New System.Drawing.Size(368, 22)
        ' This caption and the one on
        ' DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem both speak of
        ' holdings over 5%, so the two entries are told apart by field name, not by wording.
        Me.ShareHolderToolStripMenuItem.Text = "Details Of Shareholders holding more than 5% shares in the company"
        '
        'ApplicationMoneyToolStripMenuItem1
        '
        Me.ApplicationMoneyToolStripMenuItem1.Name = "ApplicationMoneyToolStripMenuItem1"
        Me.ApplicationMoneyToolStripMenuItem1.Size = New System.Drawing.Size(368, 22)
        Me.ApplicationMoneyToolStripMenuItem1.Text = "Application Money"
        '
        'DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem
        '
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Name = "DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem"
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Size = New System.Drawing.Size(368, 22)
        ' The caption ends with a space, which is kept as part of Text. Any code comparing this
        ' item's Text to a string has to include that trailing space.
        Me.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Text = "Disclosure of Shareholding More than 5 % in Company "
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem9, Me.ToolStripMenuItem12, Me.ToolStripMenuItem11, Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem})
        ' Menu order follows the AddRange list: ToolStripMenuItem9, then 12, then 11, then the
        ' promoters entry. The numbers in the names do not set the order.
        Me.ContextMenuStrip3.Name = "ContextMenuStrip1"
        ' 92 = 4 rows of 22 plus 4 px of border.
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(348, 92)
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(347, 22)
        Me.ToolStripMenuItem9.Text = "Details Of Reserves And Surplus"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(347, 22)
        Me.ToolStripMenuItem12.Text = "Details Of Long Term Borrowings"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(347, 22)
        Me.ToolStripMenuItem11.Text = "Summary of Terms of Repayment"
        '
        'DetailsOfChangeInPromotersShareholdingToolStripMenuItem
        '
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Name = "DetailsOfChangeInPromotersShareholdingToolStripMenuItem"
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Size = New System.Drawing.Size(347, 22)
        Me.DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Text = "Details of Change in Promoters'' Shareholding"
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FinancialTaggingToolStripMenuItem, Me.IntangibleAssetsToolStripMenuItem, Me.AdditionalToolStripMenuItem, Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem})
        ' This strip's Name is ContextMenuStrip1, the same string as on ContextMenuStrip1 and
        ' ContextMenuStrip3, so a lookup by Name cannot tell these three strips apart and each has
        ' to be reached through its field.
        Me.ContextMenuStrip4.Name = "ContextMenuStrip1"
        ' At 417 x 92 this strip has the same height as ContextMenuStrip3, four rows of 22 plus 4
        ' px, and each of its items is one pixel narrower at 416.
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(417, 92)
        '
        'FinancialTaggingToolStripMenuItem
        '
        Me.FinancialTaggingToolStripMenuItem.Name = "FinancialTaggingToolStripMenuItem"
        Me.FinancialTaggingToolStripMenuItem.Size = New System.Drawing.Size(416, 22)
        ' The caption, not the field name, says what the entry is:
        ' FinancialTaggingToolStripMenuItem is shown as Details Of Disputed Tax/Duty. The same
        ' holds for the next three items in this strip, so handlers are found by field name and
        ' menu entries by caption.
        Me.FinancialTaggingToolStripMenuItem.Text = "Details Of Disputed Tax/Duty"
        '
        'IntangibleAssetsToolStripMenuItem
        '
        Me.IntangibleAssetsToolStripMenuItem.Name = "IntangibleAssetsToolStripMenuItem"
        Me.IntangibleAssetsToolStripMenuItem.Size = New System.Drawing.Size(416, 22)
        Me.IntangibleAssetsToolStripMenuItem.Text = "Confirmation Of Balances"
        '
        'AdditionalToolStripMenuItem
        '
        Me.AdditionalToolStripMenuItem.Name = "AdditionalToolStripMenuItem"
        Me.AdditionalToolStripMenuItem.Size = New System.Drawing.Size(416, 22)
        Me.AdditionalToolStripMenuItem.Text = "Term Deposits Expired And Encashment"
        '
        'AdditionalDetailsOfIntangibleAssetsToolStripMenuItem
        '
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Name = "AdditionalDetailsOfIntangibleAssetsToolStripMenuItem"
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Size = New System.Drawing.Size(416, 22)
        Me.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Text = "Term Deposits Pledged"
        '
        'ContextMenuStrip5
        '
        Me.ContextMenuStrip5.Name = "ContextMenuStrip5"
        ' This strip gets no items in this method, so its stored height is the 4 px border alone.
        Me.ContextMenuStrip5.Size = New System.Drawing.Size(61, 4)
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.None
        ' The labels are added to the panel before the shortcut buttons, so they are drawn in
        ' front of them. At Y -2 with a height of 15, each label covers the top 13 px of any
        ' button it overlaps, since the buttons start at Y 0.
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        ' Each shortcut button lies under at most one label: Label1 over btn_Calc, Label5 over
        ' btn_OpnTkt, Label2 over btn_teamviewer and Label3 over btn_Excel. Label4 at X 651 starts
        ' past btn_Word's right edge at 622 and overlaps none of them.
        Me.Panel1.Controls.Add(Me.btn_Excel)
        Me.Panel1.Controls.Add(Me.btn_Calc)
        Me.Panel1.Controls.Add(Me.btn_Word)
        Me.Panel1.Controls.Add(Me.btn_OpnTkt)
        Me.Panel1.Controls.Add(Me.btn_teamviewer)
        ' The input method editor is off for the panel. Child controls whose ImeMode is Inherit
        ' take this setting.
        Me.Panel1.ImeMode = System.Windows.Forms.ImeMode.Off
        ' The panel spans X 410 to 1137 and Y 6 to 52. Its 45 px tall buttons start at Y 0 inside
        ' it, so they end at Y 51 of this control.
        Me.Panel1.Location = New System.Drawing.Point(410, 6)
        Me.Panel1.Name = "Panel1"
        ' Panel1's anchor is None, so it moves by half of any size change in each direction
        ' without resizing. Widening this control by 200 px and making it 20 px taller shifts the
        ' panel 100 px right and 10 px down.
        Me.Panel1.Size = New System.Drawing.Size(727, 46)
        ' Panel1 and Btn_XML both carry TabIndex 668, the highest among this control's direct
        ' children, so Tab reaches the panel's buttons only after every step button with a lower
        ' index.
        Me.Panel1.TabIndex = 668
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        ' The size is given in pixels rather than points, unlike the step buttons. This text stays
        ' 11.25 px high at any screen DPI, while the 8.5-point fonts become more pixels on a
        ' higher DPI.
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(133, Byte))
        Me.Label1.Location = New System.Drawing.Point(161, -2)
        Me.Label1.Name = "Label1"
        ' AutoSize replaces this stored size with the measured text size. A longer Text therefore
        ' widens the label to the right while its left edge stays at X 161.
        Me.Label1.Size = New System.Drawing.Size(21, 15)
        Me.Label1.TabIndex = 570
        Me.Label1.Text = "DSC"
        ' With AutoSize on, the box hugs the text, so MiddleCenter has almost no room to act. It
        ' matters only if AutoSize is turned off and the box is made larger than the text.
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        ' The labels pass 133 as the GDI character set, while every step button passes 0. The two
        ' groups are built from separate font settings and must be changed separately.
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(133, Byte))
        ' Label2 covers X 372 to 395 inside the panel, which is 782 to 805 on this control, within
        ' btn_teamviewer's span of 345 to 405.
        Me.Label2.Location = New System.Drawing.Point(372, -2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 15)
        Me.Label2.TabIndex = 575
        Me.Label2.Text = "TVw"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(133, Byte))
        ' Label3 spans X 500 to 519, inside btn_Excel's 483 to 543, so it lies over a button that
        ' starts disabled.
        Me.Label3.Location = New System.Drawing.Point(500, -2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 15)
        Me.Label3.TabIndex = 573
        Me.Label3.Text = "EX"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(133, Byte))
        Me.Label4.Location = New System.Drawing.Point(651, -2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 15)
        Me.Label4.TabIndex = 574
        Me.Label4.Text = "CL"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(133, Byte))
        ' Label5 is created fifth but sits second from the left, at X 242 over btn_OpnTkt. From
        ' left to right the labels run Label1 at 161, Label5 at 242, Label2 at 372, Label3 at 500
        ' and Label4 at 651.
        Me.Label5.Location = New System.Drawing.Point(242, -2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 15)
        Me.Label5.TabIndex = 571
        Me.Label5.Text = "OTK"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_Excel
        '
        Me.btn_Excel.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        ' Every split button here sets ActionsBackcolor to RGB 122, 204, 122 and ActionsForecolor
        ' to Black. Change them together to keep them matching.
        Me.btn_Excel.ActionsForecolor = System.Drawing.Color.Black
        ' Transparent paints the parent's background behind the button, not any sibling that
        ' overlaps it. A sibling behind this button is hidden by it, not shown through it.
        Me.btn_Excel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Excel.ButtonBackColor = System.Drawing.Color.Transparent
        ' Starts disabled, as does btn_Word. Until enabled, these raise no Click and are skipped
        ' by Tab.
        Me.btn_Excel.Enabled = False
        ' Images read from Global.BSXBRL.My.Resources are typed properties, so renaming or
        ' removing ExcelNew in the project resources stops this line from compiling. The step
        ' buttons' string-keyed GetObject lookups get no such compile-time check.
        Me.btn_Excel.BackgroundImage = Global.BSXBRL.My.Resources.Resources.ExcelNew
        ' Stretch scales the picture to the full 60 x 45 button, whatever the image's own
        ' proportions.
        Me.btn_Excel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' X 483 inside the panel is X 893 on this control (410 + 483), so btn_Excel spans 893 to
        ' 953 there.
        Me.btn_Excel.Location = New System.Drawing.Point(483, 0)
        Me.btn_Excel.Name = "btn_Excel"
        ' All five shortcut buttons are 60 x 45. Starting at Y 0 in the 46 px tall panel, each
        ' leaves one pixel of panel below it.
        Me.btn_Excel.Size = New System.Drawing.Size(60, 45)
        Me.btn_Excel.Style = FormContCS.CONTROLS_THEME.Custom
        Me.btn_Excel.TabIndex = 10
        Me.btn_Excel.TextColor = System.Drawing.Color.Black
        '
        'btn_Calc
        '
        Me.btn_Calc.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.btn_Calc.ActionsForecolor = System.Drawing.Color.Black
        Me.btn_Calc.BackColor = System.Drawing.Color.Transparent
        Me.btn_Calc.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_Calc.BackgroundImage = Global.BSXBRL.My.Resources.Resources.calculatorNw
        Me.btn_Calc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' btn_Calc is the leftmost shortcut button, at X 131 in the panel and 541 on this control,
        ' so the panel's first 131 px hold no button.
        Me.btn_Calc.Location = New System.Drawing.Point(131, 0)
        Me.btn_Calc.Name = "btn_Calc"
        Me.btn_Calc.Size = New System.Drawing.Size(60, 45)
        Me.btn_Calc.Style = FormContCS.CONTROLS_THEME.Custom
        Me.btn_Calc.TabIndex = 9
        Me.btn_Calc.TextColor = System.Drawing.Color.Black
        '
        'btn_Word
        '
        Me.btn_Word.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.btn_Word.ActionsForecolor = System.Drawing.Color.Black
        Me.btn_Word.BackColor = System.Drawing.Color.Transparent
        Me.btn_Word.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_Word.Enabled = False
        Me.btn_Word.BackgroundImage = Global.BSXBRL.My.Resources.Resources.WordNew
        Me.btn_Word.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' btn_Word, at X 562 to 622 in the panel, is the rightmost shortcut button. The panel
        ' continues to 727, and only Label4 lies in that gap.
        Me.btn_Word.Location = New System.Drawing.Point(562, 0)
        Me.btn_Word.Name = "btn_Word"
        Me.btn_Word.Size = New System.Drawing.Size(60, 45)
        Me.btn_Word.Style = FormContCS.CONTROLS_THEME.Custom
        Me.btn_Word.TabIndex = 7
        Me.btn_Word.TextColor = System.Drawing.Color.Black
        '
        'btn_OpnTkt
        '
        Me.btn_OpnTkt.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.btn_OpnTkt.ActionsForecolor = System.Drawing.Color.Black
        Me.btn_OpnTkt.BackColor = System.Drawing.Color.Transparent
        Me.btn_OpnTkt.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_OpnTkt.BackgroundImage = Global.BSXBRL.My.Resources.Resources.ClientNew
        Me.btn_OpnTkt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' btn_OpnTkt spans X 210 to 270 in the panel, leaving 19 px between it and btn_Calc, which
        ' ends at 191.
        Me.btn_OpnTkt.Location = New System.Drawing.Point(210, 0)
        Me.btn_OpnTkt.Name = "btn_OpnTkt"
        Me.btn_OpnTkt.Size = New System.Drawing.Size(60, 45)
        Me.btn_OpnTkt.Style = FormContCS.CONTROLS_THEME.Custom
        ' This is the lowest TabIndex inside Panel1. Tab within the panel runs btn_OpnTkt 2,
        ' btn_Calc 9, btn_teamviewer 14, skipping btn_Word 7 and btn_Excel 10 while they are
        ' disabled.
        Me.btn_OpnTkt.TabIndex = 2
        Me.btn_OpnTkt.TextColor = System.Drawing.Color.Black
        '
        'btn_teamviewer
        '
        Me.btn_teamviewer.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.btn_teamviewer.ActionsForecolor = System.Drawing.Color.Black
        Me.btn_teamviewer.BackColor = System.Drawing.Color.Transparent
        Me.btn_teamviewer.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_teamviewer.BackgroundImage = Global.BSXBRL.My.Resources.Resources.teamviwericon
        Me.btn_teamviewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' btn_teamviewer spans X 345 to 405 in the panel, which is 755 to 815 on this control.
        Me.btn_teamviewer.Location = New System.Drawing.Point(345, 0)
        Me.btn_teamviewer.Name = "btn_teamviewer"
        Me.btn_teamviewer.Size = New System.Drawing.Size(60, 45)
        Me.btn_teamviewer.Style = FormContCS.CONTROLS_THEME.Custom
        Me.btn_teamviewer.TabIndex = 14
        Me.btn_teamviewer.TextColor = System.Drawing.Color.Black
        '
        'btn_WhatsNew
        '
        Me.btn_WhatsNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_WhatsNew.BackColor = System.Drawing.Color.Transparent
        Me.btn_WhatsNew.Style = FormContCS.CONTROLS_THEME.Custom
        ' Only this button gets Image rather than BackgroundImage, so the Stretch layout given to
        ' the others does not apply to its picture.
        Me.btn_WhatsNew.Image = CType(resources.GetObject("btn_WhatsNew.Image"), System.Drawing.Image)
        Me.btn_WhatsNew.Location = New System.Drawing.Point(1205, 0)
        Me.btn_WhatsNew.Name = "btn_WhatsNew"
        ' 47 x 52 from Y 0 fits inside the 60 px height, unlike the 58 px step buttons that start
        ' at Y 5.
        Me.btn_WhatsNew.Size = New System.Drawing.Size(47, 52)
        Me.btn_WhatsNew.TabIndex = 667
        ' A hidden button takes neither clicks nor focus, so Tab skips index 667 until code makes
        ' this button visible.
        Me.btn_WhatsNew.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        ' vertical_arrow_midum_4_01 is used by PictureBox4, PictureBox5 and PictureBox2, all 20 x
        ' 42 and anchored Top and Bottom, so the three stretch together when the height changes.
        Me.PictureBox4.Image = Global.BSXBRL.My.Resources.Resources.vertical_arrow_midum_4_01
        Me.PictureBox4.Location = New System.Drawing.Point(254, 2)
        Me.PictureBox4.Name = "PictureBox4"
        ' Anchored top and bottom, the box grows with the control: a height going from 60 to 80
        ' makes this 42 px box 62 px tall, and StretchImage draws the arrow at that height.
        Me.PictureBox4.Size = New System.Drawing.Size(20, 42)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 659
        Me.PictureBox4.TabStop = False
        '
        'PictureBox19
        '
        Me.PictureBox19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox19.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        ' Anchored bottom and left, this arrow keeps its X and its 2 px gap to the bottom edge (51
        ' + 7 = 58 in a 60 px height). A taller control moves it down by the full height change.
        Me.PictureBox19.Location = New System.Drawing.Point(83, 51)
        Me.PictureBox19.Name = "PictureBox19"
        ' All ten bottom-row arrows share this 30 x 7 size and Y 51. PictureBox19, 21, 15, 28, 20
        ' and 16 are anchored Bottom and Left and keep their X, while PictureBox26, 18, 17 and 7
        ' are anchored Bottom and Right and move with the right edge.
        Me.PictureBox19.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox19.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox19.TabIndex = 658
        Me.PictureBox19.TabStop = False
        '
        'PictureBox21
        '
        Me.PictureBox21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox21.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        ' PictureBox21 spans X 196 to 226 on the bottom row, with the same size, image and anchor
        ' as PictureBox19 at 83 to 113.
        Me.PictureBox21.Location = New System.Drawing.Point(196, 51)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox21.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox21.TabIndex = 657
        Me.PictureBox21.TabStop = False
        '
        'PictureBox22
        '
        Me.PictureBox22.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox22.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        ' Anchored to Left alone, the box keeps its X but has no vertical anchor, so it moves down
        ' by half of any height change: from 60 to 80 px it goes from Y 24 to Y 34.
        Me.PictureBox22.Location = New System.Drawing.Point(40, 24)
        Me.PictureBox22.Name = "PictureBox22"
        ' Only PictureBox22 and PictureBox24 use horizontal_arrow_2_01 with a Left-only anchor.
        ' The seven other boxes with that image are anchored Top together with Left or Right.
        Me.PictureBox22.Size = New System.Drawing.Size(40, 5)
        Me.PictureBox22.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox22.TabIndex = 656
        Me.PictureBox22.TabStop = False
        '
        'PictureBox24
        '
        Me.PictureBox24.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox24.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        ' PictureBox24 is the second Left-anchored horizontal arrow, at X 158 to 198, level with
        ' PictureBox22 at Y 24 to 29.
        Me.PictureBox24.Location = New System.Drawing.Point(158, 24)
        Me.PictureBox24.Name = "PictureBox24"
        Me.PictureBox24.Size = New System.Drawing.Size(40, 5)
        Me.PictureBox24.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox24.TabIndex = 655
        Me.PictureBox24.TabStop = False
        '
        'PictureBox25
        '
        Me.PictureBox25.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox25.Image = Global.BSXBRL.My.Resources.Resources.vertical_long_arrow__5_01
        ' This picture box is 20 x 99 from Y 1, so it reaches Y 100. On this 60 px tall control
        ' only its upper 59 px are visible. StretchImage scales the picture to the full 99 px
        ' before that cut, so the visible part is the top of the stretched image.
        Me.PictureBox25.Location = New System.Drawing.Point(10, 1)
        Me.PictureBox25.Name = "PictureBox25"
        Me.PictureBox25.Size = New System.Drawing.Size(20, 99)
        ' StretchImage fits the image to the box in both directions without keeping its aspect
        ' ratio, so a box of another size distorts the arrow rather than cropping it.
        Me.PictureBox25.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox25.TabIndex = 654
        Me.PictureBox25.TabStop = False
        '
        'PictureBox26
        '
        Me.PictureBox26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ' Anchored bottom and right, this arrow follows the bottom-right corner by the full size
        ' change, unlike the Bottom|Left arrows on the same row, which keep their X.
        Me.PictureBox26.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox26.Location = New System.Drawing.Point(437, 51)
        Me.PictureBox26.Name = "PictureBox26"
        Me.PictureBox26.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox26.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox26.TabIndex = 653
        Me.PictureBox26.TabStop = False
        '
        'PictureBox18
        '
        Me.PictureBox18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox18.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        ' PictureBox18 spans X 549 to 579 and, like PictureBox26, follows the bottom-right corner
        ' by the full size change when the control is resized.
        Me.PictureBox18.Location = New System.Drawing.Point(549, 51)
        Me.PictureBox18.Name = "PictureBox18"
        Me.PictureBox18.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox18.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox18.TabIndex = 652
        Me.PictureBox18.TabStop = False
        '
        'PictureBox17
        '
        Me.PictureBox17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox17.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        ' PictureBox17 spans X 676 to 706, and PictureBox16, anchored Bottom and Left at 652 to
        ' 682, overlaps it. Widening by 6 px or more moves PictureBox17 clear while PictureBox16
        ' stays; until then PictureBox17, added earlier, is in front.
        Me.PictureBox17.Location = New System.Drawing.Point(676, 51)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox17.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox17.TabIndex = 651
        Me.PictureBox17.TabStop = False
        '
        'PictureBox11
        '
        Me.PictureBox11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox11.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        ' PictureBox6 and PictureBox8 to PictureBox13 lie at almost the same spot (X 34 to 37, Y
        ' 24, 40 x 5). Where they overlap, the one added to Controls first is in front. Their
        ' anchors differ, so after widening by 100 px the Top|Right ones have moved 100 px right
        ' while the Top|Left ones have not.
        Me.PictureBox11.Location = New System.Drawing.Point(36, 24)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(40, 5)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox11.TabIndex = 632
        Me.PictureBox11.TabStop = False
        '
        'PictureBox12
        '
        Me.PictureBox12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox12.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        ' PictureBox12 and PictureBox13 share the exact box X 37, Y 24, 40 x 5 but differ in
        ' anchor. PictureBox12, added earlier, is drawn over PictureBox13 until a change of width
        ' separates them.
        Me.PictureBox12.Location = New System.Drawing.Point(37, 24)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(40, 5)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox12.TabIndex = 631
        Me.PictureBox12.TabStop = False
        '
        'PictureBox13
        '
        Me.PictureBox13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox13.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        Me.PictureBox13.Location = New System.Drawing.Point(37, 24)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(40, 5)
        Me.PictureBox13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox13.TabIndex = 630
        Me.PictureBox13.TabStop = False
        '
        'PictureBox14
        '
        Me.PictureBox14.Anchor = System.Windows.Forms.AnchorStyles.Right
        ' Right alone ties X to the right edge and leaves Y unanchored. Widening by 100 px moves
        ' the box 100 px right, and making the control 20 px taller moves it 10 px down, without
        ' resizing it.
        Me.PictureBox14.Image = Global.BSXBRL.My.Resources.Resources.vertical_long_arrow__5_01
        ' At X 45 to 65 this long arrow crosses VButton3 (X 30 to 101) and Btn_XML (33 to 104). It
        ' is added before both, so it is drawn in front of them.
        Me.PictureBox14.Location = New System.Drawing.Point(45, 1)
        Me.PictureBox14.Name = "PictureBox14"
        ' PictureBox14 and PictureBox27 match PictureBox25 in image and in their 20 x 99 size, but
        ' they are anchored Right instead of Left.
        Me.PictureBox14.Size = New System.Drawing.Size(20, 99)
        Me.PictureBox14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox14.TabIndex = 629
        Me.PictureBox14.TabStop = False
        '
        'PictureBox15
        '
        Me.PictureBox15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox15.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        ' PictureBox15 spans X 309 to 339 on the bottom row. It is anchored like PictureBox19 and
        ' PictureBox21, so these three keep their X on resize.
        Me.PictureBox15.Location = New System.Drawing.Point(309, 51)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox15.TabIndex = 628
        Me.PictureBox15.TabStop = False
        '
        'PictureBox10
        '
        Me.PictureBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox10.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        Me.PictureBox10.Location = New System.Drawing.Point(36, 24)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(40, 5)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox10.TabIndex = 627
        Me.PictureBox10.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox9.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        ' PictureBox9 and PictureBox11 have the same image, box and Top-Right anchor, so they
        ' always move together and the earlier-added PictureBox11 covers it completely.
        Me.PictureBox9.Location = New System.Drawing.Point(36, 24)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(40, 5)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox9.TabIndex = 626
        Me.PictureBox9.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox8.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        ' PictureBox8 and PictureBox10 likewise match in image, box and Top-Left anchor.
        ' PictureBox10, added earlier, covers PictureBox8 completely at every size.
        Me.PictureBox8.Location = New System.Drawing.Point(36, 24)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(40, 5)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 625
        Me.PictureBox8.TabStop = False
        '
        'PictureBox27
        '
        Me.PictureBox27.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PictureBox27.Image = Global.BSXBRL.My.Resources.Resources.vertical_long_arrow__5_01
        ' PictureBox27 at X 246 to 266 overlaps PictureBox4 at 254 to 274. PictureBox4 is added
        ' earlier and is drawn in front where they meet.
        Me.PictureBox27.Location = New System.Drawing.Point(246, 1)
        Me.PictureBox27.Name = "PictureBox27"
        Me.PictureBox27.Size = New System.Drawing.Size(20, 99)
        Me.PictureBox27.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox27.TabIndex = 624
        Me.PictureBox27.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox7.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        ' PictureBox7 at X 772 to 802 moves the full width change, while PictureBox28 at 900 stays
        ' put. Their 98 px gap therefore shrinks by the same amount: widening by 50 leaves 48 px.
        Me.PictureBox7.Location = New System.Drawing.Point(772, 51)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox7.TabIndex = 623
        Me.PictureBox7.TabStop = False
        '
        'PictureBox28
        '
        Me.PictureBox28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox28.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        ' PictureBox28 at X 900 to 930 is anchored Bottom and Left, so unlike its Bottom-Right
        ' neighbours it does not move when the control widens.
        Me.PictureBox28.Location = New System.Drawing.Point(900, 51)
        Me.PictureBox28.Name = "PictureBox28"
        Me.PictureBox28.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox28.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox28.TabIndex = 622
        Me.PictureBox28.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox6.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_2_01
        ' PictureBox6, at X 34, is the leftmost of the overlapping horizontal arrows and the last
        ' of them added, so it lies behind PictureBox8 to PictureBox13 where they cross.
        Me.PictureBox6.Location = New System.Drawing.Point(34, 24)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(40, 5)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 621
        Me.PictureBox6.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.PictureBox5.Image = Global.BSXBRL.My.Resources.Resources.vertical_arrow_midum_4_01
        ' PictureBox5 lies inside Panel1's X span of 410 to 1137 and is added after the panel, so
        ' the panel is drawn over it from Y 6 down.
        Me.PictureBox5.Location = New System.Drawing.Point(462, 2)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(20, 42)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 620
        Me.PictureBox5.TabStop = False
        '
        'PictureBox20
        '
        Me.PictureBox20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox20.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        ' PictureBox20 at X 532 to 562 overlaps PictureBox18 at 549 to 579. Their anchors differ,
        ' so widening by 13 px or more moves PictureBox18 clear of it.
        Me.PictureBox20.Location = New System.Drawing.Point(532, 51)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox20.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox20.TabIndex = 619
        Me.PictureBox20.TabStop = False
        '
        'PictureBox16
        '
        Me.PictureBox16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox16.Image = Global.BSXBRL.My.Resources.Resources.Horizontal_connecting__arrow_7_01
        Me.PictureBox16.Location = New System.Drawing.Point(652, 51)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(30, 7)
        Me.PictureBox16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox16.TabIndex = 618
        Me.PictureBox16.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        ' horizontal_arrow_3_011 is used only by PictureBox1 and PictureBox3. They sit at opposite
        ' ends, X 11 and X 1100, with opposite left and right anchors.
        Me.PictureBox1.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_3_011
        ' At 85 x 99 with its top at 0, the lower 39 px of this picture box fall outside the 60 px
        ' height; the same holds for PictureBox3.
        Me.PictureBox1.Location = New System.Drawing.Point(11, 0)
        Me.PictureBox1.Name = "PictureBox1"
        ' Anchored top and left with its top at Y 0, this box does not move when the control grows
        ' taller. A taller control instead shows more of it, all 99 px once the height reaches 99.
        Me.PictureBox1.Size = New System.Drawing.Size(85, 99)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 617
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = Global.BSXBRL.My.Resources.Resources.vertical_arrow_midum_4_01
        ' PictureBox2 at X 123 to 143 overlaps VButton1, which starts at 140, and is drawn in
        ' front of it because it is added earlier.
        Me.PictureBox2.Location = New System.Drawing.Point(123, 2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(20, 42)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 614
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.Image = Global.BSXBRL.My.Resources.Resources.horizontal_arrow_3_011
        ' PictureBox3 spans X 1100 to 1185 and Btn_Exit 1142 to 1187. The picture is added earlier
        ' and is drawn over most of the button. Widening by 100 px moves the picture 100 px but
        ' Btn_Exit only 50, so their overlap changes with the width.
        Me.PictureBox3.Location = New System.Drawing.Point(1100, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(85, 99)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 613
        Me.PictureBox3.TabStop = False
        '
        'VSplitButton5
        '
        Me.VSplitButton5.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.VSplitButton5.ActionsForecolor = System.Drawing.Color.Black
        Me.VSplitButton5.BackColor = System.Drawing.Color.Transparent
        ' Anchored to the top only, each step button floats horizontally in the same way. Widening
        ' the control by 200 px moves it 100 px right, while arrows anchored Left stay put and
        ' arrows anchored Right move the full 200 px, so buttons and arrows shift by different
        ' amounts on resize.
        Me.VSplitButton5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VSplitButton5.ButtonBackColor = System.Drawing.Color.Transparent
        Me.VSplitButton5.FlatAppearance.BorderSize = 0
        ' 8.5 points is about 11.3 px at 96 DPI (8.5 x 96 / 72), close to the labels' fixed 11.25
        ' px. At 144 DPI it becomes 17 px, while the labels stay at 11.25.
        Me.VSplitButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' This image comes from FlowDiagram's own resource file, keyed by control name. The
        ' shortcut buttons and arrows instead use the shared project resources through
        ' Global.My.Resources, so moving an image from one kind of line to the other changes where
        ' it must be stored.
        Me.VSplitButton5.BackgroundImage = CType(resources.GetObject("VSplitButton5.BackgroundImage"), System.Drawing.Image)
        ' Stretch fits each step button's background picture to its 71 x 58 face, just as the
        ' shortcut buttons do at 60 x 45.
        Me.VSplitButton5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' VSplitButton5 spans X 747 to 818. VButton5 (684 to 755) and btn_shareCapital (763 to
        ' 834) both overlap it, and since it is the first step button added, it is in front of
        ' both.
        Me.VSplitButton5.Location = New System.Drawing.Point(747, 5)
        Me.VSplitButton5.Name = "VSplitButton5"
        ' All step buttons are 71 x 58, with the background image stretched to that box. A button
        ' of another size shows its picture at a different scale.
        Me.VSplitButton5.Size = New System.Drawing.Size(71, 58)
        Me.VSplitButton5.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.VSplitButton5.Style = FormContCS.CONTROLS_THEME.Custom
        Me.VSplitButton5.TabIndex = 608
        ' Every step button has the caption Opt, so Text cannot identify a button; code has to use
        ' the field or the Name.
        Me.VSplitButton5.Text = "Opt"
        Me.VSplitButton5.TextColor = System.Drawing.Color.Black
        '
        'VSplitButton3
        '
        Me.VSplitButton3.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.VSplitButton3.ActionsForecolor = System.Drawing.Color.Black
        Me.VSplitButton3.BackColor = System.Drawing.Color.Transparent
        Me.VSplitButton3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VSplitButton3.ButtonBackColor = System.Drawing.Color.Transparent
        Me.VSplitButton3.FlatAppearance.BorderSize = 0
        Me.VSplitButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton3.BackgroundImage = CType(resources.GetObject("VSplitButton3.BackgroundImage"), System.Drawing.Image)
        Me.VSplitButton3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' VSplitButton3 spans X 361 to 432 and btn_Masters 392 to 463. VSplitButton3 is added
        ' earlier and covers btn_Masters where they overlap.
        Me.VSplitButton3.Location = New System.Drawing.Point(361, 5)
        Me.VSplitButton3.Name = "VSplitButton3"
        Me.VSplitButton3.Size = New System.Drawing.Size(71, 58)
        Me.VSplitButton3.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.VSplitButton3.Style = FormContCS.CONTROLS_THEME.Custom
        ' Indexes 664, 665 and 666 go to VButton3, VSplitButton3 and VSplitButton4, so Tab among
        ' these three also runs left to right, at X 30, 361 and 478.
        Me.VSplitButton3.TabIndex = 665
        Me.VSplitButton3.Text = "Opt"
        Me.VSplitButton3.TextColor = System.Drawing.Color.Black
        '
        'VSplitButton4
        '
        Me.VSplitButton4.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.VSplitButton4.ActionsForecolor = System.Drawing.Color.Black
        Me.VSplitButton4.BackColor = System.Drawing.Color.Transparent
        Me.VSplitButton4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VSplitButton4.ButtonBackColor = System.Drawing.Color.Transparent
        Me.VSplitButton4.FlatAppearance.BorderSize = 0
        Me.VSplitButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VSplitButton4.BackgroundImage = CType(resources.GetObject("VSplitButton4.BackgroundImage"), System.Drawing.Image)
        Me.VSplitButton4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' VSplitButton4 spans X 478 to 549 and is drawn over btn_FT, which runs from 448 to 519
        ' and is added later.
        Me.VSplitButton4.Location = New System.Drawing.Point(478, 5)
        Me.VSplitButton4.Name = "VSplitButton4"
        Me.VSplitButton4.Size = New System.Drawing.Size(71, 58)
        Me.VSplitButton4.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.VSplitButton4.Style = FormContCS.CONTROLS_THEME.Custom
        Me.VSplitButton4.TabIndex = 666
        Me.VSplitButton4.Text = "Opt"
        Me.VSplitButton4.TextColor = System.Drawing.Color.Black
        '
        'VButton1
        '
        Me.VButton1.Anchor = System.Windows.Forms.AnchorStyles.Left
        ' VButton1 is the only step button anchored Left instead of Top. It keeps X 140 when the
        ' control widens while its neighbours move by half, and it moves down by half of any
        ' height change, 10 px for a control 20 px taller.
        Me.VButton1.BackColor = System.Drawing.Color.Transparent
        Me.VButton1.ButtonBackColor = System.Drawing.Color.Transparent
        Me.VButton1.FlatAppearance.BorderSize = 0
        Me.VButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton1.BackgroundImage = CType(resources.GetObject("VButton1.BackgroundImage"), System.Drawing.Image)
        Me.VButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.VButton1.IsDialogResult = False
        ' VButton1 spans X 140 to 211 and overlaps btn_NT (178 to 249). VButton1 is added first
        ' and is drawn in front.
        Me.VButton1.Location = New System.Drawing.Point(140, 5)
        Me.VButton1.Name = "VButton1"
        Me.VButton1.Size = New System.Drawing.Size(71, 58)
        Me.VButton1.Style = FormContCS.CONTROLS_THEME.Custom
        Me.VButton1.TabIndex = 618
        Me.VButton1.Text = "Opt"
        Me.VButton1.TextColor = System.Drawing.Color.Black
        '
        'VButton3
        '
        Me.VButton3.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.VButton3.ActionsForecolor = System.Drawing.Color.Black
        Me.VButton3.BackColor = System.Drawing.Color.Transparent
        Me.VButton3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VButton3.ButtonBackColor = System.Drawing.Color.Transparent
        Me.VButton3.FlatAppearance.BorderSize = 0
        Me.VButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton3.BackgroundImage = CType(resources.GetObject("VButton3.BackgroundImage"), System.Drawing.Image)
        Me.VButton3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' VButton3 at X 30 and Btn_XML at X 33 cover nearly the same box and overlap from X 33 to
        ' 101. VButton3 is added first, so it is drawn over Btn_XML.
        Me.VButton3.Location = New System.Drawing.Point(30, 5)
        Me.VButton3.Name = "VButton3"
        Me.VButton3.Size = New System.Drawing.Size(71, 58)
        Me.VButton3.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.VButton3.Style = FormContCS.CONTROLS_THEME.Custom
        Me.VButton3.TabIndex = 664
        Me.VButton3.Text = "Opt"
        Me.VButton3.TextColor = System.Drawing.Color.Black
        '
        'btn_NT
        '
        Me.btn_NT.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.btn_NT.ActionsForecolor = System.Drawing.Color.Black
        Me.btn_NT.BackColor = System.Drawing.Color.Transparent
        Me.btn_NT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_NT.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_NT.FlatAppearance.BorderSize = 0
        Me.btn_NT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NT.BackgroundImage = CType(resources.GetObject("btn_NT.BackgroundImage"), System.Drawing.Image)
        Me.btn_NT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' btn_NT is anchored Top while VButton1 is anchored Left. Widening by 100 px moves btn_NT
        ' 50 px right and leaves VButton1 in place, so their 33 px overlap disappears.
        Me.btn_NT.Location = New System.Drawing.Point(178, 5)
        Me.btn_NT.Name = "btn_NT"
        Me.btn_NT.Size = New System.Drawing.Size(71, 58)
        Me.btn_NT.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.btn_NT.Style = FormContCS.CONTROLS_THEME.Custom
        ' btn_NT at 655 comes before VButton3 at 664 in the Tab order, although it lies to the
        ' right of VButton3.
        Me.btn_NT.TabIndex = 655
        Me.btn_NT.Text = "Opt"
        Me.btn_NT.TextColor = System.Drawing.Color.Black
        '
        'btn_Director
        '
        Me.btn_Director.Anchor = System.Windows.Forms.AnchorStyles.Top
        ' btn_Director and VButton4 are the only step buttons that overlap no other step button;
        ' btn_Director has 11 px free on its right before VButton5.
        Me.btn_Director.BackColor = System.Drawing.Color.Transparent
        Me.btn_Director.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_Director.FlatAppearance.BorderSize = 0
        Me.btn_Director.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Director.BackgroundImage = CType(resources.GetObject("btn_Director.BackgroundImage"), System.Drawing.Image)
        Me.btn_Director.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Director.IsDialogResult = False
        ' X 602 to 673 lies within Panel1's span of 410 to 1137, and Panel1, added first, is drawn
        ' over this button from Y 6 to 52.
        Me.btn_Director.Location = New System.Drawing.Point(602, 5)
        Me.btn_Director.Name = "btn_Director"
        Me.btn_Director.Size = New System.Drawing.Size(71, 58)
        Me.btn_Director.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.btn_Director.Style = FormContCS.CONTROLS_THEME.Custom
        ' btn_Word in Panel1 also has TabIndex 7, with no clash, because tab indexes are compared
        ' only among children of the same parent.
        Me.btn_Director.TabIndex = 7
        Me.btn_Director.Text = "Opt"
        Me.btn_Director.TextColor = System.Drawing.Color.Black
        '
        'btn_shareCapital
        '
        Me.btn_shareCapital.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_shareCapital.BackColor = System.Drawing.Color.Transparent
        Me.btn_shareCapital.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_shareCapital.FlatAppearance.BorderSize = 0
        Me.btn_shareCapital.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_shareCapital.BackgroundImage = CType(resources.GetObject("btn_shareCapital.BackgroundImage"), System.Drawing.Image)
        Me.btn_shareCapital.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_shareCapital.IsDialogResult = False
        ' btn_shareCapital (763 to 834) overlaps both VSplitButton5 and btn_FixedAssets (803 to
        ' 874). Following the Add order, it lies behind the first and in front of the second.
        Me.btn_shareCapital.Location = New System.Drawing.Point(763, 5)
        Me.btn_shareCapital.Name = "btn_shareCapital"
        Me.btn_shareCapital.Size = New System.Drawing.Size(71, 58)
        Me.btn_shareCapital.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.btn_shareCapital.Style = FormContCS.CONTROLS_THEME.Custom
        ' This is the lowest TabIndex on this control, so Tab among the step buttons starts here
        ' and runs btn_shareCapital 6, btn_Director 7, btn_Masters 9, btn_FixedAssets 10, btn_FT
        ' 11, VButton6 12, Btn_Exit 166, then the 6xx buttons from VSplitButton5 608 upward.
        ' Picture boxes and labels never take focus.
        Me.btn_shareCapital.TabIndex = 6
        Me.btn_shareCapital.Text = "Opt"
        Me.btn_shareCapital.TextColor = System.Drawing.Color.Black
        '
        'btn_Masters
        '
        Me.btn_Masters.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_Masters.BackColor = System.Drawing.Color.Transparent
        Me.btn_Masters.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_Masters.FlatAppearance.BorderSize = 0
        Me.btn_Masters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Masters.BackgroundImage = CType(resources.GetObject("btn_Masters.BackgroundImage"), System.Drawing.Image)
        Me.btn_Masters.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Masters.IsDialogResult = False
        ' btn_Masters is overlapped on the left by VSplitButton3 and overlaps btn_FT on the right,
        ' lying behind the former and in front of the latter.
        Me.btn_Masters.Location = New System.Drawing.Point(392, 5)
        Me.btn_Masters.Name = "btn_Masters"
        Me.btn_Masters.Size = New System.Drawing.Size(71, 58)
        Me.btn_Masters.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.btn_Masters.Style = FormContCS.CONTROLS_THEME.Custom
        Me.btn_Masters.TabIndex = 9
        Me.btn_Masters.Text = "Opt"
        Me.btn_Masters.TextColor = System.Drawing.Color.Black
        '
        'btn_FixedAssets
        '
        Me.btn_FixedAssets.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_FixedAssets.BackColor = System.Drawing.Color.Transparent
        Me.btn_FixedAssets.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_FixedAssets.FlatAppearance.BorderSize = 0
        Me.btn_FixedAssets.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FixedAssets.BackgroundImage = CType(resources.GetObject("btn_FixedAssets.BackgroundImage"), System.Drawing.Image)
        Me.btn_FixedAssets.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_FixedAssets.IsDialogResult = False
        ' btn_FixedAssets (803 to 874) overlaps VButton6 (822 to 893) and, being added earlier, is
        ' drawn over it.
        Me.btn_FixedAssets.Location = New System.Drawing.Point(803, 5)
        Me.btn_FixedAssets.Name = "btn_FixedAssets"
        Me.btn_FixedAssets.Size = New System.Drawing.Size(71, 58)
        ' Unlike the other step buttons, no ButtonStyle is set here, so this one keeps the type's
        ' default border style.
        Me.btn_FixedAssets.Style = FormContCS.CONTROLS_THEME.Custom
        Me.btn_FixedAssets.TabIndex = 10
        Me.btn_FixedAssets.Text = "Opt"
        Me.btn_FixedAssets.TextColor = System.Drawing.Color.Black
        '
        'Btn_XML
        '
        Me.Btn_XML.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.Btn_XML.ActionsForecolor = System.Drawing.Color.Black
        Me.Btn_XML.BackColor = System.Drawing.Color.Transparent
        Me.Btn_XML.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_XML.ButtonBackColor = System.Drawing.Color.Transparent
        Me.Btn_XML.FlatAppearance.BorderSize = 0
        Me.Btn_XML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_XML.BackgroundImage = CType(resources.GetObject("Btn_XML.BackgroundImage"), System.Drawing.Image)
        Me.Btn_XML.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' Btn_XML carries 668, the highest TabIndex among the step buttons, so Tab reaches it
        ' after all the others.
        Me.Btn_XML.Location = New System.Drawing.Point(33, 5)
        Me.Btn_XML.Name = "Btn_XML"
        Me.Btn_XML.Size = New System.Drawing.Size(71, 58)
        Me.Btn_XML.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.Btn_XML.Style = FormContCS.CONTROLS_THEME.Custom
        Me.Btn_XML.TabIndex = 668
        Me.Btn_XML.Text = "Opt"
        Me.Btn_XML.TextColor = System.Drawing.Color.Black
        '
        'btn_FT
        '
        Me.btn_FT.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.btn_FT.ActionsForecolor = System.Drawing.Color.Black
        Me.btn_FT.BackColor = System.Drawing.Color.Transparent
        Me.btn_FT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_FT.ButtonBackColor = System.Drawing.Color.Transparent
        Me.btn_FT.FlatAppearance.BorderSize = 0
        Me.btn_FT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FT.BackgroundImage = CType(resources.GetObject("btn_FT.BackgroundImage"), System.Drawing.Image)
        Me.btn_FT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' btn_FT is overlapped from both sides, by btn_Masters up to X 463 and by VSplitButton4
        ' from X 478. Only the 15 px between them are clear of other step buttons.
        Me.btn_FT.Location = New System.Drawing.Point(448, 5)
        Me.btn_FT.Name = "btn_FT"
        Me.btn_FT.Size = New System.Drawing.Size(71, 58)
        Me.btn_FT.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.btn_FT.Style = FormContCS.CONTROLS_THEME.Custom
        Me.btn_FT.TabIndex = 11
        Me.btn_FT.Text = "Opt"
        Me.btn_FT.TextColor = System.Drawing.Color.Black
        '
        'VButton6
        '
        Me.VButton6.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.VButton6.ActionsForecolor = System.Drawing.Color.Black
        Me.VButton6.BackColor = System.Drawing.Color.Transparent
        Me.VButton6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VButton6.ButtonBackColor = System.Drawing.Color.Transparent
        Me.VButton6.FlatAppearance.BorderSize = 0
        Me.VButton6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton6.BackgroundImage = CType(resources.GetObject("VButton6.BackgroundImage"), System.Drawing.Image)
        Me.VButton6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' VButton6 ends at X 893, and the next step button, VButton4, starts at 980, leaving an 87
        ' px gap between them.
        Me.VButton6.Location = New System.Drawing.Point(822, 5)
        Me.VButton6.Name = "VButton6"
        Me.VButton6.Size = New System.Drawing.Size(71, 58)
        Me.VButton6.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.VButton6.Style = FormContCS.CONTROLS_THEME.Custom
        Me.VButton6.TabIndex = 12
        Me.VButton6.Text = "Opt"
        Me.VButton6.TextColor = System.Drawing.Color.Black
        '
        'VButton5
        '
        Me.VButton5.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.VButton5.ActionsForecolor = System.Drawing.Color.Black
        Me.VButton5.BackColor = System.Drawing.Color.Transparent
        Me.VButton5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VButton5.ButtonBackColor = System.Drawing.Color.Transparent
        Me.VButton5.FlatAppearance.BorderSize = 0
        Me.VButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton5.BackgroundImage = CType(resources.GetObject("VButton5.BackgroundImage"), System.Drawing.Image)
        Me.VButton5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' VButton5 spans X 684 to 755, 11 px right of btn_Director. Its last 8 px lie under
        ' VSplitButton5, which is added earlier.
        Me.VButton5.Location = New System.Drawing.Point(684, 5)
        Me.VButton5.Name = "VButton5"
        Me.VButton5.Size = New System.Drawing.Size(71, 58)
        Me.VButton5.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.VButton5.Style = FormContCS.CONTROLS_THEME.Custom
        ' TabIndex 610 puts VButton5 after VButton4 at 609, even though VButton5 lies to its left.
        Me.VButton5.TabIndex = 610
        Me.VButton5.Text = "Opt"
        Me.VButton5.TextColor = System.Drawing.Color.Black
        '
        'VButton4
        '
        Me.VButton4.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.VButton4.ActionsForecolor = System.Drawing.Color.Black
        Me.VButton4.BackColor = System.Drawing.Color.Transparent
        Me.VButton4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.VButton4.ButtonBackColor = System.Drawing.Color.Transparent
        Me.VButton4.FlatAppearance.BorderSize = 0
        Me.VButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VButton4.BackgroundImage = CType(resources.GetObject("VButton4.BackgroundImage"), System.Drawing.Image)
        Me.VButton4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' VButton4, at X 980 to 1051, is the rightmost of the 71 px wide buttons, with Btn_Exit
        ' beyond it at 1142.
        Me.VButton4.Location = New System.Drawing.Point(980, 5)
        Me.VButton4.Name = "VButton4"
        Me.VButton4.Size = New System.Drawing.Size(71, 58)
        Me.VButton4.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.VButton4.Style = FormContCS.CONTROLS_THEME.Custom
        Me.VButton4.TabIndex = 609
        Me.VButton4.Text = "Opt"
        Me.VButton4.TextColor = System.Drawing.Color.Black
        '
        'Btn_Exit
        '
        Me.Btn_Exit.ActionsBackcolor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.Btn_Exit.ActionsForecolor = System.Drawing.Color.Black
        Me.Btn_Exit.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Exit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Exit.ButtonBackColor = System.Drawing.Color.Transparent
        Me.Btn_Exit.FlatAppearance.BorderSize = 0
        Me.Btn_Exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Btn_Exit's picture comes from the key Btn_Exit.BackgroundImage and is stretched into a
        ' square 45 x 45 face, so a picture that is not square is distorted.
        Me.Btn_Exit.BackgroundImage = CType(resources.GetObject("Btn_Exit.BackgroundImage"), System.Drawing.Image)
        Me.Btn_Exit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' At 45 x 45 from Y 6, this button ends at Y 51 and fits inside the 60 px height with 9 px
        ' to spare, unlike the 58 px step buttons.
        Me.Btn_Exit.Location = New System.Drawing.Point(1142, 6)
        Me.Btn_Exit.Name = "Btn_Exit"
        Me.Btn_Exit.Size = New System.Drawing.Size(45, 45)
        Me.Btn_Exit.ButtonStyle = FormContCS.ButtonBorderStyle.Rectangular
        Me.Btn_Exit.Style = FormContCS.CONTROLS_THEME.Custom
        Me.Btn_Exit.TabIndex = 166
        ' A single space as caption means no visible text is drawn over the background image.
        Me.Btn_Exit.Text = " "
        Me.Btn_Exit.TextColor = System.Drawing.Color.Black
        '
        'FlowDiagram
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        ' Inherit makes this control use the AutoScaleMode of the container it is placed in
        ' instead of choosing its own, so how the coordinates in this method scale depends on the
        ' host. The 8 x 18 pair above is the reference size stored with them.
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        ' Transparent makes this control paint its host's background. Controls of the host that
        ' lie behind it do not show through.
        Me.BackColor = System.Drawing.Color.Transparent
        ' No BackgroundImage is assigned in this method, so this layout has no effect until one is
        ' set.
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ' Controls added earlier sit higher in the z-order. Panel1 is therefore drawn in front of
        ' everything added after it, then btn_WhatsNew, then the arrow pictures, with the step
        ' buttons added last lying at the back. Reordering these Add calls changes which control
        ' hides another where they overlap.
        Me.Controls.Add(Me.Panel1)
        ' btn_WhatsNew is second in the z-order, behind only Panel1. The two do not overlap, since
        ' the panel ends at X 1137 and the button starts at 1205.
        Me.Controls.Add(Me.btn_WhatsNew)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox19)
        Me.Controls.Add(Me.PictureBox21)
        Me.Controls.Add(Me.PictureBox22)
        Me.Controls.Add(Me.PictureBox24)
        Me.Controls.Add(Me.PictureBox25)
        Me.Controls.Add(Me.PictureBox26)
        Me.Controls.Add(Me.PictureBox18)
        Me.Controls.Add(Me.PictureBox17)
        Me.Controls.Add(Me.PictureBox11)
        Me.Controls.Add(Me.PictureBox12)
        Me.Controls.Add(Me.PictureBox13)
        Me.Controls.Add(Me.PictureBox14)
        Me.Controls.Add(Me.PictureBox15)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PictureBox27)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox28)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox20)
        Me.Controls.Add(Me.PictureBox16)
        ' PictureBox1 is added before every step button, so it is drawn over VButton3 and Btn_XML
        ' where its span of X 11 to 96 meets theirs.
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        ' PictureBox3 is added before Btn_Exit, and Btn_Exit is added last of all, so it lies
        ' behind every other control on this strip.
        Me.Controls.Add(Me.PictureBox3)
        ' The step buttons start here. Their Add order settles each of their overlaps, with
        ' VSplitButton5 in front of the others and Btn_Exit at the back.
        Me.Controls.Add(Me.VSplitButton5)
        Me.Controls.Add(Me.VSplitButton3)
        Me.Controls.Add(Me.VSplitButton4)
        Me.Controls.Add(Me.VButton1)
        Me.Controls.Add(Me.VButton3)
        Me.Controls.Add(Me.btn_NT)
        Me.Controls.Add(Me.btn_Director)
        Me.Controls.Add(Me.btn_shareCapital)
        Me.Controls.Add(Me.btn_Masters)
        Me.Controls.Add(Me.btn_FixedAssets)
        Me.Controls.Add(Me.Btn_XML)
        Me.Controls.Add(Me.btn_FT)
        Me.Controls.Add(Me.VButton6)
        Me.Controls.Add(Me.VButton5)
        Me.Controls.Add(Me.VButton4)
        Me.Controls.Add(Me.Btn_Exit)
        ' The resource lookups above are tied to the type passed to ComponentResourceManager, not
        ' to this Name string, so changing Name does not change where images are found.
        Me.Name = "FlowDiagram"
        ' Step buttons at Y 5 with a height of 58 end at Y 63, so their bottom 3 px fall outside
        ' this 60 px height.
        Me.Size = New System.Drawing.Size(1248, 60)
        ' Each strip now lays out its items on the next pass, after all items have been added.
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        ' The panel's suspension is lifted before the PerformLayout below. Calling PerformLayout
        ' while the panel is still suspended would only defer the pass.
        Me.Panel1.ResumeLayout(False)
        ' PerformLayout runs the panel's pending layout now, so the AutoSize labels take their
        ' measured sizes. The outer ResumeLayout(False) further down only lifts the suspension and
        ' leaves layout to the next pass.
        Me.Panel1.PerformLayout()
        ' The EndInit calls follow the same picture-box order as the BeginInit calls. They run
        ' after Panel1 has been laid out and after every control has been added.
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        ' PictureBox3's EndInit is the last. Only after every picture box has finished
        ' initialising is this control's own layout resumed.
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        ' False lifts the suspension without an immediate layout pass; the first layout of this
        ' control happens when it is next sized or shown.
        Me.ResumeLayout(False)

    End Sub

End Class
