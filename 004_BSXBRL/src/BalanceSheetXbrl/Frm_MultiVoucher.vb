' Declares the fields of a Windows Forms voucher-entry form: group boxes, buttons, labels, six
' ListViews with their column headers, a date picker, totals and description boxes, and eighteen
' numbered rows of entry controls. Because the class is Partial, these fields merge with every
' other part of Frm_MultiVoucher into one type, and code in any part can use them directly.
' Nothing here assigns a value, so reference fields start as Nothing, numeric fields at zero and
' Boolean fields at False until other code sets them. Each WithEvents field lets methods with a
' Handles clause receive that control's events.
Imports BSXBRL
Imports System.Data.SqlClient
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Namespace Global.BalanceSheetXbrl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from anywhere in the assembly. WithEvents means that
    ''' assigning a new control to the field detaches Handles-bound handlers from the old control
    ''' and attaches them to the new one.
    ''' </summary>
    Friend WithEvents grp_Voucher As System.Windows.Forms.GroupBox
    Friend WithEvents dtp_JournalDate As WebControl.WebDateTimePicker
    ''' <summary>
    ''' Row 01 of the entry grid. Rows are tied together only by the two-digit suffix shared by the
    ''' txt_CrorDbAcc, txt_Debit, txt_Credit, cmb_CrorDr, lbl_CurrBal and lbl_Amnt fields, 01
    ''' through 18. Declarations are grouped by control kind and not in suffix order, so find a
    ''' row's controls by suffix.
    ''' </summary>
    Friend WithEvents txt_Debit01 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_CrorDbAcc01 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents lblmessage2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The ListViews are declared in the order 6, 5, 3, 1, 4, 2, so their numbers are not a
    ''' declaration sequence.
    ''' </summary>
    Friend WithEvents lst_Ledger6 As System.Windows.Forms.ListView
    ''' <summary>
    ''' Declaration position alone does not attach a ColumnHeader to a ListView; the header only
    ''' belongs to a ListView once it is added to that ListView's Columns collection.
    ''' </summary>
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lst_Ledger5 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lst_Ledger3 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lst_Ledger1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Numbered out of sequence with the headers around it, which gives this group four headers
    ''' where the others have three.
    ''' </summary>
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lst_Ledger4 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lst_Ledger2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Like every WithEvents button here, a Click handler only runs if a method names it in a
    ''' Handles clause or it is wired with AddHandler.
    ''' </summary>
    Friend WithEvents btn_Clear As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents txt_Debit06 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc06 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit05 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc05 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit04 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc04 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit03 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc03 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit02 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc02 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit10 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc10 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit09 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc09 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit08 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc08 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit07 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc07 As Microsoft.Web.WebUtil.WebTextBox
    ''' <summary>
    ''' The combo boxes for rows 10 down to 01 are declared in descending order, and rows 11 to 18
    ''' come later.
    ''' </summary>
    Friend WithEvents cmb_CrorDr10 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr09 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr08 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr07 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr06 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr05 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr04 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr03 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr02 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr01 As WebControl.WebCombo
    Friend WithEvents lblmessage As System.Windows.Forms.Label
    Friend WithEvents cmb_CrorDr15 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr14 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr13 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr12 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr11 As WebControl.WebCombo
    Friend WithEvents txt_Debit15 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc15 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit14 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc14 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit13 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc13 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit12 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc12 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit11 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc11 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Credit04 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit03 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit02 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit01 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' The credit boxes run 18, 16, 17, then 15 down to 05; rows 01 to 04 are declared just above.
    ''' </summary>
    Friend WithEvents txt_Credit18 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit16 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit17 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit15 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit14 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit13 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit12 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit11 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit10 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit09 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit08 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit07 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit06 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit05 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents cmb_CrorDr18 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr17 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr16 As WebControl.WebCombo
    Friend WithEvents txt_Debit18 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc18 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit16 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit17 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc16 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc17 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Description As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Separate totals boxes for the credit and debit sides sit next to the per-row amount boxes.
    ''' </summary>
    Friend WithEvents txt_CreTotal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DebTotal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents grp_button As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Purchase As System.Windows.Forms.Button
    Friend WithEvents btn_Sales As System.Windows.Forms.Button
    Friend WithEvents btn_Journal As System.Windows.Forms.Button
    Friend WithEvents btn_Receipt As System.Windows.Forms.Button
    Friend WithEvents btn_Payment As System.Windows.Forms.Button
    ''' <summary>
    ''' The gradient panel comes from a different control library (WebControlCS) than the other
    ''' custom controls.
    ''' </summary>
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Ledger As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents btn_GroupMaster As System.Windows.Forms.Button
    Friend WithEvents btn_LdgrMaster As System.Windows.Forms.Button
    Friend WithEvents btn_TrialBal As System.Windows.Forms.Button
    Friend WithEvents btn_BalanceSheet As System.Windows.Forms.Button
    Friend WithEvents btn_ProfitLoss As System.Windows.Forms.Button
    Friend WithEvents btn_CompantMaster As System.Windows.Forms.Button
    ''' <summary>
    ''' One current-balance label per row, declared out of suffix order like the other per-row
    ''' controls.
    ''' </summary>
    Friend WithEvents lbl_CurrBal16 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal18 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal17 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal15 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal14 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal13 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal12 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal11 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal10 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal09 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal08 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal07 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal06 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal05 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal04 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal03 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal02 As System.Windows.Forms.Label
    Friend WithEvents lbl_CurrBal01 As System.Windows.Forms.Label
    ''' <summary>
    ''' One amount label per row, using the same 01–18 suffixes as the text boxes.
    ''' </summary>
    Friend WithEvents lbl_Amnt16 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt18 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt17 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt15 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt13 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt12 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt11 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt10 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt09 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt08 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt07 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt06 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt05 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt04 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt03 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt02 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt01 As System.Windows.Forms.Label
    Friend WithEvents btn_Delete As System.Windows.Forms.Button
    ''' <summary>
    ''' The transaction number box is used together with btn_Show.
    ''' </summary>
    Friend WithEvents txt_TranNo As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_Show As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents WebCombo1 As WebControl.WebCombo

    ''' <summary>
    ''' Public, so any code holding a reference to the form can read or overwrite it; it starts at
    ''' zero.
    ''' </summary>
    Public openfile As Integer
    'Instantiate the oblects for the class entity
    Private _debitEntries As List(Of DBLedgerEntry)
    ''' <summary>
    ''' Typed lists of ledger entries. They are Nothing until created, so calling Add or Count
    ''' before a New List is assigned throws.
    ''' </summary>
    Private _creditEntries As List(Of CrLedgerEntry)
    ''' <summary>
    ''' Holds the business-layer object for vouchers; it stays Nothing until assigned.
    ''' </summary>
    Private _voucherBll As Vouchers_BLL
    Private _currentDebitEntry As DBLedgerEntry
    Private _creditLedgerEntry As CrLedgerEntry

    'Variable Declaration
    Private _currentIndex As Integer
    ''' <summary>
    ''' Counter that starts at zero for each new form instance.
    ''' </summary>
    Private _creditRowCount As Integer
    ''' <summary>
    ''' ArrayList stores items as Object, so values read back must be converted to their real type,
    ''' and under Option Strict that conversion must be explicit.
    ''' </summary>
    Private _debitRows As ArrayList
    Private _creditRows As ArrayList
    Private _recordId As Integer
    ''' <summary>
    ''' A plain reference to one of the form's text boxes. Since it is not WithEvents, storing a
    ''' control here attaches no event handlers.
    ''' </summary>
    Private _activeTextBox As Microsoft.Web.WebUtil.WebTextBox
    ''' <summary>
    ''' Starts False, so a fresh form instance is not in edit mode until code sets it.
    ''' </summary>
    Private _isEditMode As Boolean
    Private _currentDataRow As DataRow
    ''' <summary>
    ''' These DataRow arrays are Nothing until assigned. Reading Length or indexing them beforehand
    ''' throws NullReferenceException, so test for Nothing first.
    ''' </summary>
    Private _debitDataRows As DataRow()
    Private _creditDataRows As DataRow()
    Private _journalDataRows As DataRow()
    Private _ledgerDataRows As DataRow()
    Private _accountList As ArrayList
    Private _amountList As ArrayList
    Private _idList As ArrayList
    Private _removedList As ArrayList
    ''' <summary>
    ''' The DataTable and the DataSet are separate references. Assigning one does not fill the other
    ''' unless code adds the table to the set.
    ''' </summary>
    Private _voucherTable As DataTable
    Private _voucherData As DataSet
    ''' <summary>
    ''' String fields start as Nothing. Calling an instance method on them, such as Trim, throws
    ''' until a value is assigned.
    ''' </summary>
    Private _deleteReason As String
    Private _currentText As String
    Private _creditAccountSearch As String
    ''' <summary>
    ''' Kept as an Integer, not a Date, so any date stored here has to be encoded to and decoded
    ''' from a number.
    ''' </summary>
    Private _creationDate As Integer
    Private _accountId As Integer
    Private _voucherType As String
    Private _companyId As Integer
    Private _yearId As Integer
    Private _entryMode As Integer
    ''' <summary>
    ''' Amounts held as Double are binary floating point. A sum of values such as 0.1 and 0.2 is not
    ''' exactly 0.3, so exact equality tests on totals can fail.
    ''' </summary>
    Private _currentValue As Double
    Private _totalCredit As Double
    Private _currency As String
    Private _selectedLedgers As ArrayList
    Private _selectedAccounts As ArrayList

    ''' <summary>
    ''' Public integer, writable from outside the form.
    ''' </summary>
    Public origin1 As Integer
    ''' <summary>
    ''' Until assigned it holds the default Date value, not today's date.
    ''' </summary>
    Private _journalDate As DateTime
    Private _dateText As String
    Private _debitAmount As Double
    Private _creditAmount As Double
    Private _balance As Double
    Private _accountName As String
    Private _openingBalance As Double
    Private _closingBalance As Double
    Private _difference As Double
    Private _fromAccount As String
    Private _focusedControlName As String
    Private _exchangeRate As Double
    Private _tempList As ArrayList
    Private _pendingItems As ArrayList
    Private _deleteMode As Integer
    ''' <summary>
    ''' Control array that is Nothing until created; its length is fixed once it is created with
    ''' New.
    ''' </summary>
    Private _focusControls As Windows.Forms.Control()
    Private _errorList As ArrayList
    Private _activeSection As Integer
    ''' <summary>
    ''' Holds a reference to a control without tracking its events, like _activeTextBox.
    ''' </summary>
    Private _activeControl As Windows.Forms.Control
    Private _ledgerDataSet As DataSet
    Private _rowSequence As Integer
    Private _keyStateFlag As Integer
    ''' <summary>
    ''' Public so another form can set these two values before or after showing this one; the string
    ''' starts as Nothing and the id at zero.
    ''' </summary>
    Public AttachdLedgr As String
    Public AttachdLedgrId As Integer
    Private _selectedIndex As Integer
    Private _auxDataSet As DataSet
    ''' <summary>
    ''' These two fields are Decimal while the other amounts are Double. Decimal widens to Double
    ''' implicitly, but Double to Decimal is narrowing and needs CDec under Option Strict.
    ''' </summary>
    Private _debitTotalAmount As Decimal
    Private _balance2 As Decimal
    Private _statusText As String
    ''' <summary>
    ''' Remote server object; it is Nothing until a connection object is assigned, so calls through
    ''' it before then throw.
    ''' </summary>
    Private _remoteServer As RemoteClass.RemoteServer
    ''' <summary>
    ''' Double option value; it starts at zero.
    ''' </summary>
    Private _optionValue As Double

End Class
End Namespace
