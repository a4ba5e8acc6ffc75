' Manages the ledger pick-lists and the debit and credit rows of the multi-voucher form, and
' collects those rows into the voucher before saving. ShowLedgerListOnEnter looks at the control
' that follows the sender and the openfile mode, then places, shows and binds one of six ledger
' list views to the sender text box. HandleLedgerKeyDown later compares that bound list with Is to
' choose between PrepareVoucherEditor and LoadVoucherEditor, so the binding must happen before the
' key handler can dispatch. SaveVoucher fills the header of _voucherBll.obj_Vouchers and rebuilds
' _debitEntries and _creditEntries. It builds them from the row controls that GetDebitInputs and
' GetCreditInputs find in grp_Voucher. The methods share the form state openfile, _activeSection,
' _flagId, _isEditMode and _recordId.
Imports Brasatia.CGST.ENTITY
Imports Brasatia.CGST.DALC
Imports App
Imports App.EnumLookup
Imports App.ManifestDataHolder
Imports App.StringComparer
Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

#Region " Declarations "
    ''' <summary>
    ''' Debit lines built by SaveVoucher; the list is replaced by a new one on every save, so lines
    ''' from an earlier save never carry over.
    ''' </summary>
    Dim _debitEntries As List(Of DBLedgerEntry)
    ''' <summary>
    ''' Credit lines built by SaveVoucher, replaced on every save in the same way as the debit list.
    ''' </summary>
    Dim _creditEntries As List(Of CrLedgerEntry)
    ''' <summary>
    ''' Working entry that SaveVoucher creates anew for each debit row; after a save it still refers
    ''' to the last debit row processed.
    ''' </summary>
    Dim _currentDebitEntry As DBLedgerEntry
    ''' <summary>
    ''' Working entry that SaveVoucher creates anew for each credit row; after a save it still
    ''' refers to the last credit row processed.
    ''' </summary>
    Dim _creditLedgerEntry As CrLedgerEntry
    ''' <summary>
    ''' In edit mode SaveVoucher writes this back as CreationDate instead of the current clock
    ''' value.
    ''' </summary>
    Dim _creationDate As Integer
    ''' <summary>
    ''' In edit mode SaveVoucher writes this back as CreatedbyUserID, while the current user goes
    ''' into LastModifiedUserID.
    ''' </summary>
    Dim _accountId As Integer
    ''' <summary>
    ''' Decides whether SaveVoucher sets Flag_C1, and which of the two branches of
    ''' HandleLedgerKeyDown runs.
    ''' </summary>
    Dim _flagId As Integer

#End Region

#Region " Methods "


    ''' <summary>
    ''' Does nothing unless both _activeSection and _keyStateFlag equal their looked-up codes. The
    ''' list choice is driven by the control that follows the sender, not by the sender itself. If
    ''' that next control is not an account box, focus just moves on to it.
    ''' </summary>
    Private Sub ShowLedgerListOnEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        If _activeSection = GetInt(530256) And _keyStateFlag = GetInt(530260) Then
            LabelTextSetter.SetText(lblmessage, GetString2(602023))
            ' Reads a member of the sender by late binding, using an empty argument array whose
            ' length comes from a lookup, and turns the result into text.
            Dim key As String = StringConverter.ToText(MemberInvoker2.InvokeSheetMember(sender, Nothing, GetString2(25774), New Object(GetInt(530264) - 1) {}, Nothing, Nothing, Nothing))
            Dim tb As Microsoft.Web.WebUtil.WebTextBox = sender
            ' Takes a slice of the key text that starts a looked-up number of characters before
            ' its end. The slice is parsed as a number and rounded to an Integer.
            Dim index = CInt(IntegerConverter.Round(NumberConverter.Format(SubstringExtractor.Slice(key, CountChecker.Length(key) - GetInt(530268), GetInt(530272)))))
            ' Resolves the neighbouring control in tab order, where the boolean picks the
            ' direction, and stores its name in the shared field _focusedControlName.
            _focusedControlName = ControlNameReader.GetName(NextControlFinder.Resolve(Me, CType(sender, Control), GetInt(530276) <> 0))
            ' CompareString returns 0 on equality. The two names tested here are the same ones
            ' GetDebitInputs and GetCreditInputs keep, so the block runs only when the next
            ' control belongs to a debit or credit row.
            If CompareString(_focusedControlName, GetString2(598952), GetInt(530280) <> 0) = GetInt(530284) Or CompareString(_focusedControlName, GetString2(598933), GetInt(530288) <> 0) = GetInt(530292) Then

                ' The branches are tested in order and the first match wins. Each branch pairs a
                ' control name, one openfile mode and the box's read-only flag with one list and a
                ' fixed screen position. lst_Ledger1 and lst_Ledger2 are each reached from more
                ' than one branch. If no branch matches, tb.ListView keeps whatever list it was
                ' bound to before.
                If CompareString(_focusedControlName, GetString2(598952), GetInt(530296) <> 0) = GetInt(530300) And (openfile = GetInt(530304) Or openfile = GetInt(530308)) And If(ReadOnlyFlagReader.GetFlag(tb), 1, 0) = GetInt(530312) Then
                    LocationSetter.SetLocation(lst_Ledger1, New Point(GetInt(530316), GetInt(530320)))
                    VisibilitySetter.SetVisible(lst_Ledger1, GetInt(530324) <> 0)
                    ControlRefresher2.Refresh(lst_Ledger1)
                    ' This binding is what HandleLedgerKeyDown tests with Is to decide which
                    ' editor routine runs.
                    tb.ListView = lst_Ledger1
                ElseIf CompareString(_focusedControlName, GetString2(598933), GetInt(530328) <> 0) = GetInt(530332) And openfile = GetInt(530336) And If(ReadOnlyFlagReader.GetFlag(tb), 1, 0) = GetInt(530340) Then

                    ' The same steps follow for every list: move it, set its visibility, refresh
                    ' it, then bind it to the box.
                    LocationSetter.SetLocation(lst_Ledger3, New Point(GetInt(530344), GetInt(530348)))
                    VisibilitySetter.SetVisible(lst_Ledger3, GetInt(530352) <> 0)
                    ControlRefresher2.Refresh(lst_Ledger3)
                    tb.ListView = lst_Ledger3


                ElseIf CompareString(_focusedControlName, GetString2(598933), GetInt(530356) <> 0) = GetInt(530360) And openfile = GetInt(530364) And If(ReadOnlyFlagReader.GetFlag(tb), 1, 0) = GetInt(530368) Then

                    LocationSetter.SetLocation(lst_Ledger2, New Point(GetInt(530372), GetInt(530376)))
                    VisibilitySetter.SetVisible(lst_Ledger2, GetInt(530380) <> 0)
                    ControlRefresher2.Refresh(lst_Ledger2)
                    tb.ListView = lst_Ledger2
                ElseIf CompareString(_focusedControlName, GetString2(598952), GetInt(530384) <> 0) = GetInt(530388) And openfile = GetInt(530392) And If(ReadOnlyFlagReader.GetFlag(tb), 1, 0) = GetInt(530396) Then


                    LocationSetter.SetLocation(lst_Ledger4, New Point(GetInt(530400), GetInt(530404)))
                    VisibilitySetter.SetVisible(lst_Ledger4, GetInt(530408) <> 0)
                    ControlRefresher2.Refresh(lst_Ledger4)
                    tb.ListView = lst_Ledger4

                ElseIf CompareString(_focusedControlName, GetString2(598952), GetInt(530412) <> 0) = GetInt(530416) And openfile = GetInt(530420) And If(ReadOnlyFlagReader.GetFlag(tb), 1, 0) = GetInt(530424) Then

                    LocationSetter.SetLocation(lst_Ledger5, New Point(GetInt(530428), GetInt(530432)))
                    VisibilitySetter.SetVisible(lst_Ledger5, GetInt(530436) <> 0)
                    ControlRefresher2.Refresh(lst_Ledger5)
                    tb.ListView = lst_Ledger5
                ElseIf CompareString(_focusedControlName, GetString2(598933), GetInt(530440) <> 0) = GetInt(530444) And openfile = GetInt(530448) And If(ReadOnlyFlagReader.GetFlag(tb), 1, 0) = GetInt(530452) Then


                    LocationSetter.SetLocation(lst_Ledger6, New Point(GetInt(530456), GetInt(530460)))
                    VisibilitySetter.SetVisible(lst_Ledger6, GetInt(530464) <> 0)
                    ControlRefresher2.Refresh(lst_Ledger6)
                    tb.ListView = lst_Ledger6

                ElseIf CompareString(_focusedControlName, GetString2(598933), GetInt(530468) <> 0) = GetInt(530472) And openfile = GetInt(530476) And If(ReadOnlyFlagReader.GetFlag(tb), 1, 0) = GetInt(530480) Then


                    LocationSetter.SetLocation(lst_Ledger1, New Point(GetInt(530484), GetInt(530488)))
                    VisibilitySetter.SetVisible(lst_Ledger1, GetInt(530492) <> 0)
                    ControlRefresher2.Refresh(lst_Ledger1)
                    tb.ListView = lst_Ledger1
                ElseIf CompareString(_focusedControlName, GetString2(598933), GetInt(530496) <> 0) = GetInt(530500) And openfile = GetInt(530504) And If(ReadOnlyFlagReader.GetFlag(tb), 1, 0) = GetInt(530508) Then


                    LocationSetter.SetLocation(lst_Ledger1, New Point(GetInt(530512), GetInt(530516)))
                    VisibilitySetter.SetVisible(lst_Ledger1, GetInt(530520) <> 0)
                    ControlRefresher2.Refresh(lst_Ledger1)
                    tb.ListView = lst_Ledger1
                ElseIf CompareString(_focusedControlName, GetString2(598952), GetInt(530524) <> 0) = GetInt(530528) And openfile = GetInt(530532) And If(ReadOnlyFlagReader.GetFlag(tb), 1, 0) = GetInt(530536) Then

                    LocationSetter.SetLocation(lst_Ledger2, New Point(GetInt(530540), GetInt(530544)))
                    VisibilitySetter.SetVisible(lst_Ledger2, GetInt(530548) <> 0)
                    ControlRefresher2.Refresh(lst_Ledger2)
                    tb.ListView = lst_Ledger2

                End If


                ' Re-applies the remembered text only when every condition holds. Its normalized
                ' length must exceed a looked-up minimum, the tag and openfile must match,
                ' SearchName must find it, and the edit-mode flag must match.
                If CountChecker.Length(StringConverter2.AsString(TextConverter.Normalize(_currentText))) > GetInt(530552) And CompareString(ControlLookup.GetTag(tb), GetString2(597196), GetInt(530556) <> 0) = GetInt(530560) And If(openfile = GetInt(530564), 1, 0) = GetInt(530568) And tb.SearchName(_currentText) And If(_isEditMode, 1, 0) = GetInt(530572) Then

                    If tb.SearchName(_currentText) Then
                        Dim arguments(GetInt(530576) - 1) As Object
                        arguments(GetInt(530580)) = _currentText
                        ' Writes the text back into a late-bound member of the sender, named by a
                        ' lookup, with a one-element argument array.
                        LateMemberSetter.SetMember(sender, Nothing, GetString2(58785), arguments, Nothing, Nothing)
                    End If
                ElseIf CountChecker.Length(StringConverter2.AsString(TextConverter.Normalize(_creditAccountSearch))) > GetInt(530584) And tb.SearchName(_creditAccountSearch) Then
                    Dim arguments(GetInt(530588) - 1) As Object
                    arguments(GetInt(530592)) = _creditAccountSearch
                    LateMemberSetter.SetMember(sender, Nothing, GetString2(58785), arguments, Nothing, Nothing)
                    ' Cleared once applied, so the next entry into a box does not repeat it.
                    _creditAccountSearch = ""
                End If
                ' Runs the box's search with its current text, so the list follows what is already
                ' typed.
                Dim chk_trnf = tb.SearchName(TextBoxReader.GetText(tb))

                ' When the text contains the looked-up separator, only the part before its first
                ' occurrence is searched. The method then returns.
                If StringMatcher.Contains(TextBoxReader.GetText(tb), GetString2(459056)) Then
                    chk_trnf = tb.SearchName(StringConverter2.AsString(SubstringExtractor.Slice(TextBoxReader.GetText(tb), GetInt(530596), IndexFinder.IndexOf(TextBoxReader.GetText(tb), GetString2(459056)))))
                    Exit Sub
                End If

            Else
                ' The next control is not an account box, so focus simply moves to it without
                ' opening a list.
                Dim chk_trnf = ControlFocuser.Focus(NextControlFinder.Resolve(Me, CType(sender, Control), GetInt(530600) <> 0))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the visibility of all six ledger lists first. It then adjusts the first debit or credit
    ''' amount box according to which looked-up code the parameter equals. Two codes act on the
    ''' debit box, two on the credit box, and one acts on both. Any other value leaves both boxes
    ''' untouched.
    ''' </summary>
    Private Sub ResetAmountFields(ByVal parameter As Integer)

        VisibilitySetter.SetVisible(lst_Ledger1, GetInt(530604) <> 0)
        VisibilitySetter.SetVisible(lst_Ledger2, GetInt(530608) <> 0)
        VisibilitySetter.SetVisible(lst_Ledger3, GetInt(530612) <> 0)
        VisibilitySetter.SetVisible(lst_Ledger4, GetInt(530616) <> 0)
        VisibilitySetter.SetVisible(lst_Ledger5, GetInt(530620) <> 0)
        VisibilitySetter.SetVisible(lst_Ledger6, GetInt(530624) <> 0)

        ' Debit case: read-only state, tab stop and the default colour are applied together.
        If parameter = GetInt(530628) Or parameter = GetInt(530632) Then
            TextBoxReadOnlySetter.SetReadOnly(txt_Debit01, GetInt(530636) <> 0)
            ControlTabStopSetter.SetTabStop(txt_Debit01, GetInt(530640) <> 0)
            ControlBackColorSetter.Apply(txt_Debit01, BlankColorProvider.GetDefault())

        ElseIf parameter = GetInt(530644) Or parameter = GetInt(530648) Then
            TextBoxReadOnlySetter.SetReadOnly(txt_Credit01, GetInt(530652) <> 0)
            ControlTabStopSetter.SetTabStop(txt_Credit01, GetInt(530656) <> 0)
            ControlBackColorSetter.Apply(txt_Credit01, BlankColorProvider.GetDefault())

        ElseIf parameter = GetInt(530660) Then

            ' Both boxes get read-only state and the provider's colour, but their tab stops are
            ' left as they were.
            TextBoxReadOnlySetter.SetReadOnly(txt_Credit01, GetInt(530664) <> 0)
            ControlBackColorSetter.Apply(txt_Credit01, ColorProvider.GetValue())
            TextBoxReadOnlySetter.SetReadOnly(txt_Debit01, GetInt(530668) <> 0)
            ControlBackColorSetter.Apply(txt_Debit01, ColorProvider.GetValue())
        End If

    End Sub

    ''' <summary>
    ''' Scans grp_Voucher for controls named from a looked-up prefix plus a formatted index, running
    ''' from a start index to an inclusive upper bound. It keeps those whose name equals the debit
    ''' name. Matches are packed from the first slot, and any slot left over stays Nothing, which
    ''' SaveVoucher skips. The fixed capacity must be at least the number of matches, or the store
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Private Function GetDebitInputs() As Control()
        Dim ctrls(GetInt(530920) - 1) As Control
        Dim ControlCounter As Integer = GetInt(530924)
        Dim indx As Integer = GetInt(530928)
        Do


            ' The index is formatted with a looked-up format string before being joined to the
            ' prefix, so the generated name matches how the row controls are numbered.
            Dim ctrl As Control = ControlFinder.Find(ControlsAccessor.GetControls(grp_Voucher), FilterBuilder.BuildFilter(GetString2(600999), NumberFormatter.Format(DoubleConverter.ToDouble(indx), GetString2(150242))))
            ' CompareString gives 0 on equality, so only controls carrying the debit name are
            ' kept.
            If CompareString(ControlNameReader.GetName(ctrl), GetString2(598933), GetInt(530932) <> 0) = 0 Then
                ctrls(ControlCounter) = ctrl
                ControlCounter = ControlCounter + GetInt(530936)
            End If
            ' Because this is a Do…Loop While, the body runs once even if the start index is above
            ' the bound.
            indx = indx + GetInt(530940)
        Loop While indx <= GetInt(530944)

        Return ctrls
    End Function
    ''' <summary>
    ''' Mirrors GetDebitInputs with the same prefix and range but the credit name. The same row
    ''' controls are therefore examined, and the name alone decides whether a row counts as debit or
    ''' credit.
    ''' </summary>
    Private Function GetCreditInputs() As Control()
        Dim ctrls(GetInt(530892) - 1) As Control
        Dim ControlCounter As Integer = GetInt(530896)
        Dim indx As Integer = GetInt(530900)
        Do
            Dim ctrl As Control = ControlFinder.Find(ControlsAccessor.GetControls(grp_Voucher), FilterBuilder.BuildFilter(GetString2(600999), NumberFormatter.Format(DoubleConverter.ToDouble(indx), GetString2(150242))))

            If CompareString(ControlNameReader.GetName(ctrl), GetString2(598952), GetInt(530904) <> 0) = 0 Then
                ctrls(ControlCounter) = ctrl
                ControlCounter = ControlCounter + GetInt(530908)
            End If
            indx = indx + GetInt(530912)
        Loop While indx <= GetInt(530916)
        Return ctrls

    End Function

    ''' <summary>
    ''' Fills the voucher header and then rebuilds both ledger lists from the form rows. A row
    ''' produces an entry only when its account box has text.
    ''' </summary>
    Private Sub SaveVoucher()

        ' Called with the current mode before any header field is filled, ahead of the point where
        ' _voucherType is copied.
        SetVoucherType(openfile)
        ' A new voucher records the current user and the current time as its creation data.
        If _isEditMode = False Then
            _voucherBll.obj_Vouchers.CreatedbyUserID = AppSettings.QueueLength
            ' The current time is turned into a number by DateToNumber and then converted for
            ' storage. VoucherDate below goes through the same two steps.
            _voucherBll.obj_Vouchers.CreationDate = DateNumberConverter.Convert(WebControlCS.UtilHelper.DateToNumber(Clock.GetNow()))
        Else
            ' Edit mode keeps the original creator and creation date held in the fields, and
            ' records the current user and time as the last modification.
            _voucherBll.obj_Vouchers.CreatedbyUserID = _accountId
            _voucherBll.obj_Vouchers.CreationDate = _creationDate
            _voucherBll.obj_Vouchers.LastModifiedUserID = AppSettings.QueueLength
            _voucherBll.obj_Vouchers.LastModifieddate = DateNumberConverter.Convert(WebControlCS.UtilHelper.DateToNumber(Clock.GetNow()))
        End If
        ' Flag_C1 is assigned only when _flagId matches; otherwise this method leaves it as it is.
        If _flagId = GetInt(530948) Then
            _voucherBll.obj_Vouchers.Flag_C1 = GetString2(44174)
        End If
        _voucherBll.obj_Vouchers.Flag_C2 = GetString2(44174)
        _voucherBll.obj_Vouchers.ID = _recordId
        _voucherBll.obj_Vouchers.VoucherType = _voucherType
        ' The description joins the description text, a looked-up piece and the transaction
        ' number.
        _voucherBll.obj_Vouchers.Description = FilterBuilder3.BuildFilter(TextBoxReader.GetText(txt_Description), GetString2(601440), StringConverter2.AsString(TextBoxReader.GetText(txt_TranNo)))
        _voucherBll.obj_Vouchers.VoucherDate = DateNumberConverter.Convert(WebControlCS.UtilHelper.DateToNumber(DatePickerValueReader.GetValue(dtp_JournalDate)))
        _debitEntries = DebitEntryListFactory.Create()

        Dim debitControls As Control() = GetDebitInputs()
        Dim debitIndex As Integer = GetInt(530952)
        ' Walks every slot of the array; empty slots are skipped.
        Do While debitIndex < debitControls.Length
            Dim ctrl As Control = debitControls(debitIndex)
            If ctrl IsNot Nothing Then
                ' The row number from ReadControlNumber is used to find that row's account box and
                ' amount boxes, which share the same prefix-and-format naming.
                Dim number As Integer = ReadControlNumber(ctrl)
                _currentDebitEntry = New DBLedgerEntry()
                _currentDebitEntry.VoucherID = _recordId
                Dim accountBox As Microsoft.Web.WebUtil.WebTextBox = CType(ControlFinder.Find(ControlsAccessor.GetControls(grp_Voucher), FilterBuilder.BuildFilter(GetString2(601020), NumberFormatter.Format(DoubleConverter.ToDouble(number), GetString2(150242)))), Microsoft.Web.WebUtil.WebTextBox)
                ' A row whose account box is empty adds no entry, even though the entry object has
                ' already been created.
                If CompareString(StringConverter2.AsString(TextBoxReader.GetText(accountBox)), "", GetInt(530956) <> 0) <> 0 Then
                    Dim ledgerArgs(GetInt(530960) - 1) As Object
                    ledgerArgs(GetInt(530964)) = GetInt(530968)
                    ' LedgerID is read from the account box's tag through a late-bound indexer
                    ' with a one-element argument, then converted to Double and rounded to
                    ' Integer. Flag_N1 below is read the same way with another index.
                    _currentDebitEntry.LedgerID = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(ControlTagReader2.GetTag(accountBox), ledgerArgs, Nothing)))))
                    Dim flagArgs(GetInt(530972) - 1) As Object
                    flagArgs(GetInt(530976)) = GetInt(530980)
                    _currentDebitEntry.Flag_N1 = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(ControlTagReader2.GetTag(accountBox), flagArgs, Nothing)))))
                    ' Flag_C2 holds the trailing characters of the tag text, starting a looked-up
                    ' count before its end, parsed as a number and boxed.
                    _currentDebitEntry.Flag_C2 = DoubleBoxer.Box(NumberConverter.Format(StringSlicer.Substring(ControlLookup.GetTag(accountBox), CountChecker.Length(ControlLookup.GetTag(accountBox)) - GetInt(530984))))
                    ' The debit side reads one amount column first and falls back to the other
                    ' column when the first is not filled.
                    Dim amountBox As Microsoft.Web.WebUtil.WebTextBox = CType(ControlFinder.Find(ControlsAccessor.GetControls(grp_Voucher), FilterBuilder.BuildFilter(GetString2(601068), NumberFormatter.Format(DoubleConverter.ToDouble(number), GetString2(150242)))), Microsoft.Web.WebUtil.WebTextBox)
                    If Not ControlStateChecker.IsFilled(amountBox) Then
                        amountBox = CType(ControlFinder.Find(ControlsAccessor.GetControls(grp_Voucher), FilterBuilder.BuildFilter(GetString2(601047), NumberFormatter.Format(DoubleConverter.ToDouble(number), GetString2(150242)))), Microsoft.Web.WebUtil.WebTextBox)
                    End If
                    ' The amount is parsed from the chosen box's text; if neither box is filled,
                    ' it comes from the fallback box.
                    _currentDebitEntry.amount = NumberConverter.Format(TextBoxReader.GetText(amountBox))
                    DebitEntryAdder.Add(_debitEntries, _currentDebitEntry)
                End If
            End If
            debitIndex = debitIndex + GetInt(530988)
        Loop

        ' Credit rows go through the same steps with their own new list.
        _creditEntries = CreditListFactory.Create()
        Dim creditControls As Control() = GetCreditInputs()
        Dim creditIndex As Integer = GetInt(530992)
        Do While creditIndex < creditControls.Length
            Dim ctrl As Control = creditControls(creditIndex)
            If ctrl IsNot Nothing Then
                Dim number As Integer = ReadControlNumber(ctrl)
                _creditLedgerEntry = New CrLedgerEntry()
                _creditLedgerEntry.VoucherID = _recordId
                Dim accountBox As Microsoft.Web.WebUtil.WebTextBox = CType(ControlFinder.Find(ControlsAccessor.GetControls(grp_Voucher), FilterBuilder.BuildFilter(GetString2(601020), NumberFormatter.Format(DoubleConverter.ToDouble(number), GetString2(150242)))), Microsoft.Web.WebUtil.WebTextBox)
                If CompareString(StringConverter2.AsString(TextBoxReader.GetText(accountBox)), "", GetInt(530996) <> 0) <> 0 Then
                    Dim ledgerArgs(GetInt(531000) - 1) As Object
                    ledgerArgs(GetInt(531004)) = GetInt(531008)
                    _creditLedgerEntry.LedgerID = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(ControlTagReader2.GetTag(accountBox), ledgerArgs, Nothing)))))
                    Dim flagArgs(GetInt(531012) - 1) As Object
                    flagArgs(GetInt(531016)) = GetInt(531020)
                    _creditLedgerEntry.Flag_N1 = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(ControlTagReader2.GetTag(accountBox), flagArgs, Nothing)))))
                    _creditLedgerEntry.Flag_C2 = DoubleBoxer.Box(NumberConverter.Format(StringSlicer.Substring(ControlLookup.GetTag(accountBox), CountChecker.Length(ControlLookup.GetTag(accountBox)) - GetInt(531024))))
                    ' The credit side tries the amount columns in the reverse order to the debit
                    ' side, so each side prefers its own column but still takes a value from the
                    ' other.
                    Dim amountBox As Microsoft.Web.WebUtil.WebTextBox = CType(ControlFinder.Find(ControlsAccessor.GetControls(grp_Voucher), FilterBuilder.BuildFilter(GetString2(601047), NumberFormatter.Format(DoubleConverter.ToDouble(number), GetString2(150242)))), Microsoft.Web.WebUtil.WebTextBox)
                    If Not ControlStateChecker.IsFilled(amountBox) Then
                        amountBox = CType(ControlFinder.Find(ControlsAccessor.GetControls(grp_Voucher), FilterBuilder.BuildFilter(GetString2(601068), NumberFormatter.Format(DoubleConverter.ToDouble(number), GetString2(150242)))), Microsoft.Web.WebUtil.WebTextBox)
                    End If
                    _creditLedgerEntry.amount = NumberConverter.Format(TextBoxReader.GetText(amountBox))
                    CreditEntryAdder.Add(_creditEntries, _creditLedgerEntry)
                End If
            End If
            creditIndex = creditIndex + GetInt(531028)
        Loop
    End Sub

    ''' <summary>
    ''' Resets the message label, counterpart of the text that ShowLedgerListOnEnter shows: it sets
    ''' the label's visibility and empties its text.
    ''' </summary>
    Private Sub ClearMessage(ByVal sender As Object, ByVal e As System.EventArgs)

        VisibilitySetter.SetVisible(lblmessage, GetInt(531032) <> 0)
        LabelTextSetter.SetText(lblmessage, "")
    End Sub

    ''' <summary>
    ''' Runs one of two near-identical branches, selected by _activeSection together with _flagId;
    ''' any other combination does nothing. The branches differ in a few places. The second one
    ''' sends lst_Ledger2 to PrepareVoucherEditor instead of LoadVoucherEditor. It also keeps focus
    ''' for three openfile modes instead of one.
    ''' </summary>
    Private Sub HandleLedgerKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim tb As Microsoft.Web.WebUtil.WebTextBox
        If _activeSection = GetInt(531036) And _flagId = GetInt(531040) Then
            tb = CType(sender, Microsoft.Web.WebUtil.WebTextBox)
            ' One of two looked-up keys was pressed while the box had text; text that is empty, or
            ' that fails this check, goes to the Else path.
            If (CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531044) Or CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531048)) And CompareString(StringConverter2.AsString(TextBoxReader.GetText(tb)), "", GetInt(531052) <> 0) <> GetInt(531056) Then
                Try
                    ' In two modes, a matching tag plus a first list item whose sub-item equals a
                    ' looked-up string causes a tooltip instead of opening an editor, and focus
                    ' stays in the box. Any exception in this Try, such as reading an item from an
                    ' empty list, is discarded, so the key press then has no effect.
                    If CompareString(ControlLookup.GetTag(tb), GetString2(597165), GetInt(531060) <> 0) = GetInt(531064) And (openfile = GetInt(531068) Or openfile = GetInt(531072)) And CompareString(StringConverter2.AsString(ValueConverter.Convert(SubItemTextReader.GetSubItemText(SubItemsReader.GetSubItems(IndexGetter.GetAt(ListViewItemsGetter.GetItems(tb.ListView), GetInt(531076))), GetInt(531080)))), GetString2(77933), GetInt(531084) <> 0) = GetInt(531088) And CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531092) Then
                        AppSettings.HelpTooltip.ShowToolTip(tb, GetString2(146469), GetString2(602100), GetInt(531096), CType(GetInt(531100), ToolTipIcon))
                        ControlFocuser.Focus(tb)
                        Exit Sub
                    End If
                    ' One mode always prepares the editor. In the other modes the choice between
                    ' preparing and loading depends on which list ShowLedgerListOnEnter bound to
                    ' the box; if none match, nothing happens.
                    If openfile = GetInt(531104) Then
                        PrepareVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf (openfile = GetInt(531108) Or openfile = GetInt(531112)) And tb.ListView Is lst_Ledger2 Then
                        LoadVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf (openfile = GetInt(531116) Or openfile = GetInt(531120)) And tb.ListView Is lst_Ledger1 Then
                        PrepareVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf openfile = GetInt(531124) And tb.ListView Is lst_Ledger3 Then
                        LoadVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf openfile = GetInt(531128) And tb.ListView Is lst_Ledger5 Then
                        PrepareVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf openfile = GetInt(531132) And tb.ListView Is lst_Ledger4 Then
                        LoadVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf openfile = GetInt(531136) And tb.ListView Is lst_Ledger6 Then
                        PrepareVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    End If
                Catch ex As Exception
                End Try
            Else
                If (CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531140) Or CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531144)) And CompareString(StringConverter2.AsString(TextBoxReader.GetText(tb)), "", GetInt(531148) <> 0) = GetInt(531152) Then
                    Try
                        ' The same tooltip guard as the non-empty case, but it compares the
                        ' sub-item with a different looked-up string.
                        If CompareString(ControlLookup.GetTag(tb), GetString2(597165), GetInt(531156) <> 0) = GetInt(531160) And (openfile = GetInt(531164) Or openfile = GetInt(531168)) And CompareString(StringConverter2.AsString(ValueConverter.Convert(SubItemTextReader.GetSubItemText(SubItemsReader.GetSubItems(IndexGetter.GetAt(ListViewItemsGetter.GetItems(tb.ListView), GetInt(531172))), GetInt(531176)))), GetString2(45514), GetInt(531180) <> 0) = GetInt(531184) And CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531188) Then
                            AppSettings.HelpTooltip.ShowToolTip(tb, GetString2(146469), GetString2(602100), GetInt(531192), CType(GetInt(531196), ToolTipIcon))
                            ControlFocuser.Focus(tb)
                            Exit Sub
                        End If
                    Catch ex As Exception
                    End Try
                    ' In the listed mode, or for either of two tags, focus stays on the box.
                    If openfile = GetInt(531200) Or CompareString(ControlLookup.GetTag(tb), GetString2(597196), GetInt(531204) <> 0) = GetInt(531208) Or CompareString(ControlLookup.GetTag(tb), GetString2(597165), GetInt(531212) <> 0) = GetInt(531216) Then
                        ControlFocuser.Focus(tb)
                        Exit Sub
                    End If
                    ' Otherwise the box's list visibility is set and focus jumps to the
                    ' description box.
                    VisibilitySetter.SetVisible(tb.ListView, GetInt(531220) <> 0)
                    ControlFocuser.Focus(txt_Description)
                    Exit Sub
                End If
                ' With the modifier key held and a looked-up key pressed, origin1 takes one of two
                ' codes depending on whether txt_CrorDbAcc01 has focus.
                If ControlKeyChecker.IsModifierDown(e) And CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531224) Then
                    If ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Or ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Or ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Or ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Or ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Then
                        origin1 = GetInt(531228)
                        Exit Sub
                    End If
                    origin1 = GetInt(531232)
                    Exit Sub
                End If
            End If
        ElseIf _activeSection = GetInt(531236) And _flagId = GetInt(531240) Then
            Dim box As Microsoft.Web.WebUtil.WebTextBox = CType(sender, Microsoft.Web.WebUtil.WebTextBox)
            If (CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531244) Or CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531248)) And CompareString(StringConverter2.AsString(TextBoxReader.GetText(box)), "", GetInt(531252) <> 0) <> GetInt(531256) Then
                Try
                    If CompareString(ControlLookup.GetTag(box), GetString2(597165), GetInt(531260) <> 0) = GetInt(531264) And (openfile = GetInt(531268) Or openfile = GetInt(531272)) And CompareString(StringConverter2.AsString(ValueConverter.Convert(SubItemTextReader.GetSubItemText(SubItemsReader.GetSubItems(IndexGetter.GetAt(ListViewItemsGetter.GetItems(box.ListView), GetInt(531276))), GetInt(531280)))), GetString2(77933), GetInt(531284) <> 0) = GetInt(531288) And CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531292) Then
                        AppSettings.HelpTooltip.ShowToolTip(box, GetString2(146469), GetString2(602100), GetInt(531296), CType(GetInt(531300), ToolTipIcon))
                        ControlFocuser.Focus(box)
                        Exit Sub
                    End If
                    If openfile = GetInt(531304) Then
                        PrepareVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf (openfile = GetInt(531308) Or openfile = GetInt(531312)) And box.ListView Is lst_Ledger2 Then
                        ' In this branch lst_Ledger2 leads to PrepareVoucherEditor, unlike the
                        ' first branch, which loads the editor for it.
                        PrepareVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf (openfile = GetInt(531316) Or openfile = GetInt(531320)) And box.ListView Is lst_Ledger1 Then
                        PrepareVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf openfile = GetInt(531324) And box.ListView Is lst_Ledger3 Then
                        LoadVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf openfile = GetInt(531328) And box.ListView Is lst_Ledger5 Then
                        PrepareVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf openfile = GetInt(531332) And box.ListView Is lst_Ledger4 Then
                        LoadVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    ElseIf openfile = GetInt(531336) And box.ListView Is lst_Ledger6 Then
                        PrepareVoucherEditor(CType(sender, Microsoft.Web.WebUtil.WebTextBox))
                    End If
                Catch ex As Exception
                End Try
            Else
                If (CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531340) Or CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531344)) And CompareString(StringConverter2.AsString(TextBoxReader.GetText(box)), "", GetInt(531348) <> 0) = GetInt(531352) Then
                    Try
                        If CompareString(ControlLookup.GetTag(box), GetString2(597165), GetInt(531356) <> 0) = GetInt(531360) And (openfile = GetInt(531364) Or openfile = GetInt(531368)) And CompareString(StringConverter2.AsString(ValueConverter.Convert(SubItemTextReader.GetSubItemText(SubItemsReader.GetSubItems(IndexGetter.GetAt(ListViewItemsGetter.GetItems(box.ListView), GetInt(531372))), GetInt(531376)))), GetString2(45514), GetInt(531380) <> 0) = GetInt(531384) And CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531388) Then
                            AppSettings.HelpTooltip.ShowToolTip(box, GetString2(146469), GetString2(602100), GetInt(531392), CType(GetInt(531396), ToolTipIcon))
                            ControlFocuser.Focus(box)
                            Exit Sub
                        End If
                    Catch ex As Exception
                    End Try
                    ' Here three openfile modes, as well as the two tags, keep focus on the box.
                    If openfile = GetInt(531400) Or openfile = GetInt(531404) Or openfile = GetInt(531408) Or CompareString(ControlLookup.GetTag(box), GetString2(597196), GetInt(531412) <> 0) = GetInt(531416) Or CompareString(ControlLookup.GetTag(box), GetString2(597165), GetInt(531420) <> 0) = GetInt(531424) Then
                        ControlFocuser.Focus(box)
                        Exit Sub
                    End If
                    VisibilitySetter.SetVisible(box.ListView, GetInt(531428) <> 0)
                    ControlFocuser.Focus(txt_Description)
                    Exit Sub
                End If
                ' Same origin1 handling as the first branch.
                If ControlKeyChecker.IsModifierDown(e) And CInt(KeyCodeReader.GetKeyCode(e)) = GetInt(531432) Then
                    If ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Or ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Or ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Or ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Or ControlFocusChecker.HasFocus(txt_CrorDbAcc01) Then
                        origin1 = GetInt(531436)
                        Exit Sub
                    End If
                    origin1 = GetInt(531440)
                End If
            End If
        End If
    End Sub

#End Region

End Class
