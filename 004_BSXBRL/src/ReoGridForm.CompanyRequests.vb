' Fills and checks company details on a ReoGrid worksheet and carries values picked in the
' document form into highlighted cells of this grid. A button handler routes to FillCompanies when
' the report code is not one of two stored codes. FillCompanies reads identifier cells, looks each
' one up through SessionState.GetCompanyPrefill, writes the name and a "nonNumeric" marker into
' paired cells, and turns bad identifiers red. LoadSelection reads the document form's active cell
' or Word selection, then either adds it to the selected cell through WriteCellValue or raises
' ContextMenuStrip2. Three request helpers each POST a query to a web service and return one
' extracted text value, or "" on failure.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports unvell.ReoGrid
Imports App

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Has two layouts: view mode 1000 walks columns across fixed rows, and any other mode walks
    ''' rows down fixed columns. Both need a live session and an entry in CompanyColumns for
    ''' _reportCode; with no entry the method does nothing and shows no message.
    ''' </summary>
    Private Sub FillCompanies()
        If SessionState.IsConnected() Then
            Dim SubValue As String = ""
            Dim ValuesElType As String = ""
            Dim ValuesInDays As String = ""
            Dim ValuesOrgV As String = ""
            Dim ValuesFromDt As String = ""
            Dim ValuesToDt As String = ""
            ' The list must hold at least three header texts: index 0 locates the identifier, 1
            ' the "nonNumeric" target, and 2 the company-name target.
            Dim ArrValue As List(Of String) = CType(CompanyColumns.Item(_reportCode), List(Of String))
            If Not ArrValue Is Nothing Then
                SessionState.ShowProgress(ManifestKeyHolder.GetInt(419076), ManifestKeyHolder.GetInt(419080))
                ' DoEvents lets the progress display paint before the long loop starts on the UI
                ' thread.
                Application.DoEvents()
                If _viewMode = 1000 Then
                    ' Column letter at which the column scan stops, taken from the selection's
                    ' last column plus a stored offset.
                    Dim Refrange As String = ToColumnName(_selectedRange.EndCol + ManifestKeyHolder.GetInt(419088))
                    Dim pos As CellPosition = _selectedRange.StartPos
                    Dim startrow As Integer = pos.Row + ManifestKeyHolder.GetInt(419092)
                    pos = _selectedRange.EndPos
                    ' Each pass overwrites the three values, so after the loop they hold only the
                    ' results for the last row in the range.
                    For i As Integer = startrow To pos.Row + ManifestKeyHolder.GetInt(419096) Step ManifestKeyHolder.GetInt(419112)
                        ValuesOrgV = FindColumnAddress(ArrValue(0), i)
                        ValuesFromDt = FindColumnAddress(ArrValue(1), i)
                        ValuesToDt = FindColumnAddress(ArrValue(2), i)
                    Next
                    Try
                        For colIndex As Integer = ManifestKeyHolder.GetInt(419116) To ManifestKeyHolder.GetInt(419156) Step ManifestKeyHolder.GetInt(419152)
                            Dim X As Char
                            ' Builds a one-letter column name from the index, e.g. 0 gives "A" and
                            ' 2 gives "C"; the found row text is then appended, so "C" with "7"
                            ' addresses C7.
                            X = Chr(Asc("A") + colIndex)
                            Dim colrowref As String = X.ToString()
                            SessionState.ToStr("Preparing Reposting Data", ManifestKeyHolder.GetInt(419124), ManifestKeyHolder.GetInt(419128))
                            ' The scan ends on reaching the column computed from the selection,
                            ' before that column is processed.
                            If Trim(colrowref) = Trim(Refrange) Then
                                Exit For
                            End If

                            If Len(Trim(SessionState.Clean(ReoGridControl1.CurrentWorksheet.Cells(colrowref & ValuesOrgV).Data))) <> 0 Then
                                ' An identifier of any length other than the stored required
                                ' length is marked red without a lookup; empty cells are skipped
                                ' and left unmarked.
                                If Len(Trim(SessionState.Clean(ReoGridControl1.CurrentWorksheet.Cells(colrowref & ValuesOrgV).Data))) = ManifestKeyHolder.GetInt(419136) Then
                                    Dim tmpprefilData As Cls_ComPrefil = SessionState.GetCompanyPrefill(Trim(SessionState.Clean(ReoGridControl1.CurrentWorksheet.Cells(colrowref & ValuesOrgV).Data)))
                                    ' An empty Company_Name from the prefill lookup means the
                                    ' identifier was not recognised, so the source cell is marked
                                    ' red instead.
                                    If Len(tmpprefilData.Company_Name) > 0 Then
                                        If ValuesToDt <> "" Then
                                            ' Each target is written only when its header was
                                            ' found; an empty address means that column is absent.
                                            ReoGridControl1.CurrentWorksheet.Cells(colrowref & ValuesToDt).Data = tmpprefilData.Company_Name.Trim()
                                        End If

                                        If ValuesFromDt <> "" Then
                                            ReoGridControl1.CurrentWorksheet.Cells(colrowref & ValuesFromDt).Data = "nonNumeric"
                                        End If
                                    Else
                                        ReoGridControl1.CurrentWorksheet.Cells(colrowref & ValuesOrgV).Style.BackColor = System.Drawing.Color.Red
                                    End If
                                Else
                                    ReoGridControl1.CurrentWorksheet.Cells(colrowref & ValuesOrgV).Style.BackColor = System.Drawing.Color.Red
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        ' On any error the progress display is hidden and the message shown; cells
                        ' already written or coloured in earlier passes keep their changes.
                        SessionState.HideProgress()
                        SessionState.ShowError(ex.Message)
                        Exit Sub
                    End Try
                Else
                    ' In this layout the three found values are column parts, and each one is
                    ' joined to the loop's row number to form a cell address.
                    SubValue = FindCellAddressByText(ArrValue(0))
                    ValuesElType = FindCellAddressByText(ArrValue(1))
                    ValuesInDays = FindCellAddressByText(ArrValue(2))
                    Try
                        ' Row bounds and step come from stored constants rather than from the
                        ' selection, so the same fixed block of rows is scanned each time.
                        For rowIndex As Integer = ManifestKeyHolder.GetInt(419172) To ManifestKeyHolder.GetInt(419204) Step ManifestKeyHolder.GetInt(419200)
                            SessionState.ToStr("Preparing Reposting Data", ManifestKeyHolder.GetInt(419176), ManifestKeyHolder.GetInt(419180))
                            If Len(Trim(SessionState.Clean(ReoGridControl1.CurrentWorksheet.Cells(SubValue & CStr(rowIndex)).Data))) <> 0 Then
                                If Len(Trim(SessionState.Clean(ReoGridControl1.CurrentWorksheet.Cells(SubValue & CStr(rowIndex)).Data))) = ManifestKeyHolder.GetInt(419184) Then
                                    Dim tmpprefilData As Cls_ComPrefil = SessionState.GetCompanyPrefill(Trim(SessionState.Clean(ReoGridControl1.CurrentWorksheet.Cells(SubValue & CStr(rowIndex)).Data)))
                                    If Len(tmpprefilData.Company_Name) > 0 Then
                                        If ValuesInDays <> "" Then
                                            ReoGridControl1.CurrentWorksheet.Cells(ValuesInDays & CStr(rowIndex)).Data = tmpprefilData.Company_Name.Trim()
                                        End If

                                        If ValuesElType <> "" Then
                                            ReoGridControl1.CurrentWorksheet.Cells(ValuesElType & CStr(rowIndex)).Data = "nonNumeric"
                                        End If
                                    Else
                                        ReoGridControl1.CurrentWorksheet.Cells(SubValue & CStr(rowIndex)).Style.BackColor = System.Drawing.Color.Red
                                    End If
                                Else
                                    ReoGridControl1.CurrentWorksheet.Cells(SubValue & CStr(rowIndex)).Style.BackColor = System.Drawing.Color.Red
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        SessionState.HideProgress()
                        SessionState.ShowError(ex.Message)
                        Exit Sub
                    End Try
                End If
                SessionState.HideProgress()
                ' This appears only when the loop ran without an exception.
                Dim statusBoxRes As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(141940), ManifestDataHolder.GetString2(499049), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            ' With no session, only this message is shown and the grid is left unchanged.
            Dim statusBoxRes As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(141989), ManifestDataHolder.GetString2(499049), CType(ManifestKeyHolder.GetInt(419216), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(419220), MessageBoxIcon))
        End If
    End Sub

    ''' <summary>
    ''' Returns the text of the first XML/Company_Name node in the reply, or "" when the status is
    ''' not OK, the body is empty, the node is missing or the response step throws.
    ''' </summary>
    Private Function RequestXmlValue(ByVal s_url As String) As String
        Dim str_Result As String
        ' Errors raised while building the request and writing the body happen outside the Try, so
        ' they reach the caller instead of producing "".
        Dim ObjhttpWebRequest As HttpWebRequest = CType(WebRequest.Create("https://audit-services.example/auth-demo/auditing.php"), HttpWebRequest)
        ObjhttpWebRequest.Method = "POST"

        ' The form body is made of two stored strings around s_url, which is inserted as given
        ' without URL-encoding.
        Dim ProxyStr As String = ManifestDataHolder.GetString2(118012) & s_url & ManifestDataHolder.GetString2(118880)
        Dim bytedata() As Byte = Encoding.UTF8.GetBytes(ProxyStr)
        ObjhttpWebRequest.ContentType = "application/x-www-form-urlencoded"

        Dim postreqstream As Stream = ObjhttpWebRequest.GetRequestStream()
        postreqstream.Write(bytedata, 0, bytedata.Length)
        postreqstream.Close()
        ObjhttpWebRequest.UserAgent = ManifestDataHolder.GetString2(119255)
        ObjhttpWebRequest.Headers.Set("Pragma", "")
        ObjhttpWebRequest.Host = ManifestDataHolder.GetString2(119283)
        ObjhttpWebRequest.Headers.Set("Cache-Control", "no-cache")
        Try
            Dim objWebResponse As WebResponse = ObjhttpWebRequest.GetResponse()
            If CType(objWebResponse, HttpWebResponse).StatusCode = HttpStatusCode.OK Then
                Dim ObjStream As Stream = objWebResponse.GetResponseStream()
                Dim strResult As String = New StreamReader(ObjStream).ReadToEnd()
                If strResult <> "" Then
                    Dim xmldoc As New XmlDocument
                    xmldoc.LoadXml(strResult)
                    Dim xmlnode As XmlNodeList
                    xmlnode = xmldoc.SelectNodes("XML/Company_Name")
                    If xmlnode.Count > 0 Then
                        str_Result = xmlnode(0).InnerText
                        Return str_Result
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Same pattern as RequestXmlValue, with a body of "q=" plus the argument and an XPath taken
    ''' from stored strings.
    ''' </summary>
    Private Function RequestXmlNodeText(ByVal s_url As String) As String
        Dim str_Result As String
        Dim ObjhttpWebRequest As HttpWebRequest = CType(WebRequest.Create(ManifestDataHolder.GetString2(531419)), HttpWebRequest)
        ObjhttpWebRequest.Method = "POST"

        Dim pinrestreq As String = "q=" & s_url
        Dim bytedata() As Byte = Encoding.UTF8.GetBytes(pinrestreq)
        ObjhttpWebRequest.ContentType = ManifestDataHolder.GetString2(3415)
        Dim postreqstream As Stream = ObjhttpWebRequest.GetRequestStream()
        postreqstream.Write(bytedata, 0, bytedata.Length)
        postreqstream.Close()
        Try
            Dim objWebResponse As WebResponse = ObjhttpWebRequest.GetResponse()
            If CType(objWebResponse, HttpWebResponse).StatusCode = HttpStatusCode.OK Then
                Dim ObjStream As Stream = objWebResponse.GetResponseStream()
                Dim strResult As String = New StreamReader(ObjStream).ReadToEnd()
                If strResult <> "" Then
                    Dim xmldoc As New XmlDocument
                    xmldoc.LoadXml(strResult)
                    Dim xmlnode As XmlNodeList
                    xmlnode = xmldoc.SelectNodes(ManifestDataHolder.GetString2(129496))
                    If xmlnode.Count > 0 Then
                        str_Result = xmlnode(0).InnerText
                        Return str_Result
                    End If
                End If
            End If

        Catch ex As Exception
            ' MsgBoxStyle.OkOnly is 0, so the sum is plain AbortRetryIgnore; the button chosen is
            ' ignored and the function still returns "".
            Dim Box As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkOnly)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' acookie is ByRef and is set to Nothing on success, so the caller's reference is cleared and
    ''' a new container must be passed on the next call. A Nothing container makes the Count check
    ''' throw, which is caught, shown and turned into "".
    ''' </summary>
    Private Function SendAuthenticatedRequest(ByVal s_url As String, ByRef acookie As CookieContainer) As String
        Try
            Dim ObjhttpWebRequest As HttpWebRequest
            Dim objWebResponse As WebResponse
            ' An empty container is first filled by a GET to a fixed page, so the search POST
            ' below carries that page's cookies.
            If acookie.Count = 0 Then
                ObjhttpWebRequest = CType(WebRequest.Create("https://www.google.com/recaptcha/api2/demo"), HttpWebRequest)
                ObjhttpWebRequest.Method = ManifestDataHolder.GetString2(4764)
                ObjhttpWebRequest.Accept = ManifestDataHolder.GetString2(531659)
                ObjhttpWebRequest.UserAgent = ManifestDataHolder.GetString2(531696)
                ObjhttpWebRequest.CookieContainer = acookie
                ObjhttpWebRequest.KeepAlive = False
                objWebResponse = ObjhttpWebRequest.GetResponse()
                objWebResponse.Close()
            End If
            ' This sets the process-wide default, so it also affects every later HttpWebRequest in
            ' the application, not only this one.
            ServicePointManager.Expect100Continue = (ManifestKeyHolder.GetInt(419272) <> 0)

            ObjhttpWebRequest = CType(WebRequest.Create("https://ws-in.verifyi.com/api/v1/simple/search"), HttpWebRequest)
            ObjhttpWebRequest.Method = "POST"
            ' JsonConvert.ToString quotes and escapes the name, and Nothing becomes "", e.g. Acme
            ' "X" gives {"company_name":"Acme \"X\"","countries":["india"]}.
            Dim pinrestreq As String = "{""company_name"":" & Newtonsoft.Json.JsonConvert.ToString(If(s_url, "")) & ",""countries"":[""india""]}"
            Dim bytedata() As Byte = Encoding.UTF8.GetBytes(pinrestreq)
            ObjhttpWebRequest.UserAgent = ManifestDataHolder.GetString2(531696)
            ObjhttpWebRequest.ContentType = ManifestDataHolder.GetString2(3415)
            ObjhttpWebRequest.Accept = ManifestDataHolder.GetString2(531659)
            ' ContentLength is taken from bytedata, which matches postBytes because both encode
            ' the same string with UTF-8.
            ObjhttpWebRequest.ContentLength = bytedata.Length
            ObjhttpWebRequest.ServicePoint.Expect100Continue = (ManifestKeyHolder.GetInt(419276) <> 0)
            ObjhttpWebRequest.KeepAlive = False
            ObjhttpWebRequest.AllowAutoRedirect = (ManifestKeyHolder.GetInt(419284) <> 0)
            ObjhttpWebRequest.CookieContainer = acookie
            ObjhttpWebRequest.Referer = "https://www.google.com/recaptcha/api2/demo"
            ObjhttpWebRequest.Host = ManifestDataHolder.GetString2(532747)
            Dim strResult As String
            Dim ObjStream As Stream
            Dim xmldoc As HtmlAgilityPack.HtmlDocument
            Dim xmlnode As String
            Using postreqstream As Object = ObjhttpWebRequest.GetRequestStream()
                Dim postBytes() As Byte = Encoding.UTF8.GetBytes(pinrestreq)
                postreqstream.Write(postBytes, 0, postBytes.Length)
                postreqstream.Close()
            End Using
            objWebResponse = ObjhttpWebRequest.GetResponse()
            strResult = Nothing
            ObjStream = objWebResponse.GetResponseStream()
            Using reader As Object = New StreamReader(ObjStream)
                strResult = reader.ReadToEnd()
                reader.Close()
                CallByName(reader, ManifestDataHolder.GetString2(24593), CallType.Method)
            End Using
            xmldoc = New HtmlAgilityPack.HtmlDocument()
            xmldoc.LoadHtml(strResult)
            ' The reply is parsed as HTML. The text is read only when an element with id
            ' "response" exists; the XPath and the node index are stored values. If that element
            ' is missing, the result is "".
            xmlnode = If(xmldoc.GetElementbyId("response") IsNot Nothing, xmldoc.DocumentNode.SelectNodes(ManifestDataHolder.GetString2(533007))(ManifestKeyHolder.GetInt(419360)).InnerText, "")
            ' Drops one closing brace at the end, e.g. "abc}" becomes "abc"; text without it is
            ' kept as is.
            xmlnode = If(xmlnode.EndsWith("}"), xmlnode.Substring(0, Len(xmlnode) - 1), xmlnode)
            acookie = Nothing
            ObjStream.Close()
            objWebResponse.Close()
            ' Before returning, one stored substring is replaced throughout the text with another.
            Return Replace(xmlnode, ManifestDataHolder.GetString2(3103), ManifestDataHolder.GetString2(4552))
        Catch ex As Exception
            ' Any failure at any step is shown with a stored prefix and turned into "".
            SessionState.ShowError(ManifestDataHolder.GetString2(533083) & ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Starts a program under the application folder; which one depends on whether the button
    ''' currently reads "Exit Edit". A failed start is ignored silently.
    ''' </summary>
    Private Sub HandleOpenClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Try
            If Button3.Text = "Exit Edit" Then
                Dim proc As Process = Process.Start(Application.StartupPath & ManifestDataHolder.GetString2(533114))
            Else
                Dim proc As Process = Process.Start(Application.StartupPath & ManifestDataHolder.GetString2(139720))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleActionClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_FillDetails.Click
        Try
            ' Report codes are compared case-insensitively through UCase; any code that matches
            ' neither stored code falls through to FillCompanies.
            If UCase(_reportCode) = UCase(ManifestDataHolder.GetString2(126992)) Then
                ExportValues()
            ElseIf UCase(_reportCode) = UCase(ManifestDataHolder.GetString2(126308)) Then
                DownloadFiles()
            Else
                FillCompanies()
            End If
        Catch ex As Exception
            ' Errors from the export, download or fill routines end here with a stored prefix, so
            ' they never leave the click handler.
            SessionState.ShowError(ManifestDataHolder.GetString2(533145) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only while DocForm exists and is visible. It takes the value under the document form's
    ''' cursor and places it in the single selected cell of this grid.
    ''' </summary>
    Private Sub LoadSelection(ByVal sender As Object, ByVal e As EventArgs)
        If FormRegistry.DocForm IsNot Nothing Then
            If FormRegistry.DocForm.Visible Then
                ' The three fields are cleared first, so a selection that yields nothing leaves
                ' _cellData empty, and the blank check below then stops the method.
                _cellData = ""
                _cellRef = ""
                _accountName = ""
                Dim docRanges As Worksheet.ReoGridRangeCollection = FormRegistry.DocForm.ReoGridControl1.CurrentWorksheet.Ranges
                Dim getRange As RangePosition = FormRegistry.DocForm.ReoGridControl1.CurrentWorksheet.SelectionRange
                Dim RefRange As ReferenceRange = docRanges(getRange.ToAddress())
                If FormRegistry.DocForm.TagfrmExl Then
                    HasChanges = (ManifestKeyHolder.GetInt(419384) <> 0)
                    getRange = ReoGridControl1.CurrentWorksheet.SelectionRange
                    ' The target element is found from the first cell of this grid's current
                    ' selection; its DataType decides whether the source text is read as an
                    ' amount.
                    _activeCell2 = ReoGridControl1.CurrentWorksheet.Ranges(getRange.ToAddress()).Cells.ToList().Item(0)
                    Dim elementNode As ElementNode = ResolveElementNode(_activeCell2)
                    If elementNode.DataType = ManifestDataHolder.GetString2(134871) Or elementNode.DataType = ManifestDataHolder.GetString2(133761) Or elementNode.DataType = ManifestDataHolder.GetString2(135176) Or elementNode.DataType = ManifestDataHolder.GetString2(135336) Then
                        ' For the four amount types, the raw Value is taken when the display text
                        ' contains a stored marker. Otherwise the formatted display text is
                        ' stripped of stored characters.
                        If CBool(SessionState.Clean(FormRegistry.DocForm.exlnew.ActiveCell.DisplayText.Trim().Contains(ManifestDataHolder.GetString2(44521)))) Then
                            _cellData = SessionState.Clean(Trim(FormRegistry.DocForm.exlnew.ActiveCell.Value.ToString()))
                        Else
                            _cellData = Replace(Replace(Replace(SessionState.Clean(Trim(FormRegistry.DocForm.exlnew.ActiveCell.DisplayText.Trim())), ManifestDataHolder.GetString2(4555), ""), ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934)), ManifestDataHolder.GetString2(43345), "")
                        End If
                    Else
                        _cellData = SessionState.Clean(Trim(FormRegistry.DocForm.exlnew.ActiveCell.Value.ToString()))
                    End If
                    _cellRef = FormRegistry.DocForm.GetAddress(FormRegistry.DocForm.exlnew.ActiveCell)
                    ' The account name is one entry, chosen by a stored index, from the labels of
                    ' the source cell.
                    _accountName = FormRegistry.DocForm.GetLabelName()(ManifestKeyHolder.GetInt(419424))
                ElseIf FormRegistry.DocForm.TagFrmWrd Then
                    ' The Word path copies the selection and reads it back from the clipboard,
                    ' which replaces whatever the user had copied.
                    FormRegistry.DocForm.wrd1.Copy()
                    _cellData = Trim(SessionState.Clean(Clipboard.GetText()))
                End If
                If Trim(_cellData) <> "" Then
                    getRange = ReoGridControl1.CurrentWorksheet.SelectionRange
                    If getRange.IsSingleCell Then
                        getRange = ReoGridControl1.CurrentWorksheet.SelectionRange
                        _activeCell2 = ReoGridControl1.CurrentWorksheet.Ranges(getRange.ToAddress()).Cells.ToList().Item(0)
                        ' Only cells whose background equals a fixed stored colour or
                        ' _highlightColor2 accept a value; all other cells are left alone.
                        If _activeCell2.Style.BackColor = New unvell.ReoGrid.Graphics.SolidColor(ManifestKeyHolder.GetInt(419436), ManifestKeyHolder.GetInt(419440), ManifestKeyHolder.GetInt(419444), ManifestKeyHolder.GetInt(419448)) Or _activeCell2.Style.BackColor = _highlightColor2 Then
                            If _viewMode = ManifestKeyHolder.GetInt(419452) Then
                                If UCase(_reportCode) = UCase(ManifestDataHolder.GetString2(127061)) OrElse UCase(_reportCode) = UCase(ManifestDataHolder.GetString2(530714)) Then
                                    _isDirty = (ManifestKeyHolder.GetInt(419464) <> 0)
                                Else
                                    _isDirty = (ManifestKeyHolder.GetInt(419468) <> 0)
                                End If
                                _isBusy = (ManifestKeyHolder.GetInt(419472) <> 0)
                                Dim cellNode As ElementNode = ResolveElementNode(_activeCell2)
                                If cellNode.DataType = ManifestDataHolder.GetString2(134871) Or cellNode.DataType = ManifestDataHolder.GetString2(133761) Or cellNode.DataType = ManifestDataHolder.GetString2(135176) Or cellNode.DataType = ManifestDataHolder.GetString2(135336) Then
                                    _cellData = Replace(Replace(_cellData, ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934)), ManifestDataHolder.GetString2(43345), "")
                                    ' Val keeps the leading numeric part, e.g. "1234.5abc" gives
                                    ' 1234.5 and an empty string gives 0, before CalculateAmount
                                    ' applies the element's data type.
                                    _cellData = CStr(Val(Trim(Replace(_cellData, ManifestDataHolder.GetString2(4555), ""))))
                                    _cellData = CalculateAmount(_cellData.Trim(), cellNode.DataType).ToString()
                                    ' A cell that already holds a value other than a stored
                                    ' placeholder is not overwritten; the context menu opens
                                    ' instead.
                                    If Trim(SessionState.Clean(_activeCell2.Data)) <> "" And Trim(SessionState.Clean(_activeCell2.Data)) <> ManifestDataHolder.GetString2(45514) Then
                                        ShowContextMenu()
                                    Else
                                        WriteCellValue(_activeCell2, _cellData, _cellRef)
                                    End If
                                ElseIf Trim(SessionState.Clean(_activeCell2.Data)) = "" Then
                                    Dim details As New CellDetails()
                                    details.CellData = SessionState.Clean(_cellData).Trim()
                                    details.CellRef = _cellRef
                                    details.AccountName = _accountName
                                    If _activeCell2.Tag Is Nothing Then
                                        _activeCell2.Tag = New ArrayList()
                                    End If
                                    CType(_activeCell2.Tag, ArrayList).Add(details)
                                    _activeCell2.Data = _cellData
                                End If
                            ElseIf _viewMode <> ManifestKeyHolder.GetInt(419528) Then
                                _isBusy = (ManifestKeyHolder.GetInt(419532) <> 0)
                                Dim tagNode As Object = _activeCell2.Tag
                                ' The element node is read late-bound as Tag(0)(0), so this mode
                                ' needs the cell's Tag to hold already an indexable first entry
                                ' whose own first element is that node.
                                Dim cellNode As ElementNode = tagNode(0)(0)
                                If cellNode.DataType = ManifestDataHolder.GetString2(134871) Or cellNode.DataType = ManifestDataHolder.GetString2(133761) Or cellNode.DataType = ManifestDataHolder.GetString2(135176) Or cellNode.DataType = ManifestDataHolder.GetString2(135336) Then
                                    _cellData = Replace(Replace(_cellData, ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934)), ManifestDataHolder.GetString2(43345), "")
                                    _cellData = CStr(Val(Trim(Replace(_cellData, ManifestDataHolder.GetString2(4555), ""))))
                                    _cellData = CalculateAmount(_cellData.Trim(), cellNode.DataType).ToString()
                                    If Trim(SessionState.Clean(_activeCell2.Data)) <> "" And Trim(SessionState.Clean(_activeCell2.Data)) <> ManifestDataHolder.GetString2(45514) Then
                                        ShowContextMenu()
                                    Else
                                        WriteCellValue(_activeCell2, _cellData, _cellRef)
                                    End If
                                ElseIf Trim(SessionState.Clean(_activeCell2.Data)) = "" Then
                                    Dim details As New CellDetails()
                                    details.CellData = SessionState.Clean(_cellData).Trim()
                                    details.CellRef = _cellRef
                                    details.AccountName = _accountName
                                    If _activeCell2.Tag Is Nothing Then
                                        _activeCell2.Tag = New ArrayList()
                                    End If
                                    CType(_activeCell2.Tag, ArrayList).Add(details)
                                    _activeCell2.Data = _cellData
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ShowContextMenu()
        ' MousePosition is in screen coordinates, which is what ContextMenuStrip.Show expects for
        ' a point.
        ContextMenuStrip2.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Adds the value to the cell numerically, e.g. a cell with "150" plus "25.5" gives "175.5",
    ''' and an empty cell counts as 0. A blank value leaves the cell unchanged.
    ''' </summary>
    Private Sub WriteCellValue(ByVal targetCell As Cell, ByVal cellValue As String, Optional ByVal cellRef As String = "")
        Try
            If Trim(cellValue) = "" Then
                Exit Sub
            End If
            Dim oldEntry As String
            Dim details As CellDetails
            targetCell.Data = (Val(SessionState.Clean(targetCell.Data)) + Val(SessionState.Clean(cellValue))).ToString()
            oldEntry = ""
            details = New CellDetails()
            ' The stored amount is Val of the cleaned value, so non-numeric trailing text is
            ' dropped from the record.
            details.CellData = Val(SessionState.Clean(cellValue)).ToString()
            details.CellRef = cellRef
            details.AccountName = _accountName
            If targetCell.Tag Is Nothing Then
                targetCell.Tag = New ArrayList()
            End If
            ' In one stored view mode, a Tag list over a stored size is scanned for the first
            ' entry without a stored marker. That entry is removed and added back after the new
            ' record below, which moves it to the end.
            If _viewMode = ManifestKeyHolder.GetInt(419616) Then
                If CType(targetCell.Tag, ArrayList).Count > ManifestKeyHolder.GetInt(419620) Then
                    For x As Integer = ManifestKeyHolder.GetInt(419628) To CType(targetCell.Tag, ArrayList).Count - ManifestKeyHolder.GetInt(419624) Step ManifestKeyHolder.GetInt(419648)
                        Dim tagList As Object = targetCell.Tag
                        If Not CStr(tagList(x)).Contains(ManifestDataHolder.GetString2(498974)) Then
                            Dim entryList As Object = targetCell.Tag
                            oldEntry = CStr(entryList(x))
                            CType(targetCell.Tag, ArrayList).RemoveAt(x)
                            Exit For
                        End If
                    Next
                End If
            End If
            CType(targetCell.Tag, ArrayList).Add(details)
            If oldEntry <> "" Then
                CType(targetCell.Tag, ArrayList).Add(oldEntry)
            End If
            If FormRegistry.DocForm IsNot Nothing Then
                ' Marks the source cell in the document form with a stored colour, showing that
                ' its value has been carried into this grid.
                FormRegistry.DocForm.SetColor(cellRef, ManifestKeyHolder.GetConstant(419656))
            End If
        Catch ex As Exception
            ' A failure reports the current report code rather than the exception text, and
            ' changes made before it are kept.
            SessionState.ShowError(ManifestDataHolder.GetString2(533176) & _reportCode)
        End Try
    End Sub
End Class
