Imports WebControl
Imports System.Globalization
Imports RemoteClass
Imports WebControlCS
Imports App

Partial Public Class Frm_Detailsofsharecapital
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form's bitmaps are cleared first, and only then does Dispose(False) run, while the
        ' close is still in progress.
        Call ClearBitmapAll(Me)
        Me.Dispose(False)
    End Sub

    Private Sub HandlePrintKey(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = True And e.KeyCode = Keys.I Then
            Dim scale As Integer = 0
            If CheckCaroursel(MainInterface.cmb_year.SelectedItem, _currentYearCode, takeprevyear) = False Then
                scale = CInt(VAL(GetThousandSeprator(_currentYearCode)))
            Else
                scale = CInt(VAL(GetThousandSeprator(Original)))
            End If

            Dim Retvalue As String = ""
            ' The request text has four lines: the encoded share type, memid= followed by the
            ' member id label, Memfld= followed by the current key text, and then the ##Document
            ' marker.
            Retvalue = EncodeString(cmb_AuthShareType.SelectedItem) + vbCrLf + "memid=" + lbl_memid.Text + vbCrLf + "Memfld=" + _currentKeyText + vbCrLf + "##Document"
            ' With empty key text, no dialog opens and the table is not reloaded.
            If Len(_currentKeyText) > 0 Then
                Dim tempresult As String = LookupShareDetail(lbl_memid.Text)
                AddTrailFootNoteForm = New frm_AddTrailFootNote
                AddTrailFootNoteForm.SendOption(Retvalue, scale, "N", tempresult, 0)
                AddTrailFootNoteForm.setclr(Retvalue)
                Dim DR = ShowDailog(AddTrailFootNoteForm)
                ' LookupShareDetail reads only the cached _shareDataTable, so the table must be
                ' reloaded after the modal dialog closes to see anything it stored.
                LoadShareTable()
                tempresult = LookupShareDetail(lbl_memid.Text)
            End If
        End If
    End Sub

    Private Sub LoadShareTable()
        Try
            ' The server returns the member table compressed, and DataSetCodec turns it back into
            ' a DataTable. On any exception, _shareDataTable keeps its previous contents and the
            ' error goes to CatchException.
            Dim compressedTable As Byte() = _remoteServer.GetDataTableNew(Connection, BSMember_Mems, ConnectionStatus)
            Dim errorCode As Integer = 0
            _shareDataTable = DataSetCodec.DecompressDataTable(compressedTable, errorCode)
        Catch ex As Exception
            Call CatchException(ex, Me)
        End Try
    End Sub

    Private Function LookupShareDetail(ByVal ReturnValueUpto As String) As String
        Try
            Dim contextyearvalue As String = ""
            ' This is the same year choice as in HandlePrintKey; the two must stay in step or the
            ' lookup reads another year's row.
            If CheckCaroursel(MainInterface.cmb_year.SelectedItem, _currentYearCode, takeprevyear) = False Then
                contextyearvalue = CStr(_currentYearCode)
            Else
                contextyearvalue = CStr(Original)
            End If


            ' The member id is placed inside quotes in the filter, while the year value is
            ' inserted bare.
            Dim dr() As DataRow = _shareDataTable.Select(("memid = '" & ReturnValueUpto & "' and contextyear=" & contextyearvalue))
            Dim base64encodedtext As String
            ' Only the first matching row counts, and its sixth column (index 5) is returned as
            ' text. No match gives an empty string, the same result as a failure.
            If dr.Length > 0 Then
                base64encodedtext = CStr((dr(0)(5)))
            Else
                base64encodedtext = ""
            End If
            Return base64encodedtext
        Catch ex As Exception
            Call CatchException(ex, Me)
            Return ""
        End Try
    End Function

    Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized


        ' The preference-details label and text box are shown only when Original is 2021 or more.
        If Original >= 2021 Then
            Label27.Visible = True
            txt_detailsofpref.Visible = True
        Else
            Label27.Visible = False
            txt_detailsofpref.Visible = False
        End If

        ClearBitmapAll(Me)
        SetComboEqualHeight()
        Call LoadShareDetails()
        Call LoadShareTable()
        Call ShowStatusMessage()

        FillUserCombo(cmb_AuthShareType)
        Call FillDocumentCombo(cmb_year)
    End Sub


    Private Function FormatShareAmount(ByVal nominalvalue As String, ByVal contentid As Integer) As String
        Try
            Dim convertstring As String
            ' A whole number has no fraction to round: it reads as ending in ".00".
            If InStr(nominalvalue, ".") = 0 Then nominalvalue &= ".00"

            ' Content id 1903 rounds to a whole number; every other id rounds to two decimals.
            If contentid = 1903 Then
                ' At 0 or more, a fraction of half or more adds one (7.80 gives 8). Below 0 it
                ' subtracts one instead, so negative halves round away from zero (-7.80 gives -8).
                If nominalvalue >= 0 Then
                    If VAL("0." & Mid(nominalvalue, (InStr(nominalvalue, ".") + 1))) >= 0.5 Then
                        convertstring = (VAL(Microsoft.VisualBasic.Left(nominalvalue, InStr(nominalvalue, ".") - 1)) + 1)
                    Else
                        ' A fraction below half returns the integer part at once and skips the
                        ' two-decimal formatting at the end. So "7.20" yields "7", while "7.80"
                        ' yields "8.00".
                        convertstring = (VAL(Microsoft.VisualBasic.Left(nominalvalue, InStr(nominalvalue, ".") - 1)))
                        Return convertstring
                    End If
                Else
                    If VAL("0." & Mid(nominalvalue, (InStr(nominalvalue, ".") + 1))) >= 0.5 Then
                        convertstring = (VAL(Microsoft.VisualBasic.Left(nominalvalue, InStr(nominalvalue, ".") - 1)) - 1)
                    Else
                        ' The same early return applies to negatives, so "-7.20" yields "-7" with
                        ' no decimals.
                        convertstring = (VAL(Microsoft.VisualBasic.Left(nominalvalue, InStr(nominalvalue, ".") - 1)))
                        Return convertstring
                    End If
                End If

            Else

                ' Multiplying by 100 moves the cents into the integer part, so the same half test
                ' rounds the second decimal. For example, "3.125" becomes 312.5; its fraction 0.5
                ' adds one, and 313 / 100 gives "3.13".
                nominalvalue = (nominalvalue * 100)
                ' A product with no fraction, such as 400 from "4.00", needs ".00" again.
                ' Otherwise InStr returns 0 and Left below gets a length of -1 and fails.
                If InStr(nominalvalue, ".") = 0 Then nominalvalue &= ".00"

                If nominalvalue >= 0 Then
                    If VAL("0." & Mid(nominalvalue, (InStr(nominalvalue, ".") + 1))) >= 0.5 Then
                        convertstring = ((VAL(Microsoft.VisualBasic.Left(nominalvalue, InStr(nominalvalue, ".") - 1)) + 1) / 100)
                    Else
                        convertstring = ((VAL(Microsoft.VisualBasic.Left(nominalvalue, InStr(nominalvalue, ".") - 1))) / 100)
                    End If
                Else
                    If VAL("0." & Mid(nominalvalue, (InStr(nominalvalue, ".") + 1))) >= 0.5 Then
                        ' Negatives round away from zero: "-3.125" becomes -312.5, its integer
                        ' part -312 minus one is -313, and that gives "-3.13".
                        convertstring = ((VAL(Microsoft.VisualBasic.Left(nominalvalue, InStr(nominalvalue, ".") - 1)) - 1) / 100)
                    Else
                        convertstring = ((VAL(Microsoft.VisualBasic.Left(nominalvalue, InStr(nominalvalue, ".") - 1))) / 100)
                    End If
                End If
            End If
            Dim tempValue As Double = VAL(convertstring)
            ' The pattern gives at least one integer digit, exactly two decimals and no group
            ' separators. InvariantCulture keeps "." as the decimal point, so 8 becomes "8.00".
            convertstring = tempValue.ToString("###############################0.00", CultureInfo.InvariantCulture)
            Return convertstring

        Catch ex As Exception
            Call CatchException(ex, Me)
            ' Any conversion failure is passed to CatchException, and the caller gets an empty
            ' string.
            Return ""

        End Try
    End Function

    Private Function ScaleAndFormatAmount(ByVal nominalvalue As String) As String
        ' DayFilter picks the power of ten to divide by, with 0 meaning none. For example,
        ' DayFilter 5 turns "1250000" into 12.5, which FormatShareAmount with a non-1903
        ' HourFilter returns as "12.50". A DayFilter outside 0 to 7 matches no Case, so the
        ' function returns Nothing.
        Select Case DayFilter
            Case 0
                ScaleAndFormatAmount = FormatShareAmount(nominalvalue, HourFilter)


            Case 1
                ScaleAndFormatAmount = FormatShareAmount(VAL(nominalvalue) / 10, HourFilter)
            Case 2
                ScaleAndFormatAmount = FormatShareAmount(VAL(nominalvalue) / 100, HourFilter)

            Case 3
                ScaleAndFormatAmount = FormatShareAmount(VAL(nominalvalue) / 1000, HourFilter)
            Case 4
                ScaleAndFormatAmount = FormatShareAmount(VAL(nominalvalue) / 10000, HourFilter)
            Case 5
                ScaleAndFormatAmount = FormatShareAmount(VAL(nominalvalue) / 100000, HourFilter)
            Case 6
                ScaleAndFormatAmount = FormatShareAmount(VAL(nominalvalue) / 1000000, HourFilter)
            Case 7
                ScaleAndFormatAmount = FormatShareAmount(VAL(nominalvalue) / 10000000, HourFilter)

        End Select
    End Function


    Private Sub HandleSaveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        ' Failed validation skips everything below. The button caption picks SaveShareCapital for
        ' "Save" or SaveShareCapital2 for "Update", and either way the caption returns to "Save".
        ' Any other caption saves nothing but still runs the refresh steps.
        If ValidateShareCapital() = True Then
            If btn_save.Text = "Save" Then
                Call SaveShareCapital()
                btn_save.Text = "Save"
            ElseIf btn_save.Text = "Update" Then
                Call SaveShareCapital2()
                btn_save.Text = "Save"

            End If
            SaveFlag = False
            Me.Label29.Text = ""
            ' The member id, share records and displayed details are refreshed in this order after
            ' SaveFlag and Label29 are cleared.
            Call UpdateMemberId()
            Call SyncShareRecords()
            Call LoadShareDetails()
        End If
    End Sub

    Private Sub ResetValidation()
        ' Each input is passed emptyimageBase64 through ViewState. The list matches
        ' ClearInputFields plus txt_paidupshares, which ClearInputFields does not blank.
        ViewState(txt_AuthNominalvalue, emptyimageBase64)
        ViewState(txt_AuthShareNum, emptyimageBase64)
        ViewState(txt_AuthTotalvalue, emptyimageBase64)

        ViewState(txt_IssuedNominalvalue, emptyimageBase64)
        ViewState(txt_IssuedShareNum, emptyimageBase64)
        ViewState(txt_IssuedTotalvalue, emptyimageBase64)

        ViewState(txt_SubscribedNominalvalue, emptyimageBase64)
        ViewState(txt_SubscribedShareNum, emptyimageBase64)
        ViewState(txt_SubscribedTotalvalue, emptyimageBase64)

        ViewState(txt_PaidupTotalvalue, emptyimageBase64)
        ViewState(txt_PaidupShareNum, emptyimageBase64)


        ViewState(txt_Forefeitedshare, emptyimageBase64)
        ViewState(txt_unpaidbydirector, emptyimageBase64)
        ViewState(txt_unpaidbyother, emptyimageBase64)
        ViewState(txt_Forefeitedreissuedshare, emptyimageBase64)
        ViewState(txt_sharereserved, emptyimageBase64)
        ViewState(txt_amtofshare, emptyimageBase64)
        ViewState(txt_despofshare, emptyimageBase64)
        ViewState(txt_aggnumoffullypaid, emptyimageBase64)
        ViewState(txt_aggnumofbonusshare, emptyimageBase64)
        ViewState(txt_aggrnumofsharebouhtup, emptyimageBase64)
        ViewState(txt_orgpaidup, emptyimageBase64)
        ViewState(txt_termsofsecurity, emptyimageBase64)
        ViewState(txt_rightprefandrestriction, emptyimageBase64)
        ViewState(txt_detailsofpref, emptyimageBase64)
        ViewState(txt_subpaidupShareNum, emptyimageBase64)
        ViewState(txt_subpaidupnominal, emptyimageBase64)
        ViewState(txt_subpaiduptotal, emptyimageBase64)
        ViewState(txt_subnotpaidupShareNum, emptyimageBase64)
        ViewState(txt_subnotpaidupnominal, emptyimageBase64)
        ViewState(txt_subnotpaiduptotal, emptyimageBase64)
        ViewState(txt_CallsUnpaidbyofficer, emptyimageBase64)
        ViewState(txt_paidupshares, emptyimageBase64)

    End Sub
    Private Sub ClearInputFields()
        ' Blanks the same inputs in the same order as ResetValidation, except txt_paidupshares.
        ' txt_detailsofpref is blanked even while it is hidden.
        txt_AuthNominalvalue.Text = ""
        txt_AuthShareNum.Text = ""
        txt_AuthTotalvalue.Text = ""

        txt_IssuedNominalvalue.Text = ""
        txt_IssuedShareNum.Text = ""
        txt_IssuedTotalvalue.Text = ""

        txt_SubscribedNominalvalue.Text = ""
        txt_SubscribedShareNum.Text = ""
        txt_SubscribedTotalvalue.Text = ""

        txt_PaidupTotalvalue.Text = ""
        txt_PaidupShareNum.Text = ""


        txt_Forefeitedshare.Text = ""
        txt_unpaidbydirector.Text = ""
        txt_unpaidbyother.Text = ""
        txt_Forefeitedreissuedshare.Text = ""
        txt_sharereserved.Text = ""
        txt_amtofshare.Text = ""
        txt_despofshare.Text = ""
        txt_aggnumoffullypaid.Text = ""
        txt_aggnumofbonusshare.Text = ""
        txt_aggrnumofsharebouhtup.Text = ""
        txt_orgpaidup.Text = ""
        txt_termsofsecurity.Text = ""
        txt_rightprefandrestriction.Text = ""
        txt_detailsofpref.Text = ""
        txt_subpaidupShareNum.Text = ""
        txt_subpaidupnominal.Text = ""
        txt_subpaiduptotal.Text = ""
        txt_subnotpaidupShareNum.Text = ""
        txt_subnotpaidupnominal.Text = ""
        txt_subnotpaiduptotal.Text = ""
        txt_CallsUnpaidbyofficer.Text = ""

    End Sub

    Private Sub LoadDataSets()
        ' A new DataSet is made on every call, so results from earlier calls are dropped.
        _shareDataSet = New DataSet()


        ' On the False branch, _currentYearCode must be computed from Original before Original is
        ' replaced with GetPreviuosDate of itself; swapping these two lines would derive the
        ' current code from the moved value. Each call that takes this branch moves Original
        ' again.
        If CheckCaroursel(MainInterface.cmb_year.SelectedItem, _currentYearCode, takeprevyear) = False Then
            _currentYearCode = GetCurrentDate(Original)
            Original = GetPreviuosDate(Original)
        Else
            _currentYearCode = GetCurrentDate(Original)
        End If
        ' The query text is built once from the share type, Original and _currentYearCode, and is
        ' then run twice below.
        Dim str As String = CM.BSMember_ContextType_Mems_Delete(ConnectionStatus, Connection, cmb_AuthShareType.SelectedItem, Original, _currentYearCode)
        Dim conStr As String = GetConStringByttype(cmb_AuthShareType.SelectedItem)

        ' VB names ignore case, so Constr here is the local conStr. The connection is set up with
        ' 1504 and queried into the table datatesub, then set up again with Original and queried
        ' into the same table name.
        _remoteServer.InitialiseConn(Connection, GetConnectionString(conStr), Constr, 1504)

        _remoteServer.GetDataSet(Connection, str, ConnectionStatus, _shareDataSet, "datatesub")
        _remoteServer.InitialiseConn(Connection, GetConnectionString(conStr), Constr, Original)
        _remoteServer.GetDataSet(Connection, str, ConnectionStatus, _shareDataSet, "datatesub")

    End Sub

End Class
