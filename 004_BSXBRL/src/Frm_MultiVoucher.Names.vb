''' <summary>
''' Names and small helpers only the voucher entry form uses. Column, table and control names are
''' their own names, or the designer's control names where the form builds a row's control name from
''' a prefix and a two-digit row number. Codes the code never shows (book types, open modes) are
''' distinct small numbers; messages and SQL texts the source does not hold are "".
''' </summary>
Partial Public Class Frm_MultiVoucher

    ''' <summary>Voucher columns, by table.</summary>
    Public NotInheritable Class Cv
        Public NotInheritable Class O_Voucher
            Public Const Voucher_Type As String = "Voucher_Type"
            Public Const Compo_Name As String = "Compo_Name"
            Public Const Flag As String = "Flag"
            Public Const Amount As String = "Amount"
            Public Const Booktp As String = "Booktp"
            Public Const No As String = "No"
            Public Const HSN_ID As String = "HSN_ID"
            Public Const LSC_ID As String = "LSC_ID"
            Public Const name_no As String = "name_no"
        End Class
        Public NotInheritable Class I_Debit_Ledger_Accounts
            Public Const LA_No As String = "LA_No"
        End Class
        Public NotInheritable Class O_Ledger_Supplier_Customer
            Public Const LSC_ID As String = "LSC_ID"
        End Class
        ''' <summary>The column that holds the field of this caption: the caption itself.</summary>
        Public Shared Function PP_WOFor(ByVal caption As String) As String
            Return caption
        End Function
    End Class

    ''' <summary>Book types a voucher row is booked under.</summary>
    Public NotInheritable Class Ty
        Public Const No As Integer = 1
        Public Const Sl As Integer = 2
        Public Const Pr As Integer = 3
        Public Const Sr As Integer = 4
        Public Const spl As Integer = 5
        Public Const Pyt As Integer = 6
        Public Const Crc As Integer = 7
    End Class

    ''' <summary>The modes the form is opened in (openfile).</summary>
    Public NotInheritable Class Br
        Public Enum E_ADD_EDIT
            E_ADD
            E_EDIT
        End Enum
        Public Const Main_Form_Approve_Voucher As Integer = 1
        Public Const Main_Form_Approved_Rejected_Voucher As Integer = 2
        Public Const Main_Form_Completed_Rejected_Voucher As Integer = 3
        Public Const Main_Form_Create_New_Copy_Of_Voucher As Integer = 4
        Public Const Main_Form_Duplicate_Active_Voucher As Integer = 5
        Public Const Main_Form_Edit_Copy_Voucher As Integer = 6
        Public Const Main_Form_Edit_Voucher As Integer = 7
        Public Const Main_Form_Rejected_To_Edit_Voucher As Integer = 8
    End Class
    Private Const mdeshed As Integer = 11
    Private Const moutput As Integer = 12
    Private Const mpkwack As Integer = 13
    Private Const minvest As Integer = 14
    Private ptr As Br.E_ADD_EDIT

    ''' <summary>Prefixes of the controls a voucher row is made of; the row number follows them.</summary>
    Private NotInheritable Class AA
        Public Const LA_No As String = "LA_No"
        Public Const Sub_Ledger As String = "Sub_Ledger"
        Public Const A_No As String = "A_No"
        Public Const As2 As String = ""
    End Class
    Private NotInheritable Class Src
        Public Const nll As String = ""
    End Class
    ''' <summary>Separates a voucher's description from its transaction number in Compo_Name.</summary>
    Private Const dlt As String = "~"

    Private Const YYDeb As String = "txt_Debit"
    Private Const YYCre As String = "txt_Credit"
    Private Const VouAcc As String = "txt_CrorDbAcc"
    Private Const VouComIDPre As String = "cmb_CrorDr"
    Private Const STR_DRACMACD As String = "cmb_CrorDr"
    Private Const STR_CRACMACD As String = "cmb_CrorDr"
    Private Const STR_DRORCRACC As String = "txt_CrorDbAcc"
    Private Const TXT_DRORCRACC5 As String = "txt_CrorDbAcc01"
    Private Const TXT_DEBITAMNT6 As String = "txt_Debit01"
    Private Const TXT_CREDITAMNT7 As String = "txt_Credit01"
    Private Const CMB_DRACMACD5 As String = "cmb_CrorDr01"
    Private Const CMB_CRACMACD7 As String = "cmb_CrorDr01"
    Private Const TXT_ACCTMACD6 As String = "TXT_ACCTMACD6"
    Private Const TXT_REMARKS8 As String = "TXT_REMARKS8"
    Private Const TXT_AMOUNT10 As String = "TXT_AMOUNT10"
    Private Const LBL_DRAMNT4 As String = "lbl_Amnt"
    Private Const LBL_CRAMNT5 As String = "lbl_CurrBal"

    Private Const MULTIVOUCHERENTRY As String = "MULTIVOUCHERENTRY"
    Private Const ACCOUNTENTRY As String = "ACCOUNTENTRY"
    Private Const TRANSACTIONENTRY As String = "TRANSACTIONENTRY"
    Private Const TABLE As String = "TABLE"
    Private Const Table_Names As String = "Table_Names"
    Private Const gVoucherTable As String = "gVoucherTable"
    Private Const CTNO As String = "CTNO"
    Private Const JVTYPECODE As String = "JVTYPECODE"
    Private Const _ACCOUNTCODE As String = "ACCOUNTCODE"
    Private Const TALLYTYPE As String = "TALLYTYPE"
    Private NotInheritable Class BSConstants
        Public Const PARENT As String = "PARENT"
    End Class
    Private Const PAYMENTVOUCHER As String = "PAYMENTVOUCHER"
    Private Const RECEIPTVOUCHER As String = "RECEIPTVOUCHER"
    Private Const JOURNALVOUCHER As String = "JOURNALVOUCHER"
    Private Const EXPENSEVOUCHER As String = "EXPENSEVOUCHER"
    Private Const CONTRAVOUCHER As String = "CONTRAVOUCHER"
    Private Const DEBITSHORT As String = "DEBITSHORT"
    Private Const CREDITSHORT As String = "CREDITSHORT"
    Private Const VIEW_BSFI5 As String = "VIEW_BSFI5"
    Private Const STR_ACT As String = "ACT"
    ''' <summary>The sum tbl_bsfi5_1_exps_ineco's amounts are computed with (the AMOUNT column its SQL names).</summary>
    Private Const COMPUTE_SUM_AMOUNT As String = "Sum(AMOUNT)"
    Private Const FIRST_DAY_OF_MONTH As String = "01"
    ' SQL texts, filters and messages the source does not hold.
    Private Const COLUMN_SUMDB As String = ""
    Private Const COLUMN_SUMCR As String = ""
    Private Const INTEREST_EXPS_FILTER As String = ""
    Private Const ADDITIONMODE As String = ""
    Private Const SQL_INSERT_CRDIT_EXCESS_EXPENSE As String = ""
    Private Const SQL_INSERT_DBIT_EXCESS_EXPENSE As String = ""
    Private Const SQL_SELECT_TRANSACTIONENTRY_AFTR_SAVE As String = ""
    Private Const SQL_AND_JV_DATE As String = ""
    Private Const gtrnAccount As String = ""
    Private Const QUESTION_SHOULD_DELETE As String = ""
    Private Const QUESTION_BOOKEXCESSEXPENSE As String = ""
    Private Const CONFIRM_BOOKEXCESSEXPENSE As String = ""
    Private Const MSGBOX_HEADING As String = ""
    Private Const CONFIRMBUTTONTEXT As String = ""
    Private Const MsgAccount As String = ""
    Private Const MsgDebitWrong As String = ""
    Private Const Msgdates As String = ""
    Private Const MsgDateTitle As String = ""
    Private Const MsgCheckNoAndOpposite As String = ""
    Private NotInheritable Class GeneralFunctions
        Public Const vbMsg As String = ""
    End Class

    ''' <summary>The customer's master row (Customer_Type, Acc_ID) and the folder its terms are kept in.</summary>
    Private Acc_Mst_DataSet As New DataSet
    Private Ft As String = ""

    Private Shared Function Format(ByVal value As Object, Optional ByVal style As String = "") As String
        Return Strings.Format(value, style)
    End Function

    ''' <summary>Amount text without its group separators.</summary>
    Private Shared Function ReplaceLiteralChars(ByVal text As String) As String
        Return Replace(text, ",", "")
    End Function

    ''' <summary>An amount's text as a number; "(12.50)" reads as -12.5.</summary>
    Private Shared Function CNegative(ByVal text As String) As Double
        text = ReplaceLiteralChars(Trim(text))
        If text.StartsWith("(") AndAlso text.EndsWith(")") Then Return -Val(text.Trim("("c, ")"c))
        Return Val(text)
    End Function

    Private Shared Function ReduceAmt(ByVal value As Double) As String
        Return Format(value, gAmountFormat)
    End Function

    Private Shared Function getstring(ByVal value As Integer) As String
        Return CStr(value)
    End Function

    ''' <summary>Shows the error being handled.</summary>
    Private Shared Sub exShow()
        If Err.Number <> 0 Then MessageBox.Show(Err.Description, gMessageCaption, gbtnok, gstop)
    End Sub

    ''' <summary>Error marks on the entry boxes.</summary>
    Private NotInheritable Class funcWebControls
        Private Shared ReadOnly _errors As New ErrorProvider
        Public Shared Sub SetError(ByVal ctrl As Control, ByVal message As String)
            _errors.SetError(ctrl, message)
        End Sub
        Public Shared Function setFocus(ByVal ctrl As Control) As Boolean
            Return ctrl.Focus()
        End Function
    End Class
    Private Shared Sub setErrorEmp(ByVal ctrl As Control, ByVal unused As Object)
        funcWebControls.SetError(ctrl, "")
    End Sub

    ''' <summary>Selects the combo item whose code (or text) is the value; none when no item has it.</summary>
    Private Shared Sub setComboValue(ByVal cmb As WebControl.WebCombo, ByVal value As Object)
        Dim i As Integer = cmb.ItemData.IndexOf(value)
        If i < 0 Then i = cmb.FindStringExact(CStr(value))
        cmb.SelectedIndex = i
    End Sub
    ''' <summary>Clears the combo's choice before a row's ledger is set into it.</summary>
    Private Shared Sub setComboComID(ByVal cmb As WebControl.WebCombo)
        cmb.SelectedIndex = -1
    End Sub
    Private Shared Sub setComboUser(ByVal frm As Form, ByVal cmb As WebControl.WebCombo)
        cmb.IsReadOnly = False
    End Sub
    Private Shared Sub setComboEnabled(ByVal cmb As WebControl.WebCombo, ByVal enabled As Boolean)
        cmb.Enabled = enabled
    End Sub
    Private Shared Sub setContinueValidations(ByVal cmb As WebControl.WebCombo, ByVal validate As Boolean)
        cmb.CausesValidation = validate
    End Sub
    Private Shared Sub setFirstEditValue(ByVal cmb As WebControl.WebCombo, ByVal index As Integer)
        If index < cmb.Items.Count Then cmb.SelectedIndex = index
    End Sub
    Private Shared Sub WebCombo_NoDropDown(ByVal frm As Form, ByVal ctrl As Control)
        CType(ctrl, WebControl.WebCombo).DroppedDown = False
    End Sub

    ''' <summary>True when a form validates, or focus moved on from a box.</summary>
    Private Shared Function MainValidation_txt(ByVal ctrl As Control) As Boolean
        If TypeOf ctrl Is Form Then Return CType(ctrl, Form).Validate()
        Return ctrl.Parent IsNot Nothing AndAlso ctrl.Parent.SelectNextControl(ctrl, True, True, True, True)
    End Function

    ''' <summary>Fills a ledger combo with the ledger names of the ledger table.</summary>
    Private Sub SetupLedgerCombo(ByVal cb As WebControl.WebCombo)
        cb.Items.Clear()
        For Each dr As DataRow In _auxDataSet.Tables(Table_Names).Select("", "Ledger Name")
            cb.Items.Add(dr("Ledger Name").ToString)
        Next
    End Sub
    Private Sub SetLedger()
        loadledgerlist()
    End Sub
    Private Shared Sub SetbackG(ByVal ctrl As Control)
        ctrl.BackColor = SystemColors.Window
    End Sub
    Private NotInheritable Class WV
        ''' <summary>Shows the picker's date in the short date pattern.</summary>
        Public Shared Function SetMaskXValue(ByVal picker As DateTimePicker) As Boolean
            picker.Format = DateTimePickerFormat.Short
            Return True
        End Function
    End Class

    ''' <summary>Keeps the choice a list made as the box's tag, as the amount boxes read it.</summary>
    Private Shared Sub ListView_ItemChecked(ByVal box As Control, ByVal fields As ArrayList)
        box.Tag = fields
    End Sub
    ''' <summary>Searching starts from the given combo.</summary>
    Private Shared Sub SetSearchFrom(ByVal frm As Form, ByVal ctrl As Control)
        frm.ActiveControl = ctrl
    End Sub
    ''' <summary>The name of the control before this one in tab order.</summary>
    Private Shared Function GetPrevLetion(ByVal ctrl As Control) As String
        Dim prev As Control = ctrl.Parent?.GetNextControl(ctrl, False)
        Return If(prev Is Nothing, "", prev.Name)
    End Function
    ''' <summary>
    ''' The row after the one holding the active control: its account box, debit and credit boxes,
    ''' balance label and Dr/Cr combo, found by the two-digit row number in their names.
    ''' </summary>
    Private Shared Function GetNextAccControl(ByVal frm As Form, ByVal grp As Control) As Control()
        Dim name As String = If(frm.ActiveControl Is Nothing, "", frm.ActiveControl.Name)
        Dim n As String = (CInt(Val(Strings.Right(name, 2))) + 1).ToString(NUMBER_FORMAT_TWO_DIGITS)
        Return {grp.Controls("txt_CrorDbAcc" & n), grp.Controls("txt_Debit" & n), grp.Controls("txt_Credit" & n),
                grp.Controls("lbl_CurrBal" & n), grp.Controls("cmb_CrorDr" & n)}
    End Function
    Private Shared Function GetNextAAmntControl(ByVal frm As Form, ByVal grp As Control) As Control()
        Return GetNextAccControl(frm, grp)
    End Function
    ''' <summary>The voucher's entry controls in tab order.</summary>
    Private Function AllFields() As Control()
        Return grp_Voucher.Controls.Cast(Of Control)().OrderBy(Function(c) c.TabIndex).ToArray()
    End Function
    ''' <summary>Moves on to the next enabled, visible field after the active one; False at the last.</summary>
    Private Shared Function HandleToolTip100(ByVal frm As Form, ByVal fields As Control(), ParamArray flags As Boolean()) As Boolean
        Dim i As Integer = Array.IndexOf(fields, frm.ActiveControl)
        For j As Integer = i + 1 To fields.Length - 1
            If fields(j).Enabled AndAlso fields(j).Visible Then Return fields(j).Focus()
        Next
        Return False
    End Function
End Class
