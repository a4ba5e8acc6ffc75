' Saves the company master form and fetches company data to prefill it. The Save click validates
' input and refuses an admin user name found in the first table of _dataSet1. When
' AppSettings.ShowToolbar is False it authenticates and runs SaveCompany. Otherwise it picks one
' of several save routines by matching AppSettings.DefaultDateFormat against form identifiers,
' then saves MCA credentials, reloads details and refreshes the main-form menus. Prefill data
' comes either from a POST to GlobalVar.MCAURL, whose XML reply is read node by node, or from
' SessionState.GetCompanyData; both return a Cls_ComPrefil that keeps its defaults when the lookup
' fails.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports App

Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When validation fails, control drops straight to the reset at the end of the handler. The
    ''' Exit Sub paths on an admin match skip that reset, so the toolbar-hidden path re-enables
    ''' btn_Save itself before leaving, while the other path never disabled it.
    ''' </summary>
    Private Sub OnSaveClick(ByVal e As Object, ByVal f As EventArgs) Handles btn_Save.Click
        If ValidateInputs() Then
            If AppSettings.ShowToolbar = False Then
                ' Disabled to block a second click while authentication and saving run; it is
                ' re-enabled before the early exit below and again at the end of the handler.
                btn_Save.Enabled = False
                If SessionState.Userauthenticationform() = True Then
                    Try
                        ' Single quotes in the typed name are doubled so the DataTable.Select
                        ' filter stays well formed, e.g. O'Neil becomes 'O''Neil'. A row with Role
                        ' = 'Admin' stops the save. Any exception from the filter, such as a
                        ' missing table or column, is swallowed and the save goes ahead.
                        If _dataSet1.Tables(0).Select("UserName = '" & Replace(CStr(txt_displayname.Text), "'", "''") & "' AND Role = 'Admin'").Length > 0 Then
                            Dim r = MessageBox.Show("Admin User cannot be fetched.", "Add", MessageBoxButtons.OK)
                            txt_displayname.Focus()
                            btn_Save.Enabled = True
                            Exit Sub
                        End If
                    Catch ex As Exception
                    End Try
                    SessionState.ShowError("Saving Company master details." & CStr(btn_Save.Enabled))
                    Dim saved As Boolean = SaveCompany()
                    ' On success the cash-flow type goes to AppSettings.HeaderText, the menu is
                    ' refreshed, the confirmation is shown and the form is closed, in that order.
                    If result = True Then
                        AppSettings.HeaderText = CStr(cmb_TypeOfCashFlow.SelectedValue)
                        Try
                            ' A failed menu refresh is caught so that a completed save still
                            ' reports success.
                            FormRegistry.MainForm.FillTablemenu() '******Line added for refreshing given tables data
                        Catch ex As Exception
                        End Try
                        Dim m = MessageBox.Show("Data is saved successfully", "Save", MessageBoxButtons.OK)
                        btn_Save.Enabled = True
                        SessionState.UserAuthentication(Me, False, "", "", "", "", "", "", "", "")
                        AppSettings.ShowGridLines = True
                        FormCloser.CloseFrm(Me)
                    Else
                        Dim m = MessageBox.Show("Error saving record", "Add", MessageBoxButtons.OK)
                    End If
                Else
                    ' Failed authentication closes the form without saving; after CloseFrm
                    ' returns, execution still reaches the tail of this handler.
                    FormCloser.CloseFrm(Me)
                End If
            Else
                Try
                    ' Same admin check as above, but limited to rows whose EntID equals
                    ' AppSettings.ServerName.
                    If _dataSet1.Tables(0).Select("UserName = '" & Replace(CStr(txt_displayname.Text), "'", "''") & "' AND EntID = '" & AppSettings.ServerName & "' AND Role = 'Admin'").Length > 0 Then
                        Dim r = MessageBox.Show("Admin User cannot be fetched.", "Add", MessageBoxButtons.OK)
                        txt_displayname.Focus()
                        Exit Sub
                    End If
                Catch ex As Exception
                End Try
                ' DefaultDateFormat is compared with each form identifier in turn and the first
                ' match chooses the save routine. If none matches, nothing is saved here, yet MCA
                ' credentials are still saved and details are still reloaded.
                If AppSettings.DefaultDateFormat = frmautofill Then
                    SaveCompanyDetails2()
                ElseIf AppSettings.DefaultDateFormat = frmdirector Then
                    SaveNewCompany()
                ElseIf AppSettings.DefaultDateFormat = frmauditreport Then
                    SaveCompanyPrimary()
                ElseIf AppSettings.DefaultDateFormat = frmbs Then
                    SaveCompanySecondary()
                ElseIf AppSettings.DefaultDateFormat = frmdepratio Then
                    SaveCompany2()
                ElseIf AppSettings.DefaultDateFormat = frmss Then
                    SaveCompanyTemp()
                ElseIf AppSettings.DefaultDateFormat = frmreservesandsurplus Then
                    SaveCompanyPrimary2()
                ElseIf AppSettings.DefaultDateFormat = frmpl Then
                    SaveCompanySecondary2()
                ElseIf AppSettings.DefaultDateFormat = frmcostofmaterial Then
                    SaveCompanyDetails()
                ElseIf AppSettings.DefaultDateFormat = frmchangeininvent Then
                    SaveCompanyByCode()
                ElseIf AppSettings.DefaultDateFormat = frmemployeecost Then
                    SaveCompanyByKey()
                ElseIf AppSettings.DefaultDateFormat = frmfinancialcost Then
                    SaveCompanyDetailsAlt()
                ElseIf AppSettings.DefaultDateFormat = frmSegmentwise Then
                    SaveCompanyRecord()
                ElseIf AppSettings.DefaultDateFormat = frmothexp Then
                    SaveCompanyRecordSecondary()
                ElseIf AppSettings.DefaultDateFormat = frmreqdisclosure Then
                    SaveCompany3()
                ElseIf AppSettings.DefaultDateFormat = frmothers Then
                    SaveCompanyAlternate()
                End If
                ' Errors while saving credentials are ignored so that the reload and result
                ' reporting still happen.
                Try
                    SaveMcaCredentials()
                Catch ex As Exception
                End Try
                ' LoadCompanyDetails runs before result is tested, whichever way the save went.
                LoadCompanyDetails()
                ' On success, three AppSettings values take the cash-flow type, nature of report
                ' and CIN. The two main-form menus are refreshed in separate Try blocks so that
                ' one failure does not skip the other, and SessionState.IndexUpdate runs before
                ' the confirmation.
                If result = True Then
                    AppSettings.HeaderText = CStr(cmb_TypeOfCashFlow.SelectedValue)
                    AppSettings.FooterText = CStr(cmb_NatureOfReport.SelectedValue)
                    AppSettings.CaptionText = CStr(txt_CIN.Text)
                    Try
                        FormRegistry.MainForm.RefreshTuplesMenu()
                    Catch ex As Exception
                    End Try
                    Try
                        FormRegistry.MainForm.FillTablemenu() '******Line added for refreshing table
                    Catch ex As Exception
                    End Try
                    SessionState.IndexUpdate()
                    Dim m = MessageBox.Show("Data is saved successfully", "Save", MessageBoxButtons.OK)
                Else
                    Dim m = MessageBox.Show("Error saving record", "Add", MessageBoxButtons.OK)
                End If
            End If

            ' Runs after either branch: when the number derived from DefaultDateFormat is at least
            ' GlobalVar.ConsoVer converted to an integer, connection data is reloaded.
            If NumberConverter.Format(AppSettings.DefaultDateFormat) >= TextNumberParser.NumConvInt(GlobalVar.ConsoVer) Then
                LoadConnectionData()
            End If
            ' Once validation passes, the year-of-operation checkbox sets ExportFormat to Previous
            ' or Current, regardless of whether the save succeeded.
            If Chk_YrOfOp.Checked Then
                AppSettings.ExportFormat = DirectionOfDisclosure.Previous
            Else
                AppSettings.ExportFormat = DirectionOfDisclosure.Current

            End If
        End If
        ' Runs even when validation fails, so these flags and the Save button are reset on every
        ' path that does not exit early.
        AppSettings.ShowHeaders = False
        AppSettings.ShowBorders = False
        btn_Save.Enabled = True

    End Sub
    ''' <summary>
    ''' Aquire Data From MCA
    ''' </summary>
    Private Function FetchPrefillFromWeb(ByVal CIN As String) As Cls_ComPrefil

        ' Fields keep their defaults when the call fails, the status is not 200 or the body is
        ' empty, because every exception inside the Try is swallowed. The request body is written
        ' before the Try, so a failure while connecting or uploading propagates to the caller.
        Dim objComp As New Cls_ComPrefil
        Dim objXMLdoc As XmlDocument
        Dim PostDataString As String
        Dim resp1 As WebResponse
        Dim ResponseStream1 As Stream
        Dim sStreamReader1 As StreamReader
        Dim sResponseData1 As String
        Dim PostDataBytes As Byte()
        Dim HttpWebReqs As HttpWebRequest = CType(WebRequest.Create(GlobalVar.MCAURL), HttpWebRequest)
        HttpWebReqs.Method = "POST"

        ' The body is a single form field whose value is an XML document carrying the service id
        ' and the CIN.
        PostDataString = "ACTIONREQUEST=" + "<ACTIONREQUEST><ACCESSKEY>YOUR_ACCESS_KEY</ACCESSKEY><CAPTCHA-ID>YOUR_CAPTCHA_ID</CAPTCHA-ID><CAPTCHA-CODE>YOUR_CAPTCHA_CODE</CAPTCHA-CODE><SERVICEID>fetchcompdata</SERVICEID><PARAMETERS><CINNO>" + CIN + "</CINNO></PARAMETERS></ACTIONREQUEST>"
        PostDataBytes = Encoding.UTF8.GetBytes(PostDataString)

        HttpWebReqs.ContentType = "application/x-www-form-urlencoded"
        HttpWebReqs.UserAgent = "UserAgent: Brasatia XBRL Agent (XBRL Preparation Free version )"
        HttpWebReqs.Headers.Add(headerName, "")
        HttpWebReqs.Accept = "*/*"
        HttpWebReqs.Headers.Add("Accept-Language", "en-US")
        ' The body must be written and the stream closed before GetResponse is called, which
        ' completes the upload.
        Dim PostStreams As Stream = HttpWebReqs.GetRequestStream
        PostStreams.Write(PostDataBytes, 0, PostDataBytes.Length)
        PostStreams.Close()
        Try
            resp1 = HttpWebReqs.GetResponse()
            ' Only HTTP 200 is processed; GetResponse throws a WebException for error statuses,
            ' and the Catch below absorbs it.
            If CInt(CType(resp1, HttpWebResponse).StatusCode) = 200 Then 'ok
                ResponseStream1 = resp1.GetResponseStream
                sStreamReader1 = New StreamReader(ResponseStream1)
                sResponseData1 = sStreamReader1.ReadToEnd
                If sResponseData1 <> "" Then
                    objXMLdoc = New XmlDocument
                    ' Setting XmlResolver to Nothing stops LoadXml from resolving external DTDs or
                    ' entities referenced by the reply.
                    objXMLdoc.XmlResolver = Nothing
                    objXMLdoc.LoadXml(sResponseData1)
                    ' Each field takes the first matching element anywhere in the reply, or an
                    ' empty string when the element is absent. District, PAN and the capital
                    ' figures are not set by this path.
                    objComp.Company_Name = ReadXmlNodeText(objXMLdoc, "//COMPANY")
                    objComp.AddLine1 = ReadXmlNodeText(objXMLdoc, "//ADDLINE1")
                    objComp.AddLine2 = ReadXmlNodeText(objXMLdoc, "//ADDLINE2")
                    objComp.CIty = ReadXmlNodeText(objXMLdoc, "//CITY")
                    objComp.State = ReadXmlNodeText(objXMLdoc, "//STATE")
                    objComp.PinCode = ReadXmlNodeText(objXMLdoc, "//PINCODE")
                    objComp.Country = ReadXmlNodeText(objXMLdoc, "//COUNTRY")
                End If
            End If
        Catch exc As Exception
        End Try
        Return objComp
    End Function
    ''' <summary>
    ''' Evaluates the XPath over the whole document and returns the InnerText of the first hit, or
    ''' an empty string when nothing matches; e.g. //CITY on a reply with two CITY elements returns
    ''' the first one's text.
    ''' </summary>
    Private Function ReadXmlNodeText(ByVal xmltest As System.Xml.XmlDocument, ByVal lookingvalueNode As String) As String
        Dim str As String
        Dim xmlnode As System.Xml.XmlNodeList

        xmlnode = xmltest.SelectNodes(lookingvalueNode)
        If xmlnode.Count > 0 Then
            str = xmlnode(0).InnerText
        Else
            str = ""
        End If
        Return str
    End Function

    Private Sub OnUnusedClick(ByVal e As Object, ByVal f As EventArgs)
    End Sub

    Private Sub OnHoldingYesChanged(ByVal e As Object, ByVal f As EventArgs) Handles rbn_holdingyes.CheckedChanged
        Dim isChecked As Boolean = rbn_holdingyes.Checked
    End Sub

    Private Sub OnHoldingNoChanged(ByVal e As Object, ByVal f As EventArgs) Handles rbtn_holdingno.CheckedChanged
        Dim isChecked As Boolean = rbtn_holdingno.Checked
    End Sub


    Private Sub OnRpNoChanged(ByVal e As Object, ByVal f As EventArgs) Handles rbtn_RPno.CheckedChanged
        Dim isChecked As Boolean = rbtn_RPno.Checked
    End Sub

    Private Sub OnScNoChanged(ByVal e As Object, ByVal f As EventArgs) Handles rbtn_SCno.CheckedChanged
        Dim isChecked As Boolean = rbtn_SCno.Checked
    End Sub

    Private Sub OnScYesChanged(ByVal e As Object, ByVal f As EventArgs) Handles rbtn_SCyes.CheckedChanged
        Dim isChecked As Boolean = rbtn_SCyes.Checked
    End Sub

    Private Sub OnRpYesChanged(ByVal e As Object, ByVal f As EventArgs) Handles rbtn_RPyes.CheckedChanged
        Dim isChecked As Boolean = rbtn_RPyes.Checked
    End Sub

    Private Sub OnCountryChanged(ByVal e As Object, ByVal f As EventArgs) Handles cmb_country.SelectedIndexChanged
        ' Index 1 loads a fixed state list and locks the combo to it. Any other country clears
        ' both Items and ItemData and allows free text to be typed.
        If cmb_country.SelectedIndex = 1 Then
            LoadStates()
            cmb_state.DropDownStyle = ComboBoxStyle.DropDownList
        Else
            cmb_state.ItemData.Clear()
            cmb_state.Items.Clear()
            cmb_state.Text = ""
            cmb_state.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub


    ''' <summary>
    ''' Escape closes the form through FormCloser, the same path the save uses.
    ''' </summary>
    Private Sub OnKeyDownClose(ByVal e As Object, ByVal f As KeyEventArgs) Handles MyBase.KeyDown
        If f.KeyCode = Keys.Escape Then
            FormCloser.CloseFrm(Me)
        End If
    End Sub

    ''' <summary>
    ''' On leaving the display name, its text is copied into txt_Name only while txt_Name is empty,
    ''' so a name the user has typed is not overwritten.
    ''' </summary>
    Private Sub OnNameChanged(ByVal e As Object, ByVal f As EventArgs) Handles txt_displayname.Leave
        If CStr(txt_Name.Text) = "" Then
            txt_Name.Text = txt_displayname.Text
        End If
    End Sub
    Private Sub OnNatureOfReportChanged(ByVal e As Object, ByVal f As EventArgs) Handles cmb_NatureOfReport.SelectedIndexChanged

        ' Choosing Core only shows a prompt; the selection itself is left as it is.
        If CStr(cmb_NatureOfReport.SelectedValue) = "Core" Then
            Dim re = MessageBox.Show("Select Value of Nature of Report", "Nature Of Report", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Each click flips GroupBox8 between shown and hidden.
    ''' </summary>
    Private Sub OnToggleGroupBoxLink(ByVal e As Object, ByVal f As LinkLabelLinkClickedEventArgs)
        If GroupBox8.Visible Then
            GroupBox8.Visible = False
        Else
            GroupBox8.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Calls SessionState.GetCompanyData with the CIN and a Key= string built from XBRL.CDKey.
    ''' Fields are filled only when Success is True and ErrorMessage is empty; otherwise the
    ''' defaults remain. An exception is passed to ShowError, and the object is still returned,
    ''' possibly partly filled.
    ''' </summary>
    Private Function FetchCompanyMasterData() As Cls_ComPrefil
        Dim objComp As New Cls_ComPrefil
        Try
            Dim GenCapWS As CompanyLookup.LookupResult = SessionState.GetCompanyData(CStr(txt_CIN.Text), "Key=" & XBRL.CDKey)
            If GenCapWS.Success Then
                If GenCapWS.ErrorMessage = "" Then
                    objComp.Company_Name = CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.company))
                    objComp.Class_of_Company = CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.classOfCompany))

                    ' When normalised, state and country are compared against the literal Standard
                    ' Textboxes and, on a match, stored as that exact literal. The state
                    ' comparison normalises the literal with NormalizeKey, while the country
                    ' comparison uses it raw. Any other country is upper-cased.
                    If TextNormalizer.Normalize(CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.state))) = TextNormalizer.NormalizeKey("Standard Textboxes") Then
                        objComp.State = "Standard Textboxes"
                    Else
                        objComp.State = CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.state))
                    End If
                    objComp.CIty = CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.city))
                    objComp.District = CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.District))
                    ' The street address passes through AddressReplacement; AddLine2 and Pan are
                    ' set to empty strings.
                    objComp.AddLine1 = CStr(SessionState.AddressReplacement(TextConverter.Normalize(GenCapWS.Data2.companyData.streetAddress)))
                    objComp.AddLine2 = ""
                    If TextNormalizer.Normalize(CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.country))) = "Standard Textboxes" Then
                        objComp.Country = "Standard Textboxes"
                    Else
                        objComp.Country = UpperCaseConverter.ToUpper(CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.country)))
                    End If
                    objComp.Pan = ""
                    objComp.PinCode = CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.postalCode))
                    ' The capital strings are turned into integers with NumConvInt.
                    objComp.Authorised_Capital = TextNumberParser.NumConvInt(CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.authorisedCapital)))
                    objComp.Paid_up_Capital = TextNumberParser.NumConvInt(CStr(TextConverter.Normalize(GenCapWS.Data2.companyData.paidUpCapital)))
                End If

            End If
        Catch ex As Exception
            SessionState.ShowError("MCA - Error while filling company data from MCA  - " & GetExceptionDetails(ex))

        End Try
        Return objComp

    End Function

    ''' <summary>
    ''' Resolves the folder, or the current directory when it is null or empty, to a full path
    ''' ending in exactly one separator. It then resolves every entry against that path and throws
    ''' IOException on the first one outside it. The trailing separator stops C:\out2\a.txt from
    ''' passing a prefix test against C:\out\. The case-insensitive check extracts nothing, so it
    ''' must run before extraction.
    ''' </summary>
    Private Sub EnsureEntriesInsideFolder(ByVal archive As Ionic.Zip.ZipFile, ByVal folder As String)
        Dim baseFull As String = Path.GetFullPath(If(String.IsNullOrEmpty(folder), ".", folder)).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        For Each entry As Ionic.Zip.ZipEntry In archive
            Dim target As String = Path.GetFullPath(Path.Combine(baseFull, entry.FileName))
            If Not target.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) Then
                Throw New IOException("Archive entry outside the extraction folder: " & entry.FileName)
            End If
        Next
    End Sub

    Private Sub StartBackgroundLoad()
        ' The IsBusy test avoids the InvalidOperationException that RunWorkerAsync throws while
        ' the worker is still running.
        If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Waits 500 ms without blocking the UI thread, then starts the worker again, so each
    ''' completion it receives leads to another run about half a second later.
    ''' </summary>
    Private Async Sub OnWorkerCompleted(ByVal e As Object, ByVal f As RunWorkerCompletedEventArgs)
        Await Task.Delay(500)
        StartBackgroundLoad()
    End Sub
End Class
