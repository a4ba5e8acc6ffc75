' Looks up company, director, signatory and auditor details on public registry web pages and turns
' the returned HTML into the app's prefill objects. Lookups that need a captcha first call
' GetCapchaText or GetCapchaText_Member, which put a fresh CookieContainer in a shared field,
' download the captcha image and show it in a dialog so the user can type the answer. The form
' POST that follows attaches that same container, so the captcha call must always come first.
' Other lookups issue GET requests through ExecuteHttpRequest. Parsing starts from the node
' GetTR_WithBalue returns for a label text and then walks its child rows and cells by position or
' by label. The request, response, body and result fields are shared and overwritten by each call,
' so one instance serves one lookup at a time.
Imports System.Net
Imports HtmlAgilityPack
Imports App

Public Class CompanyPrefill
    ''' <summary>
    ''' Helper for the GET-based lookups. Each method that uses it creates a new instance before its
    ''' first request.
    ''' </summary>
    Dim httpRequest As ExecuteHttpRequest
    ''' <summary>
    ''' Result of the most recent company lookup. GetComDetails and GetComDetails_Old replace it at
    ''' their start, and GetComDirPrefil appends directors to the object it holds.
    ''' </summary>
    Dim comPrefil As Cls_ComPrefil

    ''' <summary>
    ''' Sent as the Host header on the company-page and captcha requests built in this class.
    ''' </summary>
    Dim strHost As String = "www.mca.gov.in"
    ''' <summary>
    ''' Sent as the User-Agent on every HttpWebRequest built here and passed to GetResponse in
    ''' GetComDetails_Old. The DIN-based lookups pass their own literal string instead.
    ''' </summary>
    Dim strUserAgent As String = "Mozilla/5.0 (Windows NT 6.3; Win64; x64; rv:72.0) Gecko/20100101 Firefox/72.0"
    Private cookies As System.Net.CookieContainer
    ''' <summary>
    ''' The last request built by any method. Every lookup reassigns it, so its value is only
    ''' meaningful inside the method that set it.
    ''' </summary>
    Dim req As HttpWebRequest
    Dim resp As HttpWebResponse
    ''' <summary>
    ''' Replaced by each captcha fetch. The POST that follows attaches the same container, so any
    ''' cookies set while the captcha was served go back with the typed answer.
    ''' </summary>
    Dim sslkeepAliveCookieJar As CookieContainer

    ''' <summary>
    ''' Scratch buffers for the outgoing form body and the decoded response page. Each POST-based
    ''' lookup overwrites them.
    ''' </summary>
    Dim postData As String
    Dim postBytes As Byte()
    Dim responseData As String

    ''' <summary>
    ''' Solves a captcha, POSTs the CIN to the company master-data page, and fills a new
    ''' Cls_ComPrefil by pairing label cells with the value cells that follow them. If the page
    ''' lacks the "City or Town" label, Exit Function runs before anything is assigned to the
    ''' function's return variable, so the caller gets Nothing rather than the empty comPrefil. Any
    ''' other exception is logged, and the object is returned with whatever fields were set before
    ''' it.
    ''' </summary>
    Public Function GetComDetails(ByVal CIN As String) As Cls_ComPrefil
        ' Created before the request is sent, so a later GetComDirPrefil on this instance appends
        ' to this object even when the lookup fails.
        comPrefil = New Cls_ComPrefil

        Dim Label_Name As String = String.Empty
        Dim StringValue As String = String.Empty
        Try
            ' Must run before the request below is built, because it creates the cookie container
            ' that this request attaches.
            Dim CapchaText = GetCapchaText("http://mca.gov.in/mcafoportal/viewCompanyMasterData.do")

            req = CType(WebRequest.Create("https://www.mca.gov.in/mcafoportal/viewCompanyMasterData.do"), HttpWebRequest)
            req.Host = strHost
            req.UserAgent = strUserAgent
            req.ContentType = "application/x-www-form-urlencoded"
            req.Referer = "http://mca.gov.in/mcafoportal/viewCompanyMasterData.do"
            ' The container GetCapchaText just filled. Without it the captcha answer would reach
            ' the server without the cookies issued with the image.
            req.CookieContainer = sslkeepAliveCookieJar
            req.Accept = "text/html, */*; q=0.01"
            req.AllowAutoRedirect = True
            req.Method = "POST"

            ' The CIN and captcha text are inserted as given, without URL encoding, so a value
            ' holding "&", "=" or "+" would change how the server reads the form fields.
            postData = "companyID=" + CIN + "&userEnteredCaptcha=" & CapchaText

            ' The body is written as UTF-8 bytes. Using disposes the stream even if Write throws,
            ' and the exception then goes to the outer Catch.
            Using newStream As System.IO.Stream = req.GetRequestStream()

                postBytes = System.Text.Encoding.UTF8.GetBytes(postData)
                newStream.Write(postBytes, 0, postBytes.Length)

                newStream.Close()
            End Using
            ' HttpWebRequest throws WebException for error status codes and network failures. The
            ' outer Catch logs that message together with the CIN.
            resp = CType(req.GetResponse(), HttpWebResponse)
            Dim validStream As System.IO.StreamReader
            ' Read as UTF-8, the page's charset. Non-breaking spaces then arrive as one character,
            ' and the "Â" stripping below is kept for any text that still carries it.
            validStream = New System.IO.StreamReader(resp.GetResponseStream, System.Text.Encoding.UTF8)
            responseData = validStream.ReadToEnd
            validStream.Close()
            Dim ss As New HtmlDocument()
            ' HtmlAgilityPack keeps whitespace and text between elements as child nodes, so the
            ' row and cell counts below include those nodes as well as the td and tr elements.
            ss.LoadHtml(responseData)
            Dim MytTable As HtmlNode

            Log("Get Company Prefill Data ")

            ' Used only as a test that a company page came back. Any page without this label is
            ' treated as "no data".
            Dim tdHeader1 As HtmlNode = GetTR_WithBalue(ss, "City or Town")
            If Not tdHeader1 Is Nothing Then
                ' The table that is walked is the node found for the address label, not the one
                ' found for "City or Town".
                MytTable = GetTR_WithBalue(ss, "Registered Office Address of the Company")
                Log("Company data found for CIN No. = " & CIN)
            Else
                Log("No data found for company Of CIN No. = " & CIN)
                Exit Function
            End If

            ' tempVar switches the role of each non-empty child node. True means the node is the
            ' value of the label held in StringValue, and False means it is read as a new label.
            ' Each row restarts in value mode, and StringValue carries over from the previous row.
            Dim tempVar As Boolean
            If MytTable IsNot Nothing Then

                ' Rows whose whole inner text is empty are skipped entirely, and tempVar is not
                ' reset for them.
                For iRow As Integer = 0 To CInt(CInt(MytTable.ChildNodes.Count) - 1)
                    ' String.Compare against the empty string, with ignoreCase set, acts only as a
                    ' non-empty test. Text made only of whitespace still counts as non-empty.
                    If [String].Compare(MytTable.ChildNodes(iRow).InnerText.ToCStr, "", True) <> 0 Then
                        tempVar = True

                        For CellLength As Integer = 0 To CInt(CInt(MytTable.ChildNodes(iRow).ChildNodes.Count) - 1)
                            If [String].Compare(MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr, "", True) <> 0 Then
                                If [String].Compare(MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr, "", True) <> 0 Then
                                    If tempVar Then
                                        ' The value cell's text is stored unchanged, apart from
                                        ' the "Â" removal some branches apply. Labels are matched
                                        ' exactly, including their leading space, so a label text
                                        ' that differs in any character is not stored.
                                        Dim CellValue As String = MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr

                                        If StringValue = " CORPORATE IDENTITY NUMBER" Then
                                            comPrefil.CIN = CellValue
                                        ElseIf StringValue = " BASIC DETAILS OF COMPANY" Then 'BASIC DETAILS OF COMPANY
                                            comPrefil.Company_Name = CellValue
                                        ElseIf StringValue = " ROC CODE" Then 'ROC CODE
                                            comPrefil.ROCCode = CellValue
                                        ElseIf StringValue = " REGISTRATION NUMBER" Then 'REGISTRATION NUMBER
                                            comPrefil.Registration_Number = CellValue
                                        ElseIf StringValue = " COMPANY CATEGORY" Then 'COMPANY CATEGORY
                                            comPrefil.Company_Category = CellValue
                                        ElseIf StringValue = " COMPANY SUBCATEGORY" Then 'COMPANY SUBCATEGORY
                                            comPrefil.Company_SubCategory = CellValue
                                        ElseIf StringValue = " CLASS OF COMPANY" Then 'CLASS OF COMPANY
                                            comPrefil.Class_of_Company = CellValue
                                        ElseIf StringValue = " AUTHORISED CAPITAL (Rs)" Then 'AUTHORISED CAPITAL (Rs)
                                            ' If ToDecimal, ToInt or ToDate throws on the cell
                                            ' text, the outer Catch ends the whole parse. The
                                            ' fields already set stay, and the rest stay empty.
                                            comPrefil.Authorised_Capital = CellValue.ToDecimal
                                        ElseIf StringValue = " PAIDUP CAPITAL (Rs)" Then 'PAIDUP CAPITAL (Rs)
                                            comPrefil.Paid_up_Capital = CellValue.ToDecimal
                                        ElseIf StringValue = " NUMBER OF MEMBERS (APPLICABLE IN CASE OF NBFC(non-govt) ETC. AND COMPANY NOT HAVING SHARE CAPITAL)" Then ' NUMBER OF MEMBERS (APPLICABLE IN CASE OF NBFC(non-govt) ETC. AND COMPANY NOT HAVING SHARE CAPITAL)
                                            comPrefil.Number_of_Members = CellValue.ToInt
                                        ElseIf StringValue = " DATE OF INCORPORATION" Then 'DATE OF INCORPORATION
                                            ' Only "Â" is removed; a non-breaking space still
                                            ' stays in the value handed to ToDate.
                                            If CellValue.Contains("Â") Then
                                                CellValue = CellValue.Replace("Â", "")
                                            End If
                                            comPrefil.Date_of_Incorporation = CellValue.ToDate
                                        ElseIf StringValue = " Registered Office Address of the Company" Then 'Registered Office Address of the Company
                                            comPrefil.Registered_Address = CellValue
                                        ElseIf StringValue = " Email Id of the Company" Then 'Email Id of the Company
                                            comPrefil.Email_Id = CellValue
                                        ElseIf StringValue = " WHETHER LISTED OR NOT" Then ' WHETHER LISTED OR NOT
                                            If CellValue.Contains("Â") Then
                                                CellValue = CellValue.Replace("Â", "")
                                            End If
                                            comPrefil.Whether_Listed_or_not = CellValue
                                        ElseIf StringValue = " DATE OF LAST AGM" Then ' DATE OF LAST AGM
                                            If CellValue.Contains("Â") Then
                                                CellValue = CellValue.Replace("Â", "")
                                            End If
                                            comPrefil.Date_of_last_AGM = CellValue.ToDate
                                        ElseIf StringValue = " DATE OF LATEST BALANCE SHEET" Then ' DATE OF LATEST BALANCE SHEET
                                            comPrefil.Date_of_Balance_Sheet = CellValue.ToDate
                                        ElseIf StringValue = " COMPANY STATUS" Then ' COMPANY STATUS
                                            comPrefil.Company_Status = CellValue
                                        End If
                                        ' A value has been consumed, so the next non-empty node is
                                        ' read as a label.
                                        tempVar = False
                                    Else
                                        tempVar = False
                                        ' The label text is kept in StringValue. The value that
                                        ' follows it may come later in the same row, or be taken
                                        ' from the first node of the next row.
                                        StringValue = MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr
                                        If StringValue.Contains("Â") Then
                                            StringValue = StringValue.Replace("Â", "")
                                        End If
                                        ' The address label is handled at once from the label
                                        ' cell, not through the pending-value path. Any exception
                                        ' in this slicing is swallowed and the lookup goes on.
                                        If StringValue.Contains(" Registered Office Address of the Company") Then
                                            Try
                                            ' Slices the address out of the label text at "</br>"
                                            ' markers, working from the end: Country first, then
                                            ' PinCode, then State, and finally City and the street
                                            ' lines. Each step keeps the string ahead of the
                                            ' marker for the next step.
                                            Dim td_Address As String = StringValue.Substring(3, CellLength)
                                            comPrefil.Registered_Address = td_Address
                                            Dim Add1 As String = td_Address
                                            comPrefil.Country = Add1.Substring(Add1.IndexOf("</br>"), (Add1.Length) - Add1.IndexOf("</br>"))
                                            Add1 = Add1.Substring(3, Add1.IndexOf("</br>"))
                                            comPrefil.PinCode = Add1.Substring(Add1.IndexOf("</br>"), (Add1.Length) - Add1.IndexOf("</br>"))
                                            Add1 = Add1.Substring(3, Add1.IndexOf("</br>"))
                                            comPrefil.State = Add1.Substring(Add1.IndexOf("</br>"), (Add1.Length) - Add1.IndexOf("</br>"))
                                            Add1 = Add1.Substring(3, Add1.IndexOf("</br>"))
                                            If Add1.Contains("</br>") = True Then
                                                comPrefil.CIty = Add1.Substring(Add1.IndexOf("</br>") + 5, (Add1.Length) - (Add1.IndexOf("</br>") + 6))
                                                Add1 = Add1.Substring(3, Add1.IndexOf("</br>"))
                                                Dim word() As String = Add1.Split(ControlChars.Lf)
                                                ' cn is half the number of street pieces, rounded
                                                ' down, taken from the text of the Double. With 4
                                                ' pieces, n is 2, so cn is 2: AddLine1 gets pieces 0
                                                ' and 1, and AddLine2 gets pieces 2 and 3. With 5
                                                ' pieces, n is 2.5, so cn is 2 and 2*2 is not 5:
                                                ' AddLine1 gets pieces 0 to 2, and AddLine2 gets
                                                ' pieces 3 and 4.
                                                Dim n As Double = word.Length / 2
                                                Dim cn As Int32
                                                If n.ToString.Contains(".") Then
                                                    cn = n.ToString.Substring(0, n.ToString.IndexOf(".")).ToInt
                                                Else
                                                    cn = n.ToString.ToInt
                                                End If
                                                If cn * 2 = word.Length Then
                                                    For count As Integer = 0 To CInt(CInt(cn) - 1)
                                                        ' Every piece is prefixed with a comma, so each
                                                        ' built line starts with "," (for example ",X,Y").
                                                        comPrefil.AddLine1 &= "," & word(count).ToCStr
                                                    Next
                                                    For count As Integer = CInt(cn) To CInt(CInt(word.Length) - 1)
                                                        comPrefil.AddLine2 &= "," & word(count).ToCStr
                                                    Next
                                                Else
                                                    For count As Integer = 0 To CInt(cn)
                                                        comPrefil.AddLine1 &= "," & word(count).ToCStr
                                                    Next
                                                    For count As Integer = CInt(cn) + 1 To CInt(CInt(word.Length) - 1)
                                                        comPrefil.AddLine2 &= "," & word(count).ToCStr
                                                    Next
                                                End If
                                            Else
                                                ' With no further marker, the remaining text becomes
                                                ' AddLine1 as a whole, and AddLine2 is left as it
                                                ' was.
                                                comPrefil.AddLine1 = Add1.ToCStr
                                            End If
                                            If comPrefil.AddLine1.Chars(0).ToString.Contains("</br>") Then
                                                comPrefil.AddLine1 = comPrefil.AddLine1.Substring(3, comPrefil.AddLine1.Length)
                                            End If
                                            If comPrefil.AddLine2.Chars(0).ToString.Contains("</br>") Then
                                                comPrefil.AddLine2 = comPrefil.AddLine2.Substring(3, comPrefil.AddLine2.Length)
                                            End If
                                            Catch ex As Exception
                                            End Try
                                        ElseIf [String].Compare(StringValue, "", True) <> 0 Then
                                            ' A non-empty, non-address label switches to value
                                            ' mode, so the next non-empty node is stored under
                                            ' this label.
                                            tempVar = True
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' Every exception in the lookup, including network errors, captcha failures reported
            ' by the server and conversion errors, ends up in this single log line.
            Log("" & ex.Message & " for Company Of CIN No. = " & CIN)
        End Try
        ' Returns the object filled so far. It is never Nothing on this path, even when no fields
        ' matched.
        Return comPrefil
    End Function

    ''' <summary>
    ''' Fetches the company page with a plain GET and no captcha, then parses it with the same
    ''' label/value alternation as GetComDetails, keeping the current label in Label_Name. It walks
    ''' the node found for "City or Town" directly. When that node is absent, it returns an empty
    ''' Cls_ComPrefil rather than Nothing. Errors are not logged: the message is stored only in a
    ''' local variable, and the partly filled object is returned.
    ''' </summary>
    Public Function GetComDetails_Old(ByVal CIN As String) As Cls_ComPrefil
        comPrefil = New Cls_ComPrefil

        Dim Label_Name As String = String.Empty
        Dim responseString As String = String.Empty
        Try
            httpRequest = New ExecuteHttpRequest
            ' The CIN is appended to the query string in the last argument without encoding.
            responseString = httpRequest.GetResponse("https://www.mca.gov.in/mcafoportal/viewCompanyMasterData.do", strUserAgent, False, "", "companyLLPMasterData.do?companyID=" & CIN)
            Dim ss As New HtmlAgilityPack.HtmlDocument
            ss.LoadHtml(responseString)
            Dim MytTable As HtmlNode = GetTR_WithBalue(ss, "City or Town")

            If Not MytTable Is Nothing Then
                For iRow As Integer = 0 To CInt(CInt(MytTable.ChildNodes.Count) - 1)
                    If [String].Compare(MytTable.ChildNodes(iRow).InnerText.ToCStr, "", True) <> 0 Then
                        ' Unlike GetComDetails, tempVar is a fresh local in each row. The label in
                        ' Label_Name still carries over between rows, because it is declared
                        ' outside the loops.
                        Dim tempVar As Boolean = True

                        For CellLength As Integer = 0 To CInt(CInt(MytTable.ChildNodes(iRow).ChildNodes.Count) - 1)
                            If [String].Compare(MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr, "", True) <> 0 Then
                                If [String].Compare(MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr, "", True) <> 0 Then
                                    If tempVar = True Then
                                        Dim CellValue As String = MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr

                                        ' Labels are compared exactly, including the leading
                                        ' space, using the same set as GetComDetails. An unmatched
                                        ' label discards its value.
                                        If Label_Name = " CORPORATE IDENTITY NUMBER" Then
                                            comPrefil.CIN = CellValue
                                        ElseIf Label_Name = " BASIC DETAILS OF COMPANY" Then 'BASIC DETAILS OF COMPANY
                                            comPrefil.Company_Name = CellValue
                                        ElseIf Label_Name = " ROC CODE" Then 'ROC CODE
                                            comPrefil.ROCCode = CellValue
                                        ElseIf Label_Name = " REGISTRATION NUMBER" Then 'REGISTRATION NUMBER
                                            comPrefil.Registration_Number = CellValue
                                        ElseIf Label_Name = " COMPANY CATEGORY" Then 'COMPANY CATEGORY
                                            comPrefil.Company_Category = CellValue
                                        ElseIf Label_Name = " COMPANY SUBCATEGORY" Then 'COMPANY SUBCATEGORY
                                            comPrefil.Company_SubCategory = CellValue
                                        ElseIf Label_Name = " CLASS OF COMPANY" Then 'CLASS OF COMPANY
                                            comPrefil.Class_of_Company = CellValue
                                        ElseIf Label_Name = " AUTHORISED CAPITAL (Rs)" Then 'AUTHORISED CAPITAL (Rs)
                                            comPrefil.Authorised_Capital = CellValue.ToDecimal
                                        ElseIf Label_Name = " PAIDUP CAPITAL (Rs)" Then 'PAIDUP CAPITAL (Rs)
                                            comPrefil.Paid_up_Capital = CellValue.ToDecimal
                                        ElseIf Label_Name = " NUMBER OF MEMBERS (APPLICABLE IN CASE OF NBFC(non-govt) ETC. AND COMPANY NOT HAVING SHARE CAPITAL)" Then ' NUMBER OF MEMBERS (APPLICABLE IN CASE OF NBFC(non-govt) ETC. AND COMPANY NOT HAVING SHARE CAPITAL)
                                            comPrefil.Number_of_Members = CellValue.ToInt
                                        ElseIf Label_Name = " DATE OF INCORPORATION" Then 'DATE OF INCORPORATION
                                            If CellValue.Contains("Â") Then
                                                CellValue = CellValue.Replace("Â", "")
                                            End If
                                            comPrefil.Date_of_Incorporation = CellValue.ToDate
                                        ElseIf Label_Name = " Registered Office Address of the Company" Then 'Registered Office Address of the Company
                                            comPrefil.Registered_Address = CellValue
                                        ElseIf Label_Name = " Email Id of the Company" Then 'Email Id of the Company
                                            comPrefil.Email_Id = CellValue
                                        ElseIf Label_Name = " WHETHER LISTED OR NOT" Then ' WHETHER LISTED OR NOT
                                            If CellValue.Contains("Â") Then
                                                CellValue = CellValue.Replace("Â", "")
                                            End If
                                            comPrefil.Whether_Listed_or_not = CellValue
                                        ElseIf Label_Name = " DATE OF LAST AGM" Then ' DATE OF LAST AGM
                                            If CellValue.Contains("Â") Then
                                                CellValue = CellValue.Replace("Â", "")
                                            End If
                                            comPrefil.Date_of_last_AGM = CellValue.ToDate
                                        ElseIf Label_Name = " DATE OF LATEST BALANCE SHEET" Then ' DATE OF LATEST BALANCE SHEET
                                            comPrefil.Date_of_Balance_Sheet = CellValue.ToDate
                                        ElseIf Label_Name = " COMPANY STATUS" Then ' COMPANY STATUS
                                            comPrefil.Company_Status = CellValue
                                        End If
                                        tempVar = False
                                    Else
                                        tempVar = False
                                        ' Label text is stored with any "Â" removed, the same as
                                        ' in GetComDetails.
                                        Label_Name = MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr
                                        If Label_Name.Contains("Â") Then
                                            Label_Name = Label_Name.Replace("Â", "")
                                        End If
                                        If Label_Name.Contains(" Registered Office Address of the Company") Then
                                            Try
                                            Dim td_Address As String = Label_Name.Substring(3, CellLength)
                                            comPrefil.Registered_Address = td_Address
                                            Dim Add1 As String = td_Address
                                            comPrefil.Country = Add1.Substring(Add1.IndexOf("</br>"), (Add1.Length) - Add1.IndexOf("</br>"))
                                            Add1 = Add1.Substring(3, Add1.IndexOf("</br>"))
                                            comPrefil.PinCode = Add1.Substring(Add1.IndexOf("</br>"), (Add1.Length) - Add1.IndexOf("</br>"))
                                            Add1 = Add1.Substring(3, Add1.IndexOf("</br>"))
                                            comPrefil.State = Add1.Substring(Add1.IndexOf("</br>"), (Add1.Length) - Add1.IndexOf("</br>"))
                                            Add1 = Add1.Substring(3, Add1.IndexOf("</br>"))
                                            If Add1.Contains("</br>") = True Then
                                                comPrefil.CIty = Add1.Substring(Add1.IndexOf("</br>") + 5, (Add1.Length) - (Add1.IndexOf("</br>") + 6))
                                                Add1 = Add1.Substring(3, Add1.IndexOf("</br>"))
                                                Dim word() As String = Add1.Split(ControlChars.Lf)
                                                Dim n As Double = word.Length / 2
                                                Dim cn As Int32
                                                If n.ToString.Contains(".") Then
                                                    cn = n.ToString.Substring(0, n.ToString.IndexOf(".")).ToInt
                                                Else
                                                    cn = n.ToString.ToInt
                                                End If
                                                If cn * 2 = word.Length Then
                                                    For count As Integer = 0 To CInt(CInt(cn) - 1)
                                                        comPrefil.AddLine1 &= "," & word(count).ToCStr
                                                    Next
                                                    For count As Integer = CInt(cn) To CInt(CInt(word.Length) - 1)
                                                        comPrefil.AddLine2 &= "," & word(count).ToCStr
                                                    Next
                                                Else
                                                    For count As Integer = 0 To CInt(cn)
                                                        comPrefil.AddLine1 &= "," & word(count).ToCStr
                                                    Next
                                                    For count As Integer = CInt(cn) + 1 To CInt(CInt(word.Length) - 1)
                                                        comPrefil.AddLine2 &= "," & word(count).ToCStr
                                                    Next
                                                End If
                                            Else
                                                comPrefil.AddLine1 = Add1.ToCStr
                                            End If
                                            If comPrefil.AddLine1.Chars(0).ToString.Contains("</br>") Then
                                                comPrefil.AddLine1 = comPrefil.AddLine1.Substring(3, comPrefil.AddLine1.Length)
                                            End If
                                            If comPrefil.AddLine2.Chars(0).ToString.Contains("</br>") Then
                                                comPrefil.AddLine2 = comPrefil.AddLine2.Substring(3, comPrefil.AddLine2.Length)
                                            End If
                                            Catch ex As Exception
                                            End Try
                                        ElseIf [String].Compare(Label_Name, "", True) <> 0 Then
                                            ' A non-empty label that is not the address label
                                            ' makes the next non-empty node its value.
                                            tempVar = True
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' The message goes only into a local variable that is not read afterwards, so callers
            ' cannot tell a failure from a page with no matching fields.
            responseString = ex.Message
        End Try
        Return comPrefil
    End Function

    ''' <summary>
    ''' Downloads a captcha image into a new cookie container, shows it modally in frm_Captcha_New,
    ''' and returns what the user typed. The dialog's result is not checked, so the text is read
    ''' whichever way the dialog was closed. Each call discards the previous cookie container, so
    ''' only the session of the latest captcha goes with the next POST.
    ''' </summary>
    Public Function GetCapchaText(Optional refererurl As String = "http://mca.gov.in/mcafoportal/viewCompanyMasterData.do") As String
        Dim CapchaText As String = String.Empty
        Dim responsestream As IO.Stream = Nothing
        Try
            ' Must be created before the request is sent so the container can receive the cookies
            ' set with the image. GetComDetails and GetSignatoryByCINPrefil then reuse this field.
            sslkeepAliveCookieJar = New CookieContainer()
            req = CType(WebRequest.Create("https://www.mca.gov.in/mcafoportal/captcha.do"), HttpWebRequest)
            req.Host = strHost
            req.UserAgent = strUserAgent
            req.ContentType = "image/png"
            ' The referer defaults to the company master-data page. Callers pass a different page
            ' when the captcha is for another form.
            req.Referer = refererurl
            req.CookieContainer = sslkeepAliveCookieJar
            resp = CType(req.GetResponse(), HttpWebResponse)

            responsestream = resp.GetResponseStream
            If responsestream IsNot Nothing Then
                ' GDI+ keeps reading from the stream an image was created from. The stream is
                ' therefore closed in Finally, only after the dialog has returned.
                Dim Image As Image = System.Drawing.Image.FromStream(responsestream)
                Dim ObjfmtResponce As New frm_Captcha_New

                ObjfmtResponce.SendOption(Image)
                Dim result As DialogResult = ObjfmtResponce.ShowDialog()

                ' ToCStr is applied to the dialog's text property before it is returned.
                CapchaText = ObjfmtResponce.CaptchaText.ToCStr
            End If
        Catch ex As Exception
            ' On failure an empty answer is returned.
            CapchaText = String.Empty
        Finally
            ' Runs on success and on failure. When the request failed before a stream was
            ' obtained, the stream is still Nothing and nothing is closed.
            If responsestream IsNot Nothing Then responsestream.Close()
        End Try
        Return CapchaText
    End Function


    ''' <summary>
    ''' Works the same way as GetCapchaText but fetches the image from the member-search site. The
    ''' Host header comes from the request URI, and the referer defaults to the captcha address
    ''' itself. It also replaces sslkeepAliveCookieJar, which GetAuditorNameByMembershipNo then
    ''' attaches to its POST.
    ''' </summary>
    Public Function GetCapchaText_Member(Optional refererurl As String = "https://www.icai.org/captcha.php") As String
        Dim CapchaText As String = String.Empty
        Dim responsestream As IO.Stream = Nothing
        Try
            sslkeepAliveCookieJar = New CookieContainer()
            req = CType(WebRequest.Create("https://www.icai.org/captcha.php"), HttpWebRequest)
            req.Host = req.RequestUri.Host
            req.UserAgent = strUserAgent
            req.ContentType = "image/png"
            req.Referer = refererurl
            req.CookieContainer = sslkeepAliveCookieJar
            resp = CType(req.GetResponse(), HttpWebResponse)

            responsestream = resp.GetResponseStream
            If responsestream IsNot Nothing Then
                Dim Image As Image = System.Drawing.Image.FromStream(responsestream)
                Dim ObjfmtResponce As New frm_Captcha_New

                ObjfmtResponce.SendOption(Image)
                Dim result As DialogResult = ObjfmtResponce.ShowDialog()

                CapchaText = ObjfmtResponce.CaptchaText.ToCStr
            End If
        Catch ex As Exception
            ' Any failure, whether network, image decoding or dialog, gives an empty answer, which
            ' the caller sends as the captcha text.
            CapchaText = String.Empty
        Finally
            If responsestream IsNot Nothing Then responsestream.Close()
        End Try
        Return CapchaText
    End Function

    ''' <summary>
    ''' Returns the first node of the XPath result, converted by CommonFun.toString, or the empty
    ''' string when the list is empty. Any matches after the first are ignored.
    ''' </summary>
    Private Function GetTagValue_xml(ByVal e As System.Xml.XmlDocument, ByVal FieldName As String) As String
        Dim Ci As System.Xml.XmlNodeList = XmlDataExtractor.GetValueByXpath(e, FieldName)
        If Ci.Count > 0 Then
            Return CommonFun.toString(Ci.Item(0))
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Parses director rows from HTML the caller already fetched and appends one Cls_ComDirPrefil
    ''' per complete row to comPrefil.obj_ComDirPrefil. It relies on comPrefil having been set by an
    ''' earlier GetComDetails or GetComDetails_Old call on the same instance. The function never
    ''' assigns a return value, so it returns Nothing. Its effect is the list it fills.
    ''' </summary>
    Public Function GetComDirPrefil(strResponse As String) As Cls_ComDirPrefil
        Dim ccc As New HtmlDocument()
        ccc.LoadHtml(strResponse)
        ' The table is found by its "Appointment End Date" header. Without that header, nothing is
        ' added.
        Dim MytTable As HtmlNode = GetTR_WithBalue(ccc, "Appointment End Date")
        If Not MytTable Is Nothing Then

            For iRow As Integer = 0 To CInt(CInt(MytTable.ChildNodes.Count) - 1)
                If [String].Compare(MytTable.ChildNodes(iRow).InnerText.ToCStr, "", True) <> 0 Then

                    ' table header report name 
                    If Not MytTable.ChildNodes(iRow).InnerText.ToCStr.Contains(" DIN of Current Director(s) of the Company ") Then
                        ' Counts non-empty cells in the row. Positions 0 to 3 map to DIN/PAN,
                        ' name, begin date and end date.
                        Dim headerColCount As Integer = 0
                        Dim Director As Cls_ComDirPrefil = New Cls_ComDirPrefil()
                        For CellLength As Integer = 0 To CInt(CInt(MytTable.ChildNodes(iRow).ChildNodes.Count) - 1)
                            Dim CellValue As String = MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr
                            If [String].Compare(CellValue, "", True) <> 0 Then
                                If headerColCount = 0 Then
                                    Director.DIN_PAN = CellValue
                                ElseIf headerColCount = 1 Then
                                    Director.Name = CellValue
                                ElseIf headerColCount = 2 Then
                                    Try
                                        ' A begin date that fails to convert leaves Begin_date at
                                        ' whatever default Cls_ComDirPrefil gives it. Only
                                        ' End_date is reset to Nothing on failure.
                                        Director.Begin_date = CellValue.ToDate
                                    Catch ex As Exception
                                    End Try
                                ElseIf headerColCount = 3 Then
                                    Try
                                        Director.End_date = CellValue.ToDate
                                    Catch ex As Exception
                                        Director.End_date = Nothing
                                    End Try
                                    ' Setting the counter to 4 before the increment below leaves
                                    ' it at 5. No branch matches 5 or more, so any extra cells in
                                    ' the row are ignored and the director is added exactly once.
                                    ' A row with fewer than four non-empty cells is never added.
                                    headerColCount = 4
                                    ' here add value in list 
                                    comPrefil.obj_ComDirPrefil.Add(Director)
                                End If
                                ' Only non-empty cells advance the position, so empty cells
                                ' between columns do not shift the mapping.
                                headerColCount += 1
                            End If
                        Next

                    End If
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Solves a captcha from the member-search site, POSTs the membership number, and pulls the
    ''' member's name from the results table. When no table comes back, the user may retry with a
    ''' new captcha, unless silent mode is on. Returns an empty string when nothing is found, when
    ''' the user declines, or when an exception occurs.
    ''' </summary>
    Public Function GetAuditorNameByMembershipNo(memno As String) As String
        Dim Label_Name As String = String.Empty
        Dim ResponceString As String = String.Empty
        Dim AuditorName As String = String.Empty
        httpRequest = New ExecuteHttpRequest
        Try
' Target of the retry jump. Each pass fetches a new captcha, which also replaces the cookie
' container, and rebuilds the request from scratch.
ReEnter:
            ' The referer passed here replaces the default captcha address in
            ' GetCapchaText_Member's request.
            Dim CapchaText = GetCapchaText_Member("https://www.mca.gov.in/mcafoportal/viewDirector.do")

            req = CType(WebRequest.Create("https://www.mca.gov.in/mcafoportal/membershipSearch.do"), HttpWebRequest)
            req.Host = "www.mca.gov.in"
            req.UserAgent = strUserAgent
            req.ContentType = "application/x-www-form-urlencoded"
            req.Referer = "https://www.mca.gov.in/mcafoportal/membershipSearch.do"
            req.CookieContainer = sslkeepAliveCookieJar
            req.Accept = "text/html, */*; q=0.01"
            req.AllowAutoRedirect = True
            ' Setting Expect100Continue on the ServicePoint affects every request that shares that
            ' ServicePoint, not only this one.
            req.ServicePoint.Expect100Continue = True
            req.Method = "POST"

            ' The membership number and captcha text are concatenated without URL encoding, as in
            ' the other form posts. The op field is sent as the literal text shown.
            postData = "memno=" + memno & "&captcha_new=" + CapchaText + "&op=Search>>"

            Using newStream As System.IO.Stream = req.GetRequestStream()

                postBytes = System.Text.Encoding.UTF8.GetBytes(postData)
                newStream.Write(postBytes, 0, postBytes.Length)

                newStream.Close()
            End Using
            resp = CType(req.GetResponse(), HttpWebResponse)
            Dim validStream As System.IO.StreamReader
            validStream = New System.IO.StreamReader(resp.GetResponseStream, System.Text.Encoding.UTF8)
            responseData = validStream.ReadToEnd
            validStream.Close()
            Dim ss As New HtmlDocument()
            ss.LoadHtml(responseData)
            Dim MytTable As HtmlNode

            ' The presence of a "Membership Number" node is what separates a results page from a
            ' rejected one. A missing node leads to the retry prompt below.
            MytTable = GetTR_WithBalue(ss, "Membership Number")
            If Not MytTable Is Nothing Then
                For iRow As Integer = 0 To CInt(CInt(MytTable.ChildNodes.Count) - 1)
                    If [String].Compare(MytTable.ChildNodes(iRow).InnerText.ToCStr, "", True) <> 0 Then

                        ' Only rows whose HTML mentions "Membership Number" are searched for the
                        ' name cell.
                        If MytTable.ChildNodes(iRow).InnerHtml.ToCStr.Contains("Membership Number") Then

                            For CellLength As Integer = 0 To CInt(CInt(MytTable.ChildNodes(iRow).ChildNodes.Count) - 1)

                                Dim CellValue As String = MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr
                                ' Both sides go through ClsStringExtension.ToLower, so this test
                                ' ignores case. The Split below is case-sensitive, though, and may
                                ' not find the phrase the test just matched.
                                If ClsStringExtension.ToLower(CellValue.ToCStr).Contains(ClsStringExtension.ToLower("Name of the member")) Then

                                    Dim TextMember_Name As String = CellValue.ToCStr
                                    Dim strings(0) As String
                                    strings(0) = "Name of the member"
                                    ' The name is the text after the phrase. For "Row Name of the
                                    ' member Alpha", Split gives "Row " and " Alpha", and
                                    ' names(1).Trim is "Alpha". If the phrase opens the cell,
                                    ' RemoveEmptyEntries leaves a single piece and no name is
                                    ' taken.
                                    Dim names() As String = TextMember_Name.Split(strings, StringSplitOptions.RemoveEmptyEntries)

                                    If names.Length > 1 Then
                                        AuditorName = names(1).Trim
                                        ' Leaves only the cell loop. The row loop continues, so a
                                        ' later matching row would overwrite AuditorName.
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                ' Skips the retry block and the reset of AppSettings.IsSilentMode. Once a table is
                ' found, there is no retry even if no name was extracted, and the silent-mode flag
                ' stays as it was.
                Exit Try
            End If
            ' Reached only when no result table came back. Outside silent mode a new captcha is
            ' requested if the user agrees; in silent mode no retry is made.
            If Not AppSettings.IsSilentMode Then
                Dim str As DialogResult = Msg.MsgBoxQuestion("Invalid Capcha !!" & vbNewLine & "Retry ?", "Retry")
                If str = DialogResult.Yes Then GoTo ReEnter
            End If
            ' Silent mode applies to a single call. It is cleared here and in the Catch.
            AppSettings.IsSilentMode = False
        Catch ex As Exception
            AppSettings.IsSilentMode = False
        End Try
        Return AuditorName
    End Function

    ''' <summary>
    ''' Solves a captcha, POSTs the CIN to the director list page, and returns one
    ''' Cls_SignatoriesPrefil per data row. A wait form is shown while the request and parse run.
    ''' For a 7-character identifier, the record is completed by GetSignatoryByDINPrefil, which
    ''' issues its own requests. For a 10-character identifier, it is filled from the row itself.
    ''' Any other length gives a record with no fields set. On an exception, the list built so far
    ''' is returned.
    ''' </summary>
    Public Function GetSignatoryByCINPrefil(ByVal CIN As String) As List(Of Cls_SignatoriesPrefil)
        Dim Label_Name As String = String.Empty
        Dim StringValue As String = String.Empty
        httpRequest = New ExecuteHttpRequest
        Dim lst As List(Of Cls_SignatoriesPrefil) = New List(Of Cls_SignatoriesPrefil)()
        Dim obj As frm_wait = Nothing
        Try
            ' The captcha must be solved before the wait form is shown and before the request
            ' below attaches the cookie container it creates.
            Dim CapchaText = GetCapchaText("https://www.mca.gov.in/mcafoportal/viewDirector.do")
            obj = New frm_wait
            ExecuteCommand.BringToFont(obj)
            req = CType(WebRequest.Create("https://www.mca.gov.in/mcafoportal/showDirectorMasterData.do"), HttpWebRequest)
            req.Host = "www.mca.gov.in"
            req.UserAgent = strUserAgent
            req.ContentType = "application/x-www-form-urlencoded"
            req.Referer = "https://www.mca.gov.in/mcafoportal/viewCompanyMasterData.do"
            req.CookieContainer = sslkeepAliveCookieJar
            req.Accept = "text/html, */*; q=0.01"
            req.AllowAutoRedirect = True
            req.ServicePoint.Expect100Continue = True
            req.Method = "POST"

            postData = "companyID=" + CIN & "&userEnteredCaptcha=" + CapchaText + "&displayCaptcha=false"

            Using newStream As System.IO.Stream = req.GetRequestStream()

                postBytes = System.Text.Encoding.UTF8.GetBytes(postData)
                newStream.Write(postBytes, 0, postBytes.Length)

                newStream.Close()
            End Using
            resp = CType(req.GetResponse(), HttpWebResponse)
            Dim validStream As System.IO.StreamReader
            validStream = New System.IO.StreamReader(resp.GetResponseStream, System.Text.Encoding.UTF8)
            responseData = validStream.ReadToEnd
            validStream.Close()
            Dim ss As New HtmlDocument()
            ss.LoadHtml(responseData)
            Dim MytTable As HtmlNode

            ' The table is found by the "Name" header text. If the node is absent, the CIN is
            ' treated as invalid and the user is told through a message box.
            MytTable = GetTR_WithBalue(ss, "Name")
            If Not MytTable Is Nothing Then

                For iRow As Integer = 0 To CInt(CInt(MytTable.ChildNodes.Count) - 1)
                    If [String].Compare(MytTable.ChildNodes(iRow).InnerText.ToCStr, "", True) <> 0 Then

                        ' table header report name 
                        If Not MytTable.ChildNodes(iRow).InnerText.ToCStr.Contains(" DIN/PAN Details of all the Directors of the Company ") Then
                            Dim headerColCount As Integer = 0
                            Dim Director As Cls_SignatoriesPrefil = New Cls_SignatoriesPrefil()
                            For CellLength As Integer = 0 To CInt(CInt(MytTable.ChildNodes(iRow).ChildNodes.Count) - 1)
                                Dim CellValue As String = MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr
                                ' Read from child position 2 on every pass of the cell loop. A row
                                ' with fewer than three child nodes throws here, and the outer
                                ' Catch ends the whole lookup.
                                Dim Designation As String = MytTable.ChildNodes(iRow).ChildNodes(2).InnerText.ToCStr
                                If Designation.ToLower = "Director".ToLower Then
                                    Designation = "Director"
                                End If
                                CellValue = CellValue.ToCStr
                                ' Only the first non-empty cell is interpreted, because only
                                ' headerColCount 0 has a branch. Later cells just advance the
                                ' counter.
                                If [String].Compare(CellValue, "", True) <> 0 Then

                                    If headerColCount = 0 Then
                                        ' The identifier's length alone chooses the branch: 7
                                        ' characters for DIN and 10 for PAN.
                                        If CellValue.Length = 7 Then
                                            Director.DIN_DPIN_PAN = CellValue 'DIN
                                            ' Issues up to three further requests per director. If
                                            ' that lookup returns Nothing, the record keeps only its
                                            ' DIN.
                                            Dim CompDir As Cls_SignatoriesPrefil = GetSignatoryByDINPrefil(CellValue)
                                            If CompDir IsNot Nothing Then
                                            Director.First_Name = CompDir.First_Name
                                            Director.Middle_Name = CompDir.Middle_Name
                                            Director.Last_Name = CompDir.Last_Name
                                            Director.AddLine1 = CompDir.AddLine1
                                            Director.AddLine2 = CompDir.AddLine2
                                            Director.CIty = CompDir.CIty
                                            ' In the DIN branch, the designation comes from child
                                            ' position 2 of this row, normalised to "Director"
                                            ' when it matches in any case. The other fields come
                                            ' from the DIN lookup.
                                            Director.Designation = Designation
                                            Director.Date_of_Appointment = CompDir.Date_of_Appointment
                                            Director.Whether_DSC_Registered = CompDir.Whether_DSC_Registered
                                            Director.Expiry_Date_of_DSC = CompDir.Expiry_Date_of_DSC
                                            Director.Pan_No = CompDir.Pan_No
                                            Director.Date_of_Birth = CompDir.Date_of_Birth
                                            Director.State = CompDir.State
                                            Director.Country = CompDir.Country
                                            Director.PinCode = CompDir.PinCode
                                            End If
                                        ElseIf CellValue.Length = 10 Then
                                            Director.DIN_DPIN_PAN = CellValue 'PAN
                                            Try
                                                Dim Name As String = MytTable.ChildNodes(iRow).ChildNodes(1).InnerText.ToCStr

                                                ' Splitting on single spaces keeps empty pieces. "A
                                                ' B" gives three pieces, so First is "A", Middle is
                                                ' empty and Last is "B". A one-word name matches no
                                                ' branch and leaves the name fields unset.
                                                Dim FName() As String = Name.Split(" "c)
                                                If FName.Length = 2 Then
                                                    Director.First_Name = FName(0)
                                                    Director.Middle_Name = ""
                                                    Director.Last_Name = FName(1)
                                                ElseIf FName.Length = 3 Then
                                                    Director.First_Name = FName(0)
                                                    Director.Middle_Name = FName(1)
                                                    Director.Last_Name = FName(2)

                                                ElseIf FName.Length > 3 Then
                                                    ' For more than three pieces, piece 0 is First,
                                                    ' piece 1 starts Middle, and inner pieces are
                                                    ' appended to Middle. For "A B C D": Middle is "B",
                                                    ' then "B C", and Last is "D". Empty pieces are
                                                    ' skipped.
                                                    For i As Integer = 0 To FName.Length - 1
                                                        If Not FName(i) = "" Then
                                                            If i = 0 Then
                                                                Director.First_Name = FName(i)
                                                            ElseIf i = (1) Then
                                                                Director.Middle_Name = FName(i)
                                                            ElseIf i = 2 Or i < FName.Length - 1 Then
                                                                Director.Middle_Name = Director.Middle_Name & " " & FName(i)
                                                            ElseIf i = FName.Length - 1 Then
                                                                Director.Last_Name = FName(i)
                                                            End If
                                                        End If
                                                    Next
                                                End If

                                                Director.Pan_No = CellValue

                                                ' In the PAN branch, the designation comes from
                                                ' child position 3 with every ", " removed, and the
                                                ' appointment date comes from position 5. A row too
                                                ' short for these positions throws, and the
                                                ' exception is caught just below, leaving the record
                                                ' partly filled.
                                                Director.Designation = MytTable.ChildNodes(iRow).ChildNodes(3).InnerText.ToCStr.Replace(", ", "").ToCStr
                                                Director.Date_of_Appointment = MytTable.ChildNodes(iRow).ChildNodes(5).InnerText.ToCStr.ToDate
                                                Director.Whether_DSC_Registered = ""
                                                Director.Date_of_Birth = "".ToDate
                                                Director.State = ""
                                                Director.Country = ""
                                                Director.PinCode = ""
                                            Catch ex As Exception
                                            End Try
                                        End If
                                    End If
                                    headerColCount += 1
                                End If
                            Next

                            ' The record is added even when no identifier branch filled it.
                            lst.Add(Director)
                        End If
                    End If
                Next
            Else
                Dim st As MsgBoxResult = MsgBox("Invalid CIN No or Company not avilable on AOC site !!!")
                ExecuteCommand.HideWaitForm(obj)
            End If
            ' Hides the wait form on the normal path. The Catch hides it on the failure path.
            ExecuteCommand.HideWaitForm(obj)
        Catch ex As Exception
            ExecuteCommand.HideWaitForm(obj)
        End Try
        Return lst
    End Function


    ''' <summary>
    ''' Builds a signatory record for one DIN from up to three GET requests. First it reads the
    ''' director's name, birth date and PAN from the master-data page. Next it takes the first
    ''' company listed on the details page. Last it finds this DIN's row on that company's director
    ''' list and reads the address, designation, appointment date and DSC fields. Returns Nothing
    ''' when the first page lacks the "DIN/PAN Details of Director" label. There is no handler here,
    ''' so exceptions reach the caller.
    ''' </summary>
    Public Function GetSignatoryByDINPrefil(ByVal DIN As String) As Cls_SignatoriesPrefil

        Dim CompDir As Cls_SignatoriesPrefil = Nothing
        Dim Label_Name As String = String.Empty
        Dim responseString As String = String.Empty
        httpRequest = New ExecuteHttpRequest
        responseString = httpRequest.GetResponse("www.mca.gov.in", "Mozilla/5.0 (Windows NT 6.3; Win64; x64; rv:44.0) Gecko/20100101 Firefox/44.0", False, "", "viewDirectorMasterData.do?DIN=" & DIN.ToCStr)

        Dim ss As New HtmlDocument()
        ss.LoadHtml(responseString)

        ' The label checks that a director page came back. The nodes found afterwards are each
        ' read through their "value" attribute.
        Dim MytTable As HtmlNode = GetTR_WithBalue(ss, "DIN/PAN Details of Director")

        If Not MytTable Is Nothing Then

            CompDir = New Cls_SignatoriesPrefil
            ' Filled instead of CompDir, and assigned to CompDir at the end, so the caller always
            ' receives this object once the first page matched.
            Dim lst_CompDir As Cls_SignatoriesPrefil = New Cls_SignatoriesPrefil
            MytTable = GetTR_WithBalue(ss, "DIN")
            If Not MytTable Is Nothing Then
                ' If a node exists but has no "value" attribute, the HtmlAgilityPack indexer
                ' yields Nothing and .Value throws, which propagates out of this method.
                lst_CompDir.DIN_DPIN_PAN = MytTable.Attributes("value").Value
            End If
            MytTable = GetTR_WithBalue(ss, "Date of Birth of Director (DD/MM/YYYY)")
            If Not MytTable Is Nothing Then
                lst_CompDir.Date_of_Birth = MytTable.Attributes("value").Value.ToDate()
            End If
            MytTable = GetTR_WithBalue(ss, "First Name")
            If Not MytTable Is Nothing Then
                lst_CompDir.First_Name = MytTable.Attributes("value").Value
            End If
            MytTable = GetTR_WithBalue(ss, "Middle Name")
            If Not MytTable Is Nothing Then
                lst_CompDir.Middle_Name = MytTable.Attributes("value").Value
            End If
            MytTable = GetTR_WithBalue(ss, "Last Name")
            If Not MytTable Is Nothing Then
                lst_CompDir.Last_Name = MytTable.Attributes("value").Value
            End If
            MytTable = GetTR_WithBalue(ss, "Father's First Name")
            If Not MytTable Is Nothing Then
                lst_CompDir.Fa_First_Name = MytTable.Attributes("value").Value
            End If
            MytTable = GetTR_WithBalue(ss, "Father's Middle Name")
            If Not MytTable Is Nothing Then
                lst_CompDir.Fa_Middle_Name = MytTable.Attributes("value").Value
            End If
            MytTable = GetTR_WithBalue(ss, "Father's Last Name")
            If Not MytTable Is Nothing Then
                lst_CompDir.Fa_Last_Name = MytTable.Attributes("value").Value
            End If
            MytTable = GetTR_WithBalue(ss, "PAN No.")
            If Not MytTable Is Nothing Then
                lst_CompDir.Pan_No = MytTable.Attributes("value").Value
            End If

            'PAN Details
            Dim DPinFromPanDtls As String = ""
            ' The second request reuses the same helper. Its result identifies a company, which
            ' the third request needs.
            responseString = httpRequest.GetResponse("www.mca.gov.in", "Mozilla/5.0 (Windows NT 6.3; Win64; x64; rv:44.0) Gecko/20100101 Firefox/44.0", False, "", "directorDetails.do?dinOrMembershipNumber=" & DIN.ToCStr)
            ss = New HtmlDocument()
            ss.LoadHtml(responseString)
            MytTable = GetTR_WithBalue(ss, "CIN/FCRN of the Company")
            If Not MytTable Is Nothing Then

                ' Count checks guard both levels. A shorter table leaves DPinFromPanDtls empty,
                ' the third request is skipped, and the record keeps only the master-data fields.
                If MytTable.ChildNodes.Count > 1 Then
                    If MytTable.ChildNodes(1).ChildNodes.Count > 1 Then
                        DPinFromPanDtls = MytTable.ChildNodes(1).ChildNodes(1).InnerText.ToCStr

                    End If
                End If
            End If

            If Not DPinFromPanDtls = "" Then
                ' The cell text from the details page is passed as the companyID, so the director
                ' list fetched is that company's.
                responseString = httpRequest.GetResponse("www.mca.gov.in", "Mozilla/5.0 (Windows NT 6.3; Win64; x64; rv:44.0) Gecko/20100101 Firefox/44.0", False, "", "showDirectorMasterData.do?companyID=" & DPinFromPanDtls.ToCStr)
                ss = New HtmlDocument()
                ss.LoadHtml(responseString)

                MytTable = GetTR_WithBalue(ss, "Name")
                If Not MytTable Is Nothing Then

                    For iRow As Integer = 0 To CInt(CInt(MytTable.ChildNodes.Count) - 1)
                        If [String].Compare(MytTable.ChildNodes(iRow).InnerText.ToCStr, "", True) <> 0 Then

                            ' table header report name 
                            If Not MytTable.ChildNodes(iRow).InnerText.ToCStr.Contains(" DIN/PAN Details of all the Directors of the Company ") Then
                                Dim CellValue As String = MytTable.ChildNodes(iRow).ChildNodes(0).InnerText.ToCStr
                                ' Rows are matched by exact text of their first child against the
                                ' DIN. Rows for other directors are skipped.
                                If CellValue.ToCStr = DIN.ToCStr Then
                                    CellValue = MytTable.ChildNodes(iRow).ChildNodes(1).InnerText.ToCStr
                                    lst_CompDir.Present_Residential_Address = CellValue
                                    Try
                                        lst_CompDir.Present_Residential_Address = CellValue.ToCStr
                                        ' Address fields are sliced from the end at "</br>"
                                        ' markers in the order Country, State, PinCode. That order
                                        ' differs from the company parser, which takes PinCode
                                        ' before State. Any failure is swallowed and leaves the
                                        ' remaining address fields unset.
                                        lst_CompDir.Country = CellValue.Substring(CellValue.IndexOf("</br>"), (CellValue.Length) - CellValue.IndexOf("</br>"))
                                        CellValue = CellValue.Substring(3, CellValue.IndexOf("</br>"))
                                        lst_CompDir.State = CellValue.Substring(CellValue.IndexOf("</br>"), (CellValue.Length) - CellValue.IndexOf("</br>"))
                                        CellValue = CellValue.Substring(3, CellValue.IndexOf("</br>"))
                                        lst_CompDir.PinCode = CellValue.Substring(CellValue.IndexOf("</br>"), (CellValue.Length) - CellValue.IndexOf("</br>"))
                                        CellValue = CellValue.Substring(3, CellValue.IndexOf("</br>"))
                                        If CellValue.Contains("</br>") Then
                                            lst_CompDir.CIty = CellValue.Substring(CellValue.IndexOf("</br>") + 5, (CellValue.Length) - (CellValue.IndexOf("</br>") + 6))
                                            CellValue = CellValue.Substring(3, CellValue.IndexOf("</br>"))
                                            Dim word() As String = CellValue.Split(ControlChars.Lf)
                                            ' The same halving as in GetComDetails: 5 pieces give
                                            ' cn 2, with pieces 0 to 2 going to AddLine1 and
                                            ' pieces 3 and 4 to AddLine2.
                                            Dim n As Double = word.Length / 2
                                            Dim cn As Int32
                                            If n.ToString.Contains(".") Then
                                                cn = n.ToString.Substring(0, n.ToString.IndexOf(".")).ToInt
                                            Else
                                                cn = n.ToString.ToInt
                                            End If
                                            If cn * 2 = word.Length Then
                                                For count As Integer = 0 To CInt(CInt(cn) - 1)
                                                    lst_CompDir.AddLine1 = lst_CompDir.AddLine1 & "," & word(count).ToCStr
                                                Next
                                                For count As Integer = CInt(cn) To CInt(CInt(word.Length) - 1)
                                                    lst_CompDir.AddLine2 = lst_CompDir.AddLine2 & "," & word(count).ToCStr
                                                Next
                                            Else
                                                For count As Integer = 0 To CInt(cn)
                                                    lst_CompDir.AddLine1 = lst_CompDir.AddLine1 & "," & word(count).ToCStr
                                                Next
                                                For count As Integer = CInt(cn) + 1 To CInt(CInt(word.Length) - 1)
                                                    lst_CompDir.AddLine2 = lst_CompDir.AddLine2 & "," & word(count).ToCStr
                                                Next
                                            End If
                                        Else
                                            lst_CompDir.AddLine1 = CellValue.ToCStr
                                        End If
                                        If lst_CompDir.AddLine1.Chars(0).ToString.Contains("</br>") Then
                                            lst_CompDir.AddLine1 = lst_CompDir.AddLine1.Substring(3, lst_CompDir.AddLine1.Length)
                                        End If
                                        If lst_CompDir.AddLine2.Chars(0).ToString.Contains("</br>") Then
                                            lst_CompDir.AddLine2 = lst_CompDir.AddLine2.Substring(3, lst_CompDir.AddLine2.Length)
                                        End If

                                    Catch ex As Exception
                                    End Try
                                    ' Read from fixed child positions 6, 8, 10 and 12, outside the
                                    ' address Try. A row with fewer child nodes throws, and the
                                    ' exception leaves this method.
                                    lst_CompDir.Designation = MytTable.ChildNodes(iRow).ChildNodes(6).InnerText.ToCStr
                                    ' Empty date cells are skipped, so ToDate is never called on
                                    ' them and the record's defaults stay.
                                    If Not MytTable.ChildNodes(iRow).ChildNodes(8).InnerText.ToCStr = "" Then
                                        lst_CompDir.Date_of_Appointment = MytTable.ChildNodes(iRow).ChildNodes(8).InnerText.ToCStr.ToDate
                                    End If

                                    lst_CompDir.Whether_DSC_Registered = MytTable.ChildNodes(iRow).ChildNodes(10).InnerText.ToCStr
                                    If Not MytTable.ChildNodes(iRow).ChildNodes(12).InnerText.ToCStr = "" Then
                                        lst_CompDir.Expiry_Date_of_DSC = MytTable.ChildNodes(iRow).ChildNodes(12).InnerText.ToCStr.ToDate
                                    End If
                                    ' Moves iRow past the last index, so the loop ends after the
                                    ' first row matching the DIN.
                                    iRow = MytTable.ChildNodes.Count + 1
                                End If

                            End If
                        End If
                    Next
                End If
            End If
            CompDir = lst_CompDir
        End If
        ' Nothing when the first page did not match. Otherwise, the record filled from however
        ' many requests succeeded in finding their tables.
        Return CompDir
    End Function

    ''' <summary>
    ''' Fetches the companies linked to a DIN with a plain GET and returns one Cls_DirectoryPrefil
    ''' per complete row. Positions 0 to 3 of the non-empty cells map to CIN/FCRN, company name,
    ''' begin date and end date. An empty list means the table was not found or had no complete
    ''' rows.
    ''' </summary>
    Public Function GetDirectorPrefil(DIN As String) As List(Of Cls_DirectoryPrefil)
        Dim lst As New List(Of Cls_DirectoryPrefil)
        Dim Label_Name As String = String.Empty
        Dim responseString As String = String.Empty
        httpRequest = New ExecuteHttpRequest
        ' The DIN is appended to the query string without encoding.
        responseString = httpRequest.GetResponse("www.mca.gov.in", "Mozilla/5.0 (Windows NT 6.3; Win64; x64; rv:44.0) Gecko/20100101 Firefox/44.0", False, "", "directorDetails.do?dinOrMembershipNumber=" & DIN)

        Dim ss As New HtmlDocument()
        ss.LoadHtml(responseString)
        Dim MytTable As HtmlNode

        MytTable = GetTR_WithBalue(ss, "CIN/FCRN of the Company")
        If Not MytTable Is Nothing Then
            For iRow As Integer = 0 To CInt(CInt(MytTable.ChildNodes.Count) - 1)
                If [String].Compare(MytTable.ChildNodes(iRow).InnerText.ToCStr, "", True) <> 0 Then

                    ' table header report name 
                    If Not MytTable.ChildNodes(iRow).InnerText.ToCStr.Contains("Equity Share Capital of the Company (if applicable)") Then
                        Dim headerColCount As Integer = 0
                        Dim CompDirPrefil As Cls_DirectoryPrefil = New Cls_DirectoryPrefil()
                        For CellLength As Integer = 0 To CInt(CInt(MytTable.ChildNodes(iRow).ChildNodes.Count) - 1)
                            Dim CellValue As String = MytTable.ChildNodes(iRow).ChildNodes(CellLength).InnerText.ToCStr
                            If [String].Compare(CellValue, "", True) <> 0 Then

                                If headerColCount = 0 Then
                                    CompDirPrefil.CIN_FCRN = CellValue
                                ElseIf headerColCount = 1 Then
                                    CompDirPrefil.Company_Name = CellValue
                                ElseIf headerColCount = 2 Then
                                    Try
                                        ' A date that fails to convert is set to Nothing instead
                                        ' of ending the parse.
                                        CompDirPrefil.Begin_date = CellValue.ToDate
                                    Catch ex As Exception
                                        CompDirPrefil.Begin_date = Nothing
                                    End Try
                                ElseIf headerColCount = 3 Then
                                    Try
                                        CompDirPrefil.End_date = CellValue.ToDate
                                    Catch ex As Exception
                                        CompDirPrefil.End_date = Nothing
                                    End Try
                                    ' As in GetComDirPrefil, the counter ends at 5 after this
                                    ' cell, so each row is added exactly once. Rows with fewer
                                    ' than four non-empty cells are never added.
                                    headerColCount = 4
                                    ' here add value in list 
                                    lst.Add(CompDirPrefil)
                                End If
                                headerColCount += 1
                            End If
                        Next
                    End If
                End If
            Next
        End If
        Return lst
    End Function


    ''' <summary>
    ''' Returns the first attribute named "value", compared without case, or the empty string when
    ''' there is none. Any exception, including one from a Nothing node, is rethrown as a plain
    ''' Exception that carries only the prefixed message, so the original exception type and stack
    ''' trace are lost.
    ''' </summary>
    Public Function GetTagValue(inpTag As HtmlNode) As String
        Dim strVal As String = ""
        Try
            For Each aar As HtmlAttribute In inpTag.Attributes
                If [String].Compare(aar.Name, "value", True) = 0 Then
                    strVal = aar.Value.ToCStr
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw New Exception("GetTagValue() Error ==> " & ex.Message)
        End Try
        Return strVal
    End Function

    ''' <summary>
    ''' Replaces only the six numeric entities listed. Named entities and other numeric codes pass
    ''' through unchanged. The Contains test only skips needless Replace calls and does not change
    ''' the result.
    ''' </summary>
    Public Function DecodeHtmlToText(ByVal HtmlString As String) As String
        ' Order matters: "&#38;" is replaced before the entries after it. So "&#38;#60;" first
        ' becomes "&#60;" and then "<".
        Dim SpeciaChar() As String = {"&#34;", "&#38;", "&#39;", "&#60;", "&#62;", "&#160;"}
        For Each sear As String In SpeciaChar
            If HtmlString.Contains(sear) Then
                HtmlString = HtmlString.Replace(sear, DecodeHtmlChar(sear))
            End If
        Next

        Return HtmlString
    End Function

    ''' <summary>
    ''' Maps one entity from DecodeHtmlToText's list to its character. Any other input falls through
    ''' the Select and returns the empty string.
    ''' </summary>
    Private Function DecodeHtmlChar(ByVal S As String) As String
        Dim resilt = ""
        Select Case S
            Case "&#34;"
                resilt = """"
            Case "&#38;"
                resilt = "&"
            Case "&#39;"
                resilt = "'"
            Case "&#60;"
                resilt = "<"
            Case "&#62;"
                resilt = ">"
            Case "&#160;"
                resilt = " "
        End Select

        Return resilt
    End Function

End Class
