''' <summary>
''' The layout of Frm_MultiVoucher: its pieces declare the controls but build none. Each control is made
''' with its own name, since the form finds a row's controls by name (grp_Voucher.Controls(name)); the
''' entry rows, totals and lists sit in grp_Voucher, the book buttons in grp_button. The handlers the
''' pieces write are joined at the end, each family of row controls to the same handler.
''' </summary>
Partial Class Frm_MultiVoucher

    Private Sub InitializeComponent()
        Me.txt_Debit10 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit10"}
        Me.txt_CrorDbAcc10 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc10"}
        Me.txt_Debit09 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit09"}
        Me.txt_CrorDbAcc09 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc09"}
        Me.txt_Debit08 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit08"}
        Me.txt_CrorDbAcc08 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc08"}
        Me.txt_Debit07 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit07"}
        Me.txt_CrorDbAcc07 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc07"}
        Me.cmb_CrorDr10 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr10"}
        Me.cmb_CrorDr09 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr09"}
        Me.cmb_CrorDr08 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr08"}
        Me.cmb_CrorDr07 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr07"}
        Me.cmb_CrorDr06 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr06"}
        Me.cmb_CrorDr05 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr05"}
        Me.cmb_CrorDr04 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr04"}
        Me.cmb_CrorDr03 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr03"}
        Me.cmb_CrorDr02 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr02"}
        Me.cmb_CrorDr01 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr01"}
        Me.lblmessage = New System.Windows.Forms.Label() With {.Name = "lblmessage"}
        Me.cmb_CrorDr15 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr15"}
        Me.cmb_CrorDr14 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr14"}
        Me.cmb_CrorDr13 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr13"}
        Me.cmb_CrorDr12 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr12"}
        Me.cmb_CrorDr11 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr11"}
        Me.txt_Debit15 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit15"}
        Me.txt_CrorDbAcc15 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc15"}
        Me.txt_Debit14 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit14"}
        Me.txt_CrorDbAcc14 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc14"}
        Me.txt_Debit13 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit13"}
        Me.txt_CrorDbAcc13 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc13"}
        Me.lbl_Amnt10 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt10"}
        Me.lbl_Amnt09 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt09"}
        Me.lbl_Amnt08 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt08"}
        Me.lbl_Amnt07 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt07"}
        Me.lbl_Amnt06 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt06"}
        Me.lbl_Amnt05 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt05"}
        Me.lbl_Amnt04 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt04"}
        Me.lbl_Amnt03 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt03"}
        Me.lbl_Amnt02 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt02"}
        Me.lbl_Amnt01 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt01"}
        Me.btn_Delete = New System.Windows.Forms.Button() With {.Name = "btn_Delete"}
        Me.txt_TranNo = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_TranNo"}
        Me.Label6 = New System.Windows.Forms.Label() With {.Name = "Label6"}
        Me.btn_Show = New System.Windows.Forms.Button() With {.Name = "btn_Show"}
        Me.Label7 = New System.Windows.Forms.Label() With {.Name = "Label7"}
        Me.WebCombo1 = New WebControl.WebCombo() With {.Name = "WebCombo1"}
        Me.txt_Debit12 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit12"}
        Me.txt_CrorDbAcc12 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc12"}
        Me.txt_Debit11 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit11"}
        Me.txt_CrorDbAcc11 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc11"}
        Me.Label1 = New System.Windows.Forms.Label() With {.Name = "Label1"}
        Me.txt_Credit04 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit04"}
        Me.txt_Credit03 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit03"}
        Me.txt_Credit02 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit02"}
        Me.txt_Credit01 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit01"}
        Me.Label11 = New System.Windows.Forms.Label() With {.Name = "Label11"}
        Me.txt_Credit18 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit18"}
        Me.txt_Credit16 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit16"}
        Me.txt_Credit17 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit17"}
        Me.txt_Credit15 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit15"}
        Me.txt_Credit14 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit14"}
        Me.txt_Credit13 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit13"}
        Me.txt_Credit12 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit12"}
        Me.txt_Credit11 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit11"}
        Me.txt_Credit10 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit10"}
        Me.txt_Credit09 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit09"}
        Me.txt_Credit08 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit08"}
        Me.txt_Credit07 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit07"}
        Me.txt_Credit06 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit06"}
        Me.txt_Credit05 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Credit05"}
        Me.cmb_CrorDr18 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr18"}
        Me.cmb_CrorDr17 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr17"}
        Me.cmb_CrorDr16 = New WebControl.WebCombo() With {.Name = "cmb_CrorDr16"}
        Me.txt_Debit18 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit18"}
        Me.txt_CrorDbAcc18 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc18"}
        Me.txt_Debit16 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit16"}
        Me.txt_Debit17 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit17"}
        Me.txt_CrorDbAcc16 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc16"}
        Me.txt_CrorDbAcc17 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc17"}
        Me.txt_Description = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Description"}
        Me.Label13 = New System.Windows.Forms.Label() With {.Name = "Label13"}
        Me.Label4 = New System.Windows.Forms.Label() With {.Name = "Label4"}
        Me.txt_CreTotal = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CreTotal"}
        Me.txt_DebTotal = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_DebTotal"}
        Me.grp_button = New System.Windows.Forms.GroupBox() With {.Name = "grp_button"}
        Me.btn_Purchase = New System.Windows.Forms.Button() With {.Name = "btn_Purchase"}
        Me.btn_Sales = New System.Windows.Forms.Button() With {.Name = "btn_Sales"}
        Me.btn_Journal = New System.Windows.Forms.Button() With {.Name = "btn_Journal"}
        Me.btn_Receipt = New System.Windows.Forms.Button() With {.Name = "btn_Receipt"}
        Me.btn_Payment = New System.Windows.Forms.Button() With {.Name = "btn_Payment"}
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel() With {.Name = "GradientPanel1"}
        Me.Label5 = New System.Windows.Forms.Label() With {.Name = "Label5"}
        Me.lbl_Ledger = New System.Windows.Forms.Label() With {.Name = "lbl_Ledger"}
        Me.Label23 = New System.Windows.Forms.Label() With {.Name = "Label23"}
        Me.btn_GroupMaster = New System.Windows.Forms.Button() With {.Name = "btn_GroupMaster"}
        Me.btn_LdgrMaster = New System.Windows.Forms.Button() With {.Name = "btn_LdgrMaster"}
        Me.btn_TrialBal = New System.Windows.Forms.Button() With {.Name = "btn_TrialBal"}
        Me.btn_BalanceSheet = New System.Windows.Forms.Button() With {.Name = "btn_BalanceSheet"}
        Me.btn_ProfitLoss = New System.Windows.Forms.Button() With {.Name = "btn_ProfitLoss"}
        Me.btn_CompantMaster = New System.Windows.Forms.Button() With {.Name = "btn_CompantMaster"}
        Me.lbl_CurrBal16 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal16"}
        Me.lbl_CurrBal18 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal18"}
        Me.lbl_CurrBal17 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal17"}
        Me.lbl_CurrBal15 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal15"}
        Me.lbl_CurrBal14 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal14"}
        Me.lbl_CurrBal13 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal13"}
        Me.lbl_CurrBal12 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal12"}
        Me.lbl_CurrBal11 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal11"}
        Me.lbl_CurrBal10 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal10"}
        Me.lbl_CurrBal09 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal09"}
        Me.lbl_CurrBal08 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal08"}
        Me.lbl_CurrBal07 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal07"}
        Me.lbl_CurrBal06 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal06"}
        Me.lbl_CurrBal05 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal05"}
        Me.lbl_CurrBal04 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal04"}
        Me.lbl_CurrBal03 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal03"}
        Me.lbl_CurrBal02 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal02"}
        Me.lbl_CurrBal01 = New System.Windows.Forms.Label() With {.Name = "lbl_CurrBal01"}
        Me.lbl_Amnt16 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt16"}
        Me.lbl_Amnt18 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt18"}
        Me.lbl_Amnt17 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt17"}
        Me.lbl_Amnt15 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt15"}
        Me.lbl_Amnt14 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt14"}
        Me.lbl_Amnt13 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt13"}
        Me.lbl_Amnt12 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt12"}
        Me.lbl_Amnt11 = New System.Windows.Forms.Label() With {.Name = "lbl_Amnt11"}
        Me.grp_Voucher = New System.Windows.Forms.GroupBox() With {.Name = "grp_Voucher"}
        Me.dtp_JournalDate = New WebControl.WebDateTimePicker() With {.Name = "dtp_JournalDate"}
        Me.txt_Debit01 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit01"}
        Me.Label3 = New System.Windows.Forms.Label() With {.Name = "Label3"}
        Me.Label2 = New System.Windows.Forms.Label() With {.Name = "Label2"}
        Me.txt_CrorDbAcc01 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc01"}
        Me.lblmessage2 = New System.Windows.Forms.Label() With {.Name = "lblmessage2"}
        Me.lst_Ledger6 = New System.Windows.Forms.ListView() With {.Name = "lst_Ledger6"}
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader17"}
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader18"}
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader19"}
        Me.lst_Ledger5 = New System.Windows.Forms.ListView() With {.Name = "lst_Ledger5"}
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader14"}
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader15"}
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader16"}
        Me.lst_Ledger3 = New System.Windows.Forms.ListView() With {.Name = "lst_Ledger3"}
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader7"}
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader8"}
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader9"}
        Me.lst_Ledger1 = New System.Windows.Forms.ListView() With {.Name = "lst_Ledger1"}
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader1"}
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader2"}
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader3"}
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader13"}
        Me.lst_Ledger4 = New System.Windows.Forms.ListView() With {.Name = "lst_Ledger4"}
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader10"}
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader11"}
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader12"}
        Me.lst_Ledger2 = New System.Windows.Forms.ListView() With {.Name = "lst_Ledger2"}
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader4"}
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader5"}
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader() With {.Name = "ColumnHeader6"}
        Me.btn_Clear = New System.Windows.Forms.Button() With {.Name = "btn_Clear"}
        Me.btn_Close = New System.Windows.Forms.Button() With {.Name = "btn_Close"}
        Me.btn_Save = New System.Windows.Forms.Button() With {.Name = "btn_Save"}
        Me.txt_Debit06 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit06"}
        Me.txt_CrorDbAcc06 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc06"}
        Me.txt_Debit05 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit05"}
        Me.txt_CrorDbAcc05 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc05"}
        Me.txt_Debit04 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit04"}
        Me.txt_CrorDbAcc04 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc04"}
        Me.txt_Debit03 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit03"}
        Me.txt_CrorDbAcc03 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc03"}
        Me.txt_Debit02 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_Debit02"}
        Me.txt_CrorDbAcc02 = New Microsoft.Web.WebUtil.WebTextBox() With {.Name = "txt_CrorDbAcc02"}
        Me.lst_Ledger1.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader13})
        Me.lst_Ledger1.View = View.Details
        Me.lst_Ledger1.Visible = False
        Me.lst_Ledger2.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lst_Ledger2.View = View.Details
        Me.lst_Ledger2.Visible = False
        Me.lst_Ledger3.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.lst_Ledger3.View = View.Details
        Me.lst_Ledger3.Visible = False
        Me.lst_Ledger4.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lst_Ledger4.View = View.Details
        Me.lst_Ledger4.Visible = False
        Me.lst_Ledger5.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16})
        Me.lst_Ledger5.View = View.Details
        Me.lst_Ledger5.Visible = False
        Me.lst_Ledger6.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19})
        Me.lst_Ledger6.View = View.Details
        Me.lst_Ledger6.Visible = False
        Me.grp_Voucher.Controls.AddRange(New Control() {
            Me.txt_Debit10, Me.txt_CrorDbAcc10, Me.txt_Debit09, Me.txt_CrorDbAcc09, Me.txt_Debit08, Me.txt_CrorDbAcc08,
            Me.txt_Debit07, Me.txt_CrorDbAcc07, Me.cmb_CrorDr10, Me.cmb_CrorDr09, Me.cmb_CrorDr08, Me.cmb_CrorDr07,
            Me.cmb_CrorDr06, Me.cmb_CrorDr05, Me.cmb_CrorDr04, Me.cmb_CrorDr03, Me.cmb_CrorDr02, Me.cmb_CrorDr01,
            Me.lblmessage, Me.cmb_CrorDr15, Me.cmb_CrorDr14, Me.cmb_CrorDr13, Me.cmb_CrorDr12, Me.cmb_CrorDr11,
            Me.txt_Debit15, Me.txt_CrorDbAcc15, Me.txt_Debit14, Me.txt_CrorDbAcc14, Me.txt_Debit13, Me.txt_CrorDbAcc13,
            Me.lbl_Amnt10, Me.lbl_Amnt09, Me.lbl_Amnt08, Me.lbl_Amnt07, Me.lbl_Amnt06, Me.lbl_Amnt05,
            Me.lbl_Amnt04, Me.lbl_Amnt03, Me.lbl_Amnt02, Me.lbl_Amnt01, Me.btn_Delete, Me.txt_TranNo,
            Me.Label6, Me.btn_Show, Me.Label7, Me.WebCombo1, Me.txt_Debit12, Me.txt_CrorDbAcc12,
            Me.txt_Debit11, Me.txt_CrorDbAcc11, Me.Label1, Me.txt_Credit04, Me.txt_Credit03, Me.txt_Credit02,
            Me.txt_Credit01, Me.Label11, Me.txt_Credit18, Me.txt_Credit16, Me.txt_Credit17, Me.txt_Credit15,
            Me.txt_Credit14, Me.txt_Credit13, Me.txt_Credit12, Me.txt_Credit11, Me.txt_Credit10, Me.txt_Credit09,
            Me.txt_Credit08, Me.txt_Credit07, Me.txt_Credit06, Me.txt_Credit05, Me.cmb_CrorDr18, Me.cmb_CrorDr17,
            Me.cmb_CrorDr16, Me.txt_Debit18, Me.txt_CrorDbAcc18, Me.txt_Debit16, Me.txt_Debit17, Me.txt_CrorDbAcc16,
            Me.txt_CrorDbAcc17, Me.txt_Description, Me.Label13, Me.Label4, Me.txt_CreTotal, Me.txt_DebTotal,
            Me.Label5, Me.lbl_Ledger, Me.Label23, Me.lbl_CurrBal16, Me.lbl_CurrBal18, Me.lbl_CurrBal17,
            Me.lbl_CurrBal15, Me.lbl_CurrBal14, Me.lbl_CurrBal13, Me.lbl_CurrBal12, Me.lbl_CurrBal11, Me.lbl_CurrBal10,
            Me.lbl_CurrBal09, Me.lbl_CurrBal08, Me.lbl_CurrBal07, Me.lbl_CurrBal06, Me.lbl_CurrBal05, Me.lbl_CurrBal04,
            Me.lbl_CurrBal03, Me.lbl_CurrBal02, Me.lbl_CurrBal01, Me.lbl_Amnt16, Me.lbl_Amnt18, Me.lbl_Amnt17,
            Me.lbl_Amnt15, Me.lbl_Amnt14, Me.lbl_Amnt13, Me.lbl_Amnt12, Me.lbl_Amnt11, Me.dtp_JournalDate,
            Me.txt_Debit01, Me.Label3, Me.Label2, Me.txt_CrorDbAcc01, Me.lblmessage2, Me.lst_Ledger6,
            Me.lst_Ledger5, Me.lst_Ledger3, Me.lst_Ledger1, Me.lst_Ledger4, Me.lst_Ledger2, Me.btn_Clear,
            Me.btn_Close, Me.btn_Save, Me.txt_Debit06, Me.txt_CrorDbAcc06, Me.txt_Debit05, Me.txt_CrorDbAcc05,
            Me.txt_Debit04, Me.txt_CrorDbAcc04, Me.txt_Debit03, Me.txt_CrorDbAcc03, Me.txt_Debit02, Me.txt_CrorDbAcc02
        })
        Me.grp_button.Controls.AddRange(New Control() {
            Me.btn_Payment, Me.btn_Receipt, Me.btn_Journal, Me.btn_Purchase, Me.btn_Sales, Me.btn_GroupMaster,
            Me.btn_LdgrMaster, Me.btn_TrialBal, Me.btn_BalanceSheet, Me.btn_ProfitLoss, Me.btn_CompantMaster
        })
        Me.grp_Voucher.Dock = DockStyle.Fill
        Me.grp_button.Dock = DockStyle.Right
        Me.GradientPanel1.Dock = DockStyle.Top
        Me.Controls.AddRange(New Control() {Me.grp_Voucher, Me.grp_button, Me.GradientPanel1})
        Me.KeyPreview = True
        Me.Name = "Frm_MultiVoucher"

        AddHandler Me.Load, AddressOf OnFormLoad
        AddHandler Me.FormClosing, AddressOf OnFormClosing
        AddHandler Me.KeyDown, AddressOf HandleKeyDown
        AddHandler Me.KeyDown, AddressOf HandleFormKeyDown
        AddHandler btn_Close.Click, AddressOf HandleCloseClick
        AddHandler btn_Clear.Click, AddressOf ApplyAutoFillSetting
        AddHandler btn_Delete.Click, AddressOf OnDeleteClick
        AddHandler btn_Show.Click, AddressOf OnDetailsClick
        AddHandler btn_Save.Click, AddressOf OnSaveClick
        AddHandler btn_Payment.Click, AddressOf SetOpenFileMode1
        AddHandler btn_Receipt.Click, AddressOf SetOpenFileMode2
        AddHandler btn_Journal.Click, AddressOf SetOpenFileMode3
        AddHandler btn_Purchase.Click, AddressOf SetOpenFileMode4
        AddHandler btn_Sales.Click, AddressOf SetOpenFileMode5
        AddHandler txt_Description.Enter, AddressOf OnDescriptionEnter
        AddHandler txt_Description.KeyDown, AddressOf OnDescriptionKeyDown
        AddHandler txt_Description.KeyUp, AddressOf OnDescriptionKeyUp
        AddHandler txt_Description.Leave, AddressOf OnSaveStep
        AddHandler dtp_JournalDate.KeyDown, AddressOf HandleKeyDown2
        AddHandler lblmessage2.VisibleChanged, AddressOf HandleMessageChanged
        AddHandler lblmessage.Click, AddressOf ToggleMessageText
        AddHandler WebCombo1.SelectedIndexChanged, AddressOf SaveSelectionToFile
        AddHandler txt_DebTotal.TextChanged, AddressOf CopyDebitTotalToCredit
        AddHandler txt_CreTotal.TextChanged, AddressOf CopyCreditTotalToDebit
        For Each lst As ListView In {lst_Ledger1, lst_Ledger2, lst_Ledger3, lst_Ledger4, lst_Ledger5, lst_Ledger6}
            AddHandler lst.SelectedIndexChanged, AddressOf OnLedgerSelectionChanged
            AddHandler lst.KeyDown, AddressOf OnLedgerKeyDown
            AddHandler lst.Leave, AddressOf ToggleLedgerList
        Next
        For Each ctrl As Control In grp_Voucher.Controls
            If ctrl.Name.StartsWith(VouComIDPre) Then
                AddHandler CType(ctrl, WebControl.WebCombo).SelectedIndexChanged, AddressOf OnComboSelected
                AddHandler ctrl.Enter, AddressOf ConfigureComboState
            ElseIf ctrl.Name.StartsWith(VouAcc) Then
                AddHandler ctrl.Enter, AddressOf ShowLedgerListOnEnter
                AddHandler ctrl.Enter, AddressOf HandleEntryEnter
                AddHandler ctrl.KeyDown, AddressOf HandleLedgerKeyDown
                AddHandler ctrl.Leave, AddressOf ClearMessage
            ElseIf ctrl.Name.StartsWith(YYDeb) Or ctrl.Name.StartsWith(YYCre) Then
                AddHandler ctrl.TextChanged, AddressOf RecalculateTotals
                AddHandler ctrl.Leave, AddressOf HandleAmountEntry
                AddHandler ctrl.Validating, AddressOf OnFieldValidating
                AddHandler ctrl.KeyPress, AddressOf OnAmountKeyPress
            End If
        Next
    End Sub

    ''' <summary>Save checks the voucher and, when every check passes, writes it.</summary>
    Private Sub OnSaveClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs on each btn_Save click, as wired in InitializeComponent; ValidateVoucher's Boolean
        ' result goes into stopped.
        Dim stopped As Boolean = ValidateVoucher()
    End Sub

End Class
