' Sends a journal voucher entered on the form to a remote database through _remoteServer, once the
' debit and credit totals on the form agree. It writes a header record, then one detail record for
' each visible line among the ten fixed line slots in grp_Voucher. It then reads back totals for
' the voucher and writes or removes an entry carrying any gap between the debit and credit sums.
' Each remote call is preceded by its own InitialiseConn and reports problems through the shared
' _deleteReason field, which is shown in a message box. The form fields _debitTotalAmount and
' _optionValue choose the branch and key the voucher, and ApplyAutoFillSetting runs at the end
' when the last detail insert reported rows.
Imports System.Data.OleDb
Imports WebControlCS
Imports RemoteClass

Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Event-style handler; sender and e are only passed on to ApplyAutoFillSetting. Nothing is
    ''' written unless the typed totals match and HasDuplicateAccounts returns True. When
    ''' HasDuplicateAccounts returns False, the method ends silently without any message.
    ''' </summary>
    Private Sub SaveJournalVoucher(sender As Object, e As EventArgs)
        ' Val reads only the leading numeric part of each text, so "100" and "100.00" both give
        ' 100 and pass. Two empty or non-numeric boxes both give 0 and also pass.
        If Val(txt_DebTotal.Text) = Val(txt_CreTotal.Text) Then


            ' The save only proceeds when this returns True.
            If HasDuplicateAccounts() Then

                Dim RowsAffected As Integer = 0

                ' Local table that gets one row per visible voucher line, holding the account
                ' text, the amount and a debit/credit marker. It is not sent to the server.
                Dim dt As DataTable = New DataTable()
                Dim Drcs As DataColumn = dt.Columns.Add("Id", Type.GetType("System.String"))
                Dim Dra As DataColumn = dt.Columns.Add("Amount", Type.GetType(AppHelpers.ManifestDataHolder.GetString2(76066)))
                Dim Drt As DataColumn = dt.Columns.Add("Date", Type.GetType("System.String"))

                ' AcceptChanges is called while dt has only its columns; the rows are added to this
                ' same dt inside the loop.
                AppHelpers.TableChangesAccepter.AcceptChanges(dt)


                ' smd carries the header insert parameters, and DataSmd carries the follow-up
                ' command that runs without parameters. Both are only used as holders for
                ' CommandText and parameters; they never get a connection of their own.
                Dim smd As OleDbCommand = New OleDbCommand()
                Dim DataSmd As OleDbCommand = New OleDbCommand()


                ' A positive _debitTotalAmount selects a command set whose procedure names have
                ' that number appended. Otherwise, commands come from ManifestDataHolder. With 0
                ' or a negative value, the Else branch runs.
                If _debitTotalAmount > 0 Then
                    Dim pTransactionTypeId As OleDbParameter = smd.Parameters.Add(":p_ImportTransactionTypeId", OleDbType.Integer, 4)
                    Dim pOrganisationDetId As OleDbParameter = smd.Parameters.Add(":p_ZohoOrganisationDetId", OleDbType.Integer, 4)
                    Dim pDescription As OleDbParameter = smd.Parameters.Add(":p_Description", OleDbType.VarChar, 255)
                    Dim pDate As OleDbParameter = smd.Parameters.Add(":p_Date", OleDbType.BigInt, 8)
                    Dim pVoucherId As OleDbParameter = smd.Parameters.Add(":p_ZohoVoucherId", OleDbType.Numeric, 18)

                    smd.Parameters(":p_ImportTransactionTypeId").Value = ""
                    smd.Parameters(":p_ZohoOrganisationDetId").Value = 1
                    smd.Parameters(":p_Description").Value = txt_Description.Text
                    ' The picker value is turned into its string form and parsed back under the
                    ' current culture before DateToNumber converts it for the BigInt parameter.
                    smd.Parameters(":p_Date").Value = WebControlCS.UtilHelper.DateToNumber(Date.Parse(CStr(dtp_JournalDate.Value)))
                    smd.Parameters(":p_ZohoVoucherId").Value = _optionValue

                    ' The procedure name is built by appending the number. For example, 7 gives
                    ' "P_Import_Lnk_ImportTransaction_Insert7", so a matching procedure must exist
                    ' for each value used.
                    smd.CommandText = "P_Import_Lnk_ImportTransaction_Insert" & _debitTotalAmount

                    ' Every remote call re-runs InitialiseConn with the same connection settings;
                    ' only the looked-up integer differs between call sites. The parameters travel
                    ' as the bytes from GetParameterBytes, not as an attached OleDbCommand.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(531844))
                    Dim result As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, smd.CommandText, _deleteReason, AppHelpers.SessionState.GetParameterBytes(smd)))

                    ' A message appears only when the call reports no rows and _deleteReason holds
                    ' text. For example, result 0 with reason "x" shows "x", while result 0 with
                    ' an empty reason shows nothing, and the save carries on either way.
                    If Not (result > 0 Or _deleteReason = "") Then

                        Dim result1 = MessageBox.Show(_deleteReason)
                    End If


                    ' Same name-suffix scheme as the header procedure. It is run with no
                    ' parameters, and its return value gates the detail loop below.
                    DataSmd.CommandText = "P_Import_Lnk_ImportTransactionDet_Max" & _debitTotalAmount



                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(531860))
                    Dim ResultEvent As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, DataSmd.CommandText, _deleteReason, Nothing))

                    If Not (ResultEvent > 0 Or _deleteReason = "") Then

                        Dim result1 = MessageBox.Show(_deleteReason)
                    End If




                    ' Detail rows are only written when the follow-up call returned a positive
                    ' value. Otherwise, the loop is skipped and RowsAffected stays 0, so
                    ' ApplyAutoFillSetting will not run.
                    If ResultEvent > 0 Then
                        Dim counter As Integer = 1

                        ' Walks the ten fixed slots; Format(counter, "00") yields the suffixes 01
                        ' to 10. The controls Acc01..Acc10, debitORcredit01..10, Debit01..10 and
                        ' Credit01..10 must all exist in grp_Voucher. A missing name makes the
                        ' Controls indexer return Nothing, and the property access then throws
                        ' outside any Try.
                        Do While counter <= 10

                            ' Only visible slots count as voucher lines, so hidden slots are
                            ' skipped even if they hold text.
                            If grp_Voucher.Controls("Acc" & Format(counter, "00")).Visible Then

                                ' A new command per line, so parameters from the previous line
                                ' never carry over.
                                Dim cmdR As OleDbCommand = New OleDbCommand()

                                Dim pImportTransactionTypeFieldId As OleDbParameter = cmdR.Parameters.Add(":p_ImportTransactionTypeFieldId", OleDbType.Integer, 4)
                                Dim pFieldOrder As OleDbParameter = cmdR.Parameters.Add(":p_FieldOrder", OleDbType.Integer, 4)
                                Dim pZohoVoucherLedgerEntry As OleDbParameter = cmdR.Parameters.Add(":p_ZohoVoucherLedgerEntry", OleDbType.VarChar, 20)
                                Dim pAccId As OleDbParameter = cmdR.Parameters.Add(":p_AccId", OleDbType.Integer, 4)
                                Dim pZohoOrganisationDetId As OleDbParameter = cmdR.Parameters.Add(":p_ZohoOrganisationDetId", OleDbType.Integer, 4)
                                Dim pZohoVoucherId As OleDbParameter = cmdR.Parameters.Add(":p_ZohoVoucherId", OleDbType.Integer, 4)


                                ' In this branch, each line is tied to the header through
                                ' _debitTotalAmount. In the Else branch, it is tied through the id
                                ' returned by executeScalarNew.
                                cmdR.Parameters(":p_ImportTransactionTypeFieldId").Value = _debitTotalAmount
                                cmdR.Parameters(":p_FieldOrder").Value = CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text)

                                ' Only the exact text "Debit", after trimming, picks the debit
                                ' path. Any other value, including an empty one, is treated as
                                ' credit, and the amount is then taken from the Credit box.
                                If Trim(CStr(grp_Voucher.Controls("debitORcredit" & Format(counter, "00")).Text)) = "Debit" Then
                                    cmdR.Parameters(":p_ZohoVoucherLedgerEntry").Value = AppHelpers.ManifestDataHolder.GetString2(218228)
                                    cmdR.Parameters(":p_AccId").Value = Val(CStr(grp_Voucher.Controls("Debit" & Format(counter, "00")).Text))
                                Else
                                    cmdR.Parameters(":p_ZohoVoucherLedgerEntry").Value = AppHelpers.ManifestDataHolder.GetString2(218210)
                                    cmdR.Parameters(":p_AccId").Value = Val(CStr(grp_Voucher.Controls("Credit" & Format(counter, "00")).Text))
                                End If


                                cmdR.Parameters(":p_ZohoOrganisationDetId").Value = 1
                                cmdR.Parameters(":p_ZohoVoucherId").Value = _optionValue


                                cmdR.CommandText = AppHelpers.ManifestDataHolder.GetString2(602995)

                                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(531940))
                                ' Overwrites RowsAffected on every visible line, so only the last
                                ' visible line's result survives the loop.
                                RowsAffected = CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, cmdR.CommandText, _deleteReason, AppHelpers.SessionState.GetParameterBytes(cmdR)))

                                If Not (RowsAffected > 0 Or _deleteReason = "") Then

                                    Dim result1 = MessageBox.Show(_deleteReason)
                                End If

                                ' The row is added even when the remote insert above failed, so dt
                                ' reflects the form, not what the server accepted.
                                Dim dr As DataRow = dt.NewRow()

                                If Trim(CStr(grp_Voucher.Controls("debitORcredit" & Format(counter, "00")).Text)) = "Debit" Then
                                    dr("Date") = AppHelpers.ManifestDataHolder.GetString2(218228)
                                    dr("Amount") = Val(CStr(grp_Voucher.Controls("Debit" & Format(counter, "00")).Text))
                                Else
                                    dr("Date") = AppHelpers.ManifestDataHolder.GetString2(218210)
                                    dr("Amount") = Val(CStr(grp_Voucher.Controls("Credit" & Format(counter, "00")).Text))
                                End If

                                dr("Id") = CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text)
                                dt.Rows.Add(dr)

                                ' The ContainsKey check keeps a repeated account text from being
                                ' added twice. The account text is stored as both key and value.
                                If Not AppHelpers.AppSettings.SettingsMap.ContainsKey(CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text)) Then
                                    AppHelpers.AppSettings.SettingsMap.Add(CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text), CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text))
                                End If
                            End If
                            counter = counter + 1
                        Loop

                    End If

                    ' Any exception from here to the end of the block, including from the
                    ' SettingsMap.Add below, is swallowed by the empty Catch. In that case, later
                    ' steps in the block are silently skipped.
                    Try

                        Dim TotalDt As DataTable = New DataTable()
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(531968))
                        ' Loads the voucher's stored lines into TotalDt; _optionValue is inserted
                        ' twice into the query text built from ManifestDataHolder pieces.
                        _remoteServer.GetDataTable(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(603295) & _optionValue & AppHelpers.ManifestDataHolder.GetString2(595529) & _optionValue, _deleteReason, TotalDt, AppHelpers.ManifestDataHolder.GetString2(5448))

                        Dim debit As Double = 0.00
                        Dim credit As Double = 0.00
                        Dim difference As Double = 0.00
                        Dim debitorCredit As String = ""
                        ' Each sum is computed separately, and any exception from Compute, Clean
                        ' or Val leaves that side at 0. A failing credit sum therefore makes the
                        ' whole debit sum count as the difference.
                        Try
                            debit = Val(AppHelpers.SessionState.Clean(TotalDt.Compute(AppHelpers.ManifestDataHolder.GetString2(437528), AppHelpers.ManifestDataHolder.GetString2(595562))))
                        Catch ex As Exception
                            debit = 0.00
                        End Try

                        Try
                            credit = Val(AppHelpers.SessionState.Clean(TotalDt.Compute(AppHelpers.ManifestDataHolder.GetString2(437528), AppHelpers.ManifestDataHolder.GetString2(595595))))
                        Catch ex As Exception
                            credit = 0.00
                        End Try

                        ' Ties fall here and give a difference of 0. For example, debit 500 and
                        ' credit 300 give 200 with the marker used for credit lines, and debit 300
                        ' and credit 500 give 200 with the marker used for debit lines.
                        If debit >= credit Then
                            difference = debit - credit
                            debitorCredit = AppHelpers.ManifestDataHolder.GetString2(218210)

                        Else
                            ' Same as credit minus debit, so difference is never negative.
                            difference = (-1 * debit) + credit
                            debitorCredit = AppHelpers.ManifestDataHolder.GetString2(218228)

                        End If


                        ' A positive gap writes an entry carrying the difference; a zero gap runs
                        ' the single statement in the Else branch instead.
                        If difference > 0.00 Then
                            Dim DeleteDT As DataTable = New DataTable()
                            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532020))
                            _remoteServer.GetDataTable(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(595628) & _optionValue, _deleteReason, DeleteDT, AppHelpers.ManifestDataHolder.GetString2(5448))

                            ' The filter on DeleteDT decides which of two statements is sent. Both
                            ' carry the difference, the side marker and _optionValue.
                            If DeleteDT.Select(AppHelpers.ManifestDataHolder.GetString2(595758)).Length > 0 Then
                                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532028))
                                ' InvariantCulture keeps a dot as the decimal separator inside the
                                ' SQL text whatever the user's locale. For example, 1234.5 becomes
                                ' "1234.5" and never "1234,5".
                                If Not CBool(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(595839) & difference.ToString(System.Globalization.CultureInfo.InvariantCulture) & AppHelpers.ManifestDataHolder.GetString2(595904) & debitorCredit & AppHelpers.ManifestDataHolder.GetString2(595937) & _optionValue, _deleteReason, Nothing) > 0 Or _deleteReason = "") Then
                                    Dim msgResult = MessageBox.Show(_deleteReason)
                                End If


                            Else

                                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532076))
                                ' Unlike the other checks, this one shows _deleteReason whenever
                                ' the count is not positive, even when the reason is empty.
                                If Not (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(596056) & difference.ToString(System.Globalization.CultureInfo.InvariantCulture) & AppHelpers.ManifestDataHolder.GetString2(447955) & debitorCredit & AppHelpers.ManifestDataHolder.GetString2(596276) & _optionValue & AppHelpers.ManifestDataHolder.GetString2(43345), _deleteReason, Nothing) > 0) Then
                                    Dim msgResult = MessageBox.Show(_deleteReason)
                                End If

                            End If

                        Else


                            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532120))
                            ' Runs only when debit and credit already match, with _optionValue as
                            ' its only value.
                            If Not CBool(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(596285) & _optionValue, _deleteReason, Nothing) > 0 Or _deleteReason = "") Then
                                Dim msgResult = MessageBox.Show(_deleteReason)
                            End If


                        End If

                        ' The same fixed key is added each time this block runs. Whatever Add
                        ' throws is caught by the empty Catch, at the point where every write in
                        ' this block has already been sent.
                        AppHelpers.AppSettings.SettingsMap.Add(AppHelpers.ManifestDataHolder.GetString2(435068), AppHelpers.ManifestDataHolder.GetString2(435068))
                    Catch Exception1 As Exception
                    End Try


                    ' RowsAffected here is the last visible line's insert result from this branch.
                    ' The shared block further down repeats the same check.
                    If RowsAffected > 0 Then

                        ApplyAutoFillSetting( _
                             sender, _
                             e)
                    End If
                Else

                    ' Same header parameters as the first branch, with the procedure name taken
                    ' from ManifestDataHolder instead of built from _debitTotalAmount.
                    Dim pTransactionTypeId As OleDbParameter = smd.Parameters.Add(":p_ImportTransactionTypeId", OleDbType.Integer, 4)
                    Dim pOrganisationDetId As OleDbParameter = smd.Parameters.Add(":p_ZohoOrganisationDetId", OleDbType.Integer, 4)
                    Dim pDescription As OleDbParameter = smd.Parameters.Add(":p_Description", OleDbType.VarChar, 255)
                    Dim pDate As OleDbParameter = smd.Parameters.Add(":p_Date", OleDbType.BigInt, 8)
                    Dim pVoucherId As OleDbParameter = smd.Parameters.Add(":p_ZohoVoucherId", OleDbType.Numeric, 18)

                    smd.Parameters(":p_ImportTransactionTypeId").Value = ""
                    smd.Parameters(":p_ZohoOrganisationDetId").Value = 1
                    smd.Parameters(":p_Description").Value = txt_Description.Text
                    smd.Parameters(":p_Date").Value = WebControlCS.UtilHelper.DateToNumber(Date.Parse(CStr(dtp_JournalDate.Value)))
                    smd.Parameters(":p_ZohoVoucherId").Value = _optionValue

                    smd.CommandText = AppHelpers.ManifestDataHolder.GetString2(603897)

                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532188))
                    Dim result As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, smd.CommandText, _deleteReason, AppHelpers.SessionState.GetParameterBytes(smd)))

                    If Not (result > 0 Or _deleteReason = "") Then

                        Dim result1 = MessageBox.Show(_deleteReason)
                    End If



                    DataSmd.CommandText = AppHelpers.ManifestDataHolder.GetString2(602618)

                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532204))
                    ' Here the follow-up call is a scalar read whose value becomes the header id
                    ' for every detail line. A non-positive id only triggers a message when
                    ' _deleteReason has text, and the lines are still written.
                    Dim Import_Transaction_ID As Integer = CInt(_remoteServer.executeScalarNew(AppHelpers.AppSettings.Connection, DataSmd.CommandText, _deleteReason, Nothing))


                    If Not (Import_Transaction_ID > 0 Or _deleteReason = "") Then

                        Dim result1 = MessageBox.Show(_deleteReason)
                    End If


                    ' This loop is gated on the header insert result, not on
                    ' Import_Transaction_ID.
                    If result > 0 Then
                        Dim counter As Integer = 1

                        Do While counter <= 10

                            If grp_Voucher.Controls("Acc" & Format(counter, "00")).Visible Then

                                Dim cmdR As OleDbCommand = New OleDbCommand()

                                Dim pImportTransactionTypeFieldId As OleDbParameter = cmdR.Parameters.Add(":p_ImportTransactionTypeFieldId", OleDbType.Integer, 4)
                                Dim pFieldOrder As OleDbParameter = cmdR.Parameters.Add(":p_FieldOrder", OleDbType.Integer, 4)
                                Dim pZohoVoucherLedgerEntry As OleDbParameter = cmdR.Parameters.Add(":p_ZohoVoucherLedgerEntry", OleDbType.VarChar, 20)
                                Dim pAccId As OleDbParameter = cmdR.Parameters.Add(":p_AccId", OleDbType.Integer, 4)
                                Dim pZohoOrganisationDetId As OleDbParameter = cmdR.Parameters.Add(":p_ZohoOrganisationDetId", OleDbType.Integer, 4)
                                Dim pZohoVoucherId As OleDbParameter = cmdR.Parameters.Add(":p_ZohoVoucherId", OleDbType.Integer, 4)

                                ' Each line of this voucher gets the same header id read above.
                                cmdR.Parameters(":p_ImportTransactionTypeFieldId").Value = Import_Transaction_ID
                                cmdR.Parameters(":p_FieldOrder").Value = CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text)

                                If Trim(CStr(grp_Voucher.Controls("debitORcredit" & Format(counter, "00")).Text)) = "Debit" Then
                                    cmdR.Parameters(":p_ZohoVoucherLedgerEntry").Value = AppHelpers.ManifestDataHolder.GetString2(218228)
                                    cmdR.Parameters(":p_AccId").Value = Val(CStr(grp_Voucher.Controls("Debit" & Format(counter, "00")).Text))
                                Else
                                    cmdR.Parameters(":p_ZohoVoucherLedgerEntry").Value = AppHelpers.ManifestDataHolder.GetString2(218210)
                                    cmdR.Parameters(":p_AccId").Value = Val(CStr(grp_Voucher.Controls("Credit" & Format(counter, "00")).Text))
                                End If

                                cmdR.Parameters(":p_ZohoOrganisationDetId").Value = 1
                                cmdR.Parameters(":p_ZohoVoucherId").Value = _optionValue

                                cmdR.CommandText = AppHelpers.ManifestDataHolder.GetString2(602995)

                                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532284))
                                RowsAffected = CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, cmdR.CommandText, _deleteReason, AppHelpers.SessionState.GetParameterBytes(cmdR)))

                                ' This check shows _deleteReason for any non-positive count, even
                                ' when the text is empty.
                                If RowsAffected <= 0 Then

                                    Dim result1 = MessageBox.Show(_deleteReason)
                                End If

                                Dim dr As DataRow = dt.NewRow()

                                If Trim(CStr(grp_Voucher.Controls("debitORcredit" & Format(counter, "00")).Text)) = "Debit" Then
                                    dr("Date") = AppHelpers.ManifestDataHolder.GetString2(218228)
                                    dr("Amount") = Val(CStr(grp_Voucher.Controls("Debit" & Format(counter, "00")).Text))
                                Else
                                    dr("Date") = AppHelpers.ManifestDataHolder.GetString2(218210)
                                    dr("Amount") = Val(CStr(grp_Voucher.Controls("Credit" & Format(counter, "00")).Text))
                                End If

                                dr("Id") = CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text)
                                dt.Rows.Add(dr)

                                If Not AppHelpers.AppSettings.SettingsMap.ContainsKey(CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text)) Then
                                    AppHelpers.AppSettings.SettingsMap.Add(CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text), CStr(grp_Voucher.Controls("Acc" & Format(counter, "00")).Text))
                                End If
                            End If
                            counter = counter + 1
                        Loop

                    End If
                End If
                ' This block follows the whole If/Else, so it runs after either branch. After the
                ' first branch, it repeats the totals read and the difference write that the first
                ' branch already performed.
                Try

                    Dim TotalDt As DataTable = New DataTable()

                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532304))
                    _remoteServer.GetDataTable(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(603295) & _optionValue & AppHelpers.ManifestDataHolder.GetString2(595529) & _optionValue, _deleteReason, TotalDt, AppHelpers.ManifestDataHolder.GetString2(5448))

                    Dim debit As Double = 0.00
                    Dim credit As Double = 0.00
                    Dim difference As Double = 0.00
                    Dim debitorCredit As String = ""

                    Try
                        debit = Val(AppHelpers.SessionState.Clean(TotalDt.Compute(AppHelpers.ManifestDataHolder.GetString2(437528), AppHelpers.ManifestDataHolder.GetString2(595562))))
                    Catch ex As Exception
                        debit = 0.00
                    End Try

                    Try
                        credit = Val(AppHelpers.SessionState.Clean(TotalDt.Compute(AppHelpers.ManifestDataHolder.GetString2(437528), AppHelpers.ManifestDataHolder.GetString2(595595))))
                    Catch ex As Exception
                        credit = 0.00
                    End Try

                    If debit >= credit Then
                        difference = debit - credit
                        debitorCredit = AppHelpers.ManifestDataHolder.GetString2(218210)
                    Else
                        difference = (-1 * debit) + credit
                        debitorCredit = AppHelpers.ManifestDataHolder.GetString2(218228)

                    End If


                    ' Same decision as the first branch: a positive gap writes the difference
                    ' entry; otherwise, the single statement keyed by _optionValue runs.
                    If difference > 0.00 Then
                        Dim DeleteDT As DataTable = New DataTable()

                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532356))
                        _remoteServer.GetDataTable(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(595628) & _optionValue, _deleteReason, DeleteDT, AppHelpers.ManifestDataHolder.GetString2(5448))

                        If DeleteDT.Select(AppHelpers.ManifestDataHolder.GetString2(595758)).Length > 0 Then
                            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532364))
                            If Not CBool(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(595839) & difference.ToString(System.Globalization.CultureInfo.InvariantCulture) & AppHelpers.ManifestDataHolder.GetString2(595904) & debitorCredit & AppHelpers.ManifestDataHolder.GetString2(595937) & _optionValue, _deleteReason, Nothing) > 0 Or _deleteReason = "") Then
                                Dim msgResult = MessageBox.Show(_deleteReason)
                            End If

                        Else

                            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532412))
                            ' As in the first branch, a non-positive count shows _deleteReason
                            ' even if it is empty.
                            If Not (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(596056) & difference.ToString(System.Globalization.CultureInfo.InvariantCulture) & AppHelpers.ManifestDataHolder.GetString2(447955) & debitorCredit & AppHelpers.ManifestDataHolder.GetString2(596276) & _optionValue & AppHelpers.ManifestDataHolder.GetString2(43345), _deleteReason, Nothing) > 0) Then
                                Dim msgResult = MessageBox.Show(_deleteReason)
                            End If


                        End If
                    Else

                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(532456))
                        If Not CBool(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(596285) & _optionValue, _deleteReason, Nothing) > 0 Or _deleteReason = "") Then
                            Dim msgResult = MessageBox.Show(_deleteReason)
                        End If
                    End If

                    ' Adds the same fixed key again. On the first branch's path, this is the
                    ' second Add of that key, and any exception it raises ends in the empty Catch.
                    AppHelpers.AppSettings.SettingsMap.Add(AppHelpers.ManifestDataHolder.GetString2(435068), AppHelpers.ManifestDataHolder.GetString2(435068))
                Catch Exception1 As Exception
                End Try


                ' The Return only leaves the Sub early; nothing follows it, so the outcome is the
                ' same either way.
                If RowsAffected > 0 Then

                    ApplyAutoFillSetting( _
                         sender, _
                         e)
                    Return
                End If
            End If
        Else
            ' The returned button is not used, and the style comes from a looked-up integer. No
            ' write has happened at this point.
            Dim result As MsgBoxResult = MsgBox("Debit and Credit amount must be same.Nothing will be saved", CType(AppHelpers.EnumLookup.GetInt(532480), MsgBoxStyle))
        End If

    End Sub


End Class
