Imports System.Data.OleDb
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel
Imports Microsoft.Office.Interop
Imports WeifenLuo.WinFormsUI.Docking
Imports RemoteClass
Imports System.Reflection
Imports Ionic.Zip
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.Xml.XPath
Imports BrasatiaDownload.Ext

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every matching row of one report item as an insert through _command2 and
    ''' _remoteServer. Rows whose key is already in _seenKeys are skipped. Any exception stops the
    ''' remaining rows, and the error is shown in a message box.
    ''' </summary>
    Private Sub WriteRecord(strNumb As String, strNDRPT_ID As String, strITEM_ID As String, oAl_CYYYY As ArrayList, Optional xsd_FACT_ID As String = "")
        Try

            Dim ibo_IsDE As Boolean = App.StringMatcher.Contains(App.TextConverter.Normalize(strITEM_ID), App.ManifestDataHolder.GetString2(330530))
            ' oAl_AY_DT holds the rows to write for this item, and the loop below runs once per
            ' row.
            Dim oAl_AY_DT As ArrayList = CType(FindMatchingRecords(strITEM_ID, App.ManifestDataHolder.GetString2(330569), ""), ArrayList)
            ' These are the distinct rows of the caller's list as they relate to the matched rows.
            ' Their name column supplies the dimension parts of the key.
            Dim oAl_temp_CYYYY As ArrayList = CType(CollectUniqueRows(oAl_CYYYY, oAl_AY_DT), ArrayList)
            ' strCYYYY is the item's type. It decides below whether strNumb is split, scaled or
            ' passed through unchanged.
            Dim strCYYYY As String = LookupValueByName(strITEM_ID)
            Dim strNumb_D As String = ""
            Dim strDIFFERENT As String = ""
            Dim strNumb_F As String = ""
            Dim strFC As String = ""
            ' strFC is set only when a fact ID is passed and contains the marker. Otherwise an
            ' empty string goes into its parameter.
            If App.StringComparer.CompareString(xsd_FACT_ID, "", App.ManifestKeyHolder.GetInt(189860) <> 0) <> 0 Then
                If App.StringMatcher.Contains(xsd_FACT_ID, App.ManifestDataHolder.GetString2(45816)) Then
                    Dim factSeparators(App.ManifestKeyHolder.GetInt(189864) - 1) As String
                    factSeparators(App.ManifestKeyHolder.GetInt(189868)) = App.ManifestDataHolder.GetString2(329908)
                    Dim oAl_fact As String() = App.StringSplitter.Split(xsd_FACT_ID, factSeparators, CType(App.ManifestKeyHolder.GetInt(189872), StringSplitOptions))
                    ' This length check guards the fixed index read on the next line.
                    If oAl_fact.Length > App.ManifestKeyHolder.GetInt(189876) Then
                        strFC = App.StringConverter2.AsString(App.StringReplacer.Replace(oAl_fact(App.ManifestKeyHolder.GetInt(189880)), App.ManifestDataHolder.GetString2(329931), ""))
                    End If
                End If
            End If

            If App.ListCounter.Count(oAl_AY_DT) > App.ManifestKeyHolder.GetInt(189884) Then
                For i As Integer = App.ManifestKeyHolder.GetInt(189892) To App.ListCounter.Count(oAl_AY_DT) - App.ManifestKeyHolder.GetInt(189888) Step App.ManifestKeyHolder.GetInt(190296)
                    ' When set, a row is skipped before any key is built if its label column has a
                    ' lookup value. Nothing is written for it and nothing is added to _seenKeys.
                    If _skipEmptyRows Then
                        Dim oRowSkip As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                        Dim skipArgs(App.ManifestKeyHolder.GetInt(189896) - 1) As Object
                        skipArgs(App.ManifestKeyHolder.GetInt(189900)) = App.ManifestDataHolder.GetString2(81672)
                        If HasLookupValue(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(oRowSkip, skipArgs, Nothing))) Then Continue For
                    End If
                    ' These are cleared for each row so that the previous row's key parts do not
                    ' leak into this one.
                    strDIFFERENT = ""
                    strNumb_F = ""
                    Dim strValue As String
                    Dim oAl_parts As String()
                    ' This loop builds strNumb_F, the dimension part of the key, from the distinct
                    ' rows. strNumb_D is assigned only inside it. When oAl_temp_CYYYY is empty,
                    ' strNumb_D keeps the previous row's value (empty on the first row), and that
                    ' value is sent with the insert.
                    For index_temp_CYYYY As Integer = App.ManifestKeyHolder.GetInt(189908) To App.ListCounter.Count(oAl_temp_CYYYY) - App.ManifestKeyHolder.GetInt(189904) Step App.ManifestKeyHolder.GetInt(189988)
                        Dim oRowLabel As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                        Dim labelArgs(App.ManifestKeyHolder.GetInt(189912) - 1) As Object
                        labelArgs(App.ManifestKeyHolder.GetInt(189916)) = App.ManifestDataHolder.GetString2(81672)
                        strNumb_D = App.StringConverter.ToText(App.LateIndexReader.InvokeGet(oRowLabel, labelArgs, Nothing))
                        Dim oRowName As Object = App.IndexedItemReader.GetItem(oAl_temp_CYYYY, index_temp_CYYYY)
                        Dim nameArgs(App.ManifestKeyHolder.GetInt(189920) - 1) As Object
                        nameArgs(App.ManifestKeyHolder.GetInt(189924)) = App.ManifestDataHolder.GetString2(21113)
                        strDIFFERENT = App.StringConverter.ToText(App.LateIndexReader.InvokeGet(oRowName, nameArgs, Nothing))
                        Dim ibo_IsSet As Boolean = App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.TextConverter.Normalize(strNumb_D)), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(329645)))
                        If App.StringComparer.CompareString(strDIFFERENT, "", App.ManifestKeyHolder.GetInt(189928) <> 0) <> 0 Then
                            Dim partSeparators(App.ManifestKeyHolder.GetInt(189932) - 1) As String
                            partSeparators(App.ManifestKeyHolder.GetInt(189936)) = App.ManifestDataHolder.GetString2(12799)
                            ' Empty parts are dropped and the rest are trimmed before they are
                            ' joined again. A stray or padded separator therefore does not change
                            ' the key.
                            oAl_parts = App.StringSplitter.Split(strDIFFERENT, partSeparators, CType(App.ManifestKeyHolder.GetInt(189940), StringSplitOptions))
                            Dim oAl_filtered As IEnumerable(Of String) = oAl_parts.Where(Function(part) part <> "")
                            oAl_parts = oAl_filtered.Select(Function(part) part.Trim()).ToArray()
                            strDIFFERENT = ""
                            ' Both branches rebuild strDIFFERENT from the same parts with the same
                            ' separator. They differ only in loop bounds, chosen by whether this
                            ' row's label equals one fixed label.
                            If App.StringComparer.CompareString(App.StringConverter2.AsString(strNumb_D), App.StringConverter2.ToText(App.ManifestDataHolder.GetString2(330586)), App.ManifestKeyHolder.GetInt(189944) <> 0) = 0 Then
                                For ff As Integer = oAl_parts.Length - App.ManifestKeyHolder.GetInt(189948) To App.ManifestKeyHolder.GetInt(189956) Step App.ManifestKeyHolder.GetInt(189952)
                                    strDIFFERENT = App.FilterBuilder2.BuildFilter(strDIFFERENT, App.ManifestDataHolder.GetString2(12799), oAl_parts(ff), App.ManifestDataHolder.GetString2(12799))
                                Next
                            Else
                                For ht As Integer = oAl_parts.Length - App.ManifestKeyHolder.GetInt(189960) To App.ManifestKeyHolder.GetInt(189968) Step App.ManifestKeyHolder.GetInt(189964)
                                    strDIFFERENT = App.FilterBuilder2.BuildFilter(strDIFFERENT, App.ManifestDataHolder.GetString2(12799), oAl_parts(ht), App.ManifestDataHolder.GetString2(12799))
                                Next
                            End If
                            ' Rejoining leaves separators doubled, so they are collapsed into one
                            ' and then the configured character is trimmed from the ends. Without
                            ' this, two equal keys could differ only in separators and miss each
                            ' other in _seenKeys.
                            Dim strJoined As String = App.StringReplacer.Replace(strDIFFERENT, App.ManifestDataHolder.GetString2(330669), App.ManifestDataHolder.GetString2(12799))
                            Dim trimChars(App.ManifestKeyHolder.GetInt(189972) - 1) As Char
                            trimChars(App.ManifestKeyHolder.GetInt(189976)) = ChrW(App.ManifestKeyHolder.GetInt(189980))
                            strDIFFERENT = App.CharTrimmer.TrimChars(strJoined, trimChars)
                        End If
                        ' When the caller's list has this exact count, only the first distinct row
                        ' contributes and the loop stops.
                        If App.ListCounter.Count(oAl_CYYYY) = App.ManifestKeyHolder.GetInt(189984) Then
                            strNumb_F = App.FilterBuilder3.BuildFilter(strNumb_F, strDIFFERENT, App.ManifestDataHolder.GetString2(12799))
                            Exit For
                        End If
                        ' A part that strNumb_F already contains is not appended again.
                        If Not App.StringMatcher.Contains(strNumb_F, strDIFFERENT) Then
                            strNumb_F = App.FilterBuilder3.BuildFilter(strNumb_F, strDIFFERENT, App.ManifestDataHolder.GetString2(12799))
                        End If
                    Next
                    Dim oRowCode As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                    Dim codeArgs(App.ManifestKeyHolder.GetInt(189992) - 1) As Object
                    codeArgs(App.ManifestKeyHolder.GetInt(189996)) = App.ManifestDataHolder.GetString2(21130)
                    strValue = App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(oRowCode, codeArgs, Nothing))
                    Dim strQueryId As String
                    Dim oResult As Object
                    Dim dValue As Double
                    ' Date-like values are written only when strNDRPT_ID matches the default
                    ' number or currency format setting. Other values take the Else branch and are
                    ' written whatever the report ID.
                    If IsDateText(strValue) Then
                        If App.StringComparer.CompareString(strNDRPT_ID, App.AppSettings.DefaultNumberFormat, App.ManifestKeyHolder.GetInt(190000) <> 0) = App.ManifestKeyHolder.GetInt(190004) Or App.StringComparer.CompareString(strNDRPT_ID, App.AppSettings.DefaultCurrencyFormat, App.ManifestKeyHolder.GetInt(190008) <> 0) = App.ManifestKeyHolder.GetInt(190012) Then
                            Dim oSeen As Hashtable = _seenKeys
                            Dim strCheckPrefix As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), strNumb_F)
                            Dim oRowCheck As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                            Dim checkArgs(App.ManifestKeyHolder.GetInt(190016) - 1) As Object
                            checkArgs(App.ManifestKeyHolder.GetInt(190020)) = App.ManifestDataHolder.GetString2(21113)
                            ' The key is the prefix plus the row's name column, normalized, then a
                            ' separator and strNDRPT_ID. The same name therefore counts as new
                            ' under another report ID.
                            If App.HashLookup.GetValue(oSeen, App.FilterBuilder3.BuildFilter(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.StringJoiner2.Join(strCheckPrefix, App.LateIndexReader.InvokeGet(oRowCheck, checkArgs, Nothing))))), App.ManifestDataHolder.GetString2(59025), strNDRPT_ID)) Is Nothing Then
                                Dim oSeenAdd As Hashtable = _seenKeys
                                Dim strAddPrefix As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), strNumb_F)
                                Dim oRowAdd As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                                Dim addArgs(App.ManifestKeyHolder.GetInt(190024) - 1) As Object
                                addArgs(App.ManifestKeyHolder.GetInt(190028)) = App.ManifestDataHolder.GetString2(21113)
                                ' This key must be built exactly as in the lookup above, or
                                ' duplicates would pass the check. It is added before the insert
                                ' runs, so a failed insert still leaves the key marked as seen,
                                ' and that row is skipped for the rest of the session.
                                App.HashAdder.AddEntry(oSeenAdd, App.FilterBuilder3.BuildFilter(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.StringJoiner2.Join(strAddPrefix, App.LateIndexReader.InvokeGet(oRowAdd, addArgs, Nothing))))), App.ManifestDataHolder.GetString2(59025), strNDRPT_ID), "")
                                ' The ID value comes from the same prefix-plus-name text as the
                                ' key, put through two late-bound member calls on that text.
                                Dim oParamId As OleDbParameter = App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(37901))
                                Dim strIdPrefix As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), strNumb_F)
                                Dim oRowId As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                                Dim idArgs(App.ManifestKeyHolder.GetInt(190032) - 1) As Object
                                idArgs(App.ManifestKeyHolder.GetInt(190036)) = App.ManifestDataHolder.GetString2(21113)
                                Dim oIdSource As Object = App.StringJoiner2.Join(strIdPrefix, App.LateIndexReader.InvokeGet(oRowId, idArgs, Nothing))
                                Dim strIdMember As String = App.ManifestDataHolder.GetString2(76585)
                                Dim idMemberArgs(App.ManifestKeyHolder.GetInt(190040) - 1) As Object
                                idMemberArgs(App.ManifestKeyHolder.GetInt(190044)) = App.ManifestDataHolder.GetString2(330669)
                                idMemberArgs(App.ManifestKeyHolder.GetInt(190048)) = App.ManifestDataHolder.GetString2(12799)
                                App.ParameterSetter.SetValue(oParamId, App.ValueUnwrapper.GetObject(App.MemberInvoker2.InvokeSheetMember(App.MemberInvoker2.InvokeSheetMember(oIdSource, Nothing, strIdMember, idMemberArgs, Nothing, Nothing, Nothing), Nothing, App.ManifestDataHolder.GetString2(131201), New Object(App.ManifestKeyHolder.GetInt(190052) - 1) {}, Nothing, Nothing, Nothing)))
                                ' These parameters are deliberately set to empty strings instead
                                ' of being left alone, because the shared command would otherwise
                                ' resend the last row's values.
                                App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(330678)), "")
                                App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(329971)), strFC)
                                App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(330705)), "")
                                App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(330230)), strNumb_D)
                                App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(28440)), "")
                                ' The value is formatted by item type. One type splits strNumb
                                ' into three slices and joins the formatted slices with a
                                ' separator. Another is divided by _scaleFactor. Any other type is
                                ' sent as the raw text.
                                If App.StringMatcher.Contains(App.TextNormalizer.Normalize(strCYYYY), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(129940))) Then
                                    Dim oParamText As OleDbParameter = App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(131109))
                                    Dim textParts(App.ManifestKeyHolder.GetInt(190056) - 1) As String
                                    Dim iPart1 As Integer = App.ManifestKeyHolder.GetInt(190060)
                                    dValue = App.NumberConverter.Format(App.StringSlicer.Substring(strNumb, App.ManifestKeyHolder.GetInt(190064)))
                                    textParts(iPart1) = App.NumberFormatter.ToText(dValue, App.ManifestDataHolder.GetString2(150242))
                                    textParts(App.ManifestKeyHolder.GetInt(190068)) = App.ManifestDataHolder.GetString2(6934)
                                    Dim iPart2 As Integer = App.ManifestKeyHolder.GetInt(190072)
                                    dValue = App.NumberConverter.Format(App.SubstringExtractor.Slice(strNumb, App.ManifestKeyHolder.GetInt(190076), App.ManifestKeyHolder.GetInt(190080)))
                                    textParts(iPart2) = App.NumberFormatter.ToText(dValue, App.ManifestDataHolder.GetString2(150242))
                                    textParts(App.ManifestKeyHolder.GetInt(190084)) = App.ManifestDataHolder.GetString2(6934)
                                    Dim iPart3 As Integer = App.ManifestKeyHolder.GetInt(190088)
                                    dValue = App.NumberConverter.Format(App.SubstringExtractor.Slice(strNumb, App.ManifestKeyHolder.GetInt(190092), App.ManifestKeyHolder.GetInt(190096)))
                                    textParts(iPart3) = App.NumberFormatter.ToText(dValue, App.ManifestDataHolder.GetString2(150231))
                                    App.ParameterSetter.SetValue(oParamText, App.ArrayJoiner.JoinValues(textParts))
                                ElseIf App.StringMatcher.Contains(App.TextNormalizer.Normalize(strCYYYY), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(129509))) Then
                                    Dim oParamScaled As OleDbParameter = App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(131109))
                                    ' The division is followed by a round trip through the format
                                    ' string, so the stored number carries the formatted
                                    ' precision. For example, strNumb "2500000" with _scaleFactor
                                    ' 100000 gives 25.
                                    dValue = App.NumberConverter.Format(strNumb) / _scaleFactor
                                    dValue = App.NumberConverter.Format(App.NumberFormatter.ToText(dValue, App.ManifestDataHolder.GetString2(150096)))
                                    App.ParameterSetter.SetValue(oParamScaled, App.DoubleBoxer.ToText(dValue))
                                Else
                                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(131109)), strNumb)
                                End If
                                Dim oParamDepth As OleDbParameter = App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(140543))
                                ' In the date branch the depth parameter is strNDRPT_ID as an
                                ' integer plus a configured offset. The Else branch sends
                                ' strNDRPT_ID unchanged.
                                Dim iDepth As Integer = App.Converter.ToInteger(strNDRPT_ID) + App.ManifestKeyHolder.GetInt(190100)
                                App.ParameterSetter.SetValue(oParamDepth, App.IndexBoxer.ToText(iDepth))
                                Dim oParamEng As OleDbParameter = App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(330742))
                                Dim oRowEng As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                                Dim engArgs(App.ManifestKeyHolder.GetInt(190104) - 1) As Object
                                engArgs(App.ManifestKeyHolder.GetInt(190108)) = App.ManifestDataHolder.GetString2(28060)
                                App.ParameterSetter.SetValue(oParamEng, App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(oRowEng, engArgs, Nothing)))
                                strQueryId = App.ManifestDataHolder.GetString2(330765)
                                ' The insert goes through the remote server using the current
                                ' report subtitle and message settings, together with the
                                ' command's state.
                                oResult = App.ValueUnwrapper.GetObject(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, strQueryId, App.AppSettings.LastMessage, App.SessionState.GetCommand(_command2)))
                                Dim ibo_IsRun11 As Boolean = App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(App.StringComparer.CompareString(App.AppSettings.LastMessage, "", App.ManifestKeyHolder.GetInt(190112) <> 0) <> App.ManifestKeyHolder.GetInt(190116), App.ValueEqualityChecker.Compare(oResult, App.ManifestKeyHolder.GetInt(190120), App.ManifestKeyHolder.GetInt(190124) <> 0)))
                                ' Fact text is stored only when a fact ID was passed. It is built
                                ' from the same prefix-plus-name text and the same member calls as
                                ' the ID parameter.
                                If App.StringComparer.CompareString(xsd_FACT_ID, "", App.ManifestKeyHolder.GetInt(190128) <> 0) <> 0 Then
                                    Dim strHtmlPrefix As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), strNumb_F)
                                    Dim oRowHtml As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                                    Dim htmlArgs(App.ManifestKeyHolder.GetInt(190132) - 1) As Object
                                    htmlArgs(App.ManifestKeyHolder.GetInt(190136)) = App.ManifestDataHolder.GetString2(21113)
                                    Dim oHtmlSource As Object = App.StringJoiner2.Join(strHtmlPrefix, App.LateIndexReader.InvokeGet(oRowHtml, htmlArgs, Nothing))
                                    Dim strHtmlMember As String = App.ManifestDataHolder.GetString2(76585)
                                    Dim htmlMemberArgs(App.ManifestKeyHolder.GetInt(190140) - 1) As Object
                                    htmlMemberArgs(App.ManifestKeyHolder.GetInt(190144)) = App.ManifestDataHolder.GetString2(330669)
                                    htmlMemberArgs(App.ManifestKeyHolder.GetInt(190148)) = App.ManifestDataHolder.GetString2(12799)
                                    Dim strLabelValue As String = App.StringConverter.ToText(App.MemberInvoker2.InvokeSheetMember(App.MemberInvoker2.InvokeSheetMember(oHtmlSource, Nothing, strHtmlMember, htmlMemberArgs, Nothing, Nothing, Nothing), Nothing, App.ManifestDataHolder.GetString2(131201), New Object(App.ManifestKeyHolder.GetInt(190152) - 1) {}, Nothing, Nothing, Nothing))
                                    Dim strFactId As String = App.TextConverter.Normalize(xsd_FACT_ID)
                                    Dim strHtmlText As String = App.TextConverter.Normalize(strLabelValue)
                                    ' The third argument here is the integer-plus-offset form of
                                    ' strNDRPT_ID, matching the depth parameter of this branch.
                                    iDepth = App.Converter.ToInteger(strNDRPT_ID) + App.ManifestKeyHolder.GetInt(190156)
                                    StoreHtmlText(strFactId, strHtmlText, App.TextConverter.Normalize(App.IndexBoxer.ToText(iDepth)))
                                End If
                            End If
                        End If
                    Else
                        ' This branch repeats the date branch except for the report-ID filter, the
                        ' depth value and the third argument to StoreHtmlText. A change to key
                        ' building or parameters usually has to be made in both branches.
                        Dim oSeen As Hashtable = _seenKeys
                        Dim strCheckPrefix As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), strNumb_F)
                        Dim oRowCheck As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                        Dim checkArgs(App.ManifestKeyHolder.GetInt(190160) - 1) As Object
                        checkArgs(App.ManifestKeyHolder.GetInt(190164)) = App.ManifestDataHolder.GetString2(21113)
                        ' This lookup key must stay identical to the one added on the next lines
                        ' and to the one in the date branch, or the same row could be inserted
                        ' twice.
                        If App.HashLookup.GetValue(oSeen, App.FilterBuilder3.BuildFilter(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.StringJoiner2.Join(strCheckPrefix, App.LateIndexReader.InvokeGet(oRowCheck, checkArgs, Nothing))))), App.ManifestDataHolder.GetString2(59025), strNDRPT_ID)) Is Nothing Then
                            Dim oSeenAdd As Hashtable = _seenKeys
                            Dim strAddPrefix As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), strNumb_F)
                            Dim oRowAdd As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                            Dim addArgs(App.ManifestKeyHolder.GetInt(190168) - 1) As Object
                            addArgs(App.ManifestKeyHolder.GetInt(190172)) = App.ManifestDataHolder.GetString2(21113)
                            ' Here too the key is recorded before the insert runs, so a failed
                            ' insert is not retried for this key.
                            App.HashAdder.AddEntry(oSeenAdd, App.FilterBuilder3.BuildFilter(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.StringJoiner2.Join(strAddPrefix, App.LateIndexReader.InvokeGet(oRowAdd, addArgs, Nothing))))), App.ManifestDataHolder.GetString2(59025), strNDRPT_ID), "")
                            Dim oParamId As OleDbParameter = App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(37901))
                            Dim strIdPrefix As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), strNumb_F)
                            Dim oRowId As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                            Dim idArgs(App.ManifestKeyHolder.GetInt(190176) - 1) As Object
                            idArgs(App.ManifestKeyHolder.GetInt(190180)) = App.ManifestDataHolder.GetString2(21113)
                            Dim oIdSource As Object = App.StringJoiner2.Join(strIdPrefix, App.LateIndexReader.InvokeGet(oRowId, idArgs, Nothing))
                            Dim strIdMember As String = App.ManifestDataHolder.GetString2(76585)
                            Dim idMemberArgs(App.ManifestKeyHolder.GetInt(190184) - 1) As Object
                            idMemberArgs(App.ManifestKeyHolder.GetInt(190188)) = App.ManifestDataHolder.GetString2(330669)
                            idMemberArgs(App.ManifestKeyHolder.GetInt(190192)) = App.ManifestDataHolder.GetString2(12799)
                            App.ParameterSetter.SetValue(oParamId, App.ValueUnwrapper.GetObject(App.MemberInvoker2.InvokeSheetMember(App.MemberInvoker2.InvokeSheetMember(oIdSource, Nothing, strIdMember, idMemberArgs, Nothing, Nothing, Nothing), Nothing, App.ManifestDataHolder.GetString2(131201), New Object(App.ManifestKeyHolder.GetInt(190196) - 1) {}, Nothing, Nothing, Nothing)))
                            App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(330678)), "")
                            App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(329971)), strFC)
                            App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(330705)), "")
                            App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(330230)), strNumb_D)
                            App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(28440)), "")
                            If App.StringMatcher.Contains(App.TextNormalizer.Normalize(strCYYYY), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(129940))) Then
                                Dim oParamText As OleDbParameter = App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(131109))
                                Dim textParts(App.ManifestKeyHolder.GetInt(190200) - 1) As String
                                Dim iPart1 As Integer = App.ManifestKeyHolder.GetInt(190204)
                                dValue = App.NumberConverter.Format(App.StringSlicer.Substring(strNumb, App.ManifestKeyHolder.GetInt(190208)))
                                textParts(iPart1) = App.NumberFormatter.ToText(dValue, App.ManifestDataHolder.GetString2(150242))
                                textParts(App.ManifestKeyHolder.GetInt(190212)) = App.ManifestDataHolder.GetString2(6934)
                                Dim iPart2 As Integer = App.ManifestKeyHolder.GetInt(190216)
                                dValue = App.NumberConverter.Format(App.SubstringExtractor.Slice(strNumb, App.ManifestKeyHolder.GetInt(190220), App.ManifestKeyHolder.GetInt(190224)))
                                textParts(iPart2) = App.NumberFormatter.ToText(dValue, App.ManifestDataHolder.GetString2(150242))
                                textParts(App.ManifestKeyHolder.GetInt(190228)) = App.ManifestDataHolder.GetString2(6934)
                                Dim iPart3 As Integer = App.ManifestKeyHolder.GetInt(190232)
                                dValue = App.NumberConverter.Format(App.SubstringExtractor.Slice(strNumb, App.ManifestKeyHolder.GetInt(190236), App.ManifestKeyHolder.GetInt(190240)))
                                textParts(iPart3) = App.NumberFormatter.ToText(dValue, App.ManifestDataHolder.GetString2(150231))
                                App.ParameterSetter.SetValue(oParamText, App.ArrayJoiner.JoinValues(textParts))
                            ElseIf App.StringMatcher.Contains(App.TextNormalizer.Normalize(strCYYYY), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(129509))) Then
                                Dim oParamScaled As OleDbParameter = App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(131109))
                                dValue = App.NumberConverter.Format(strNumb) / _scaleFactor
                                dValue = App.NumberConverter.Format(App.NumberFormatter.ToText(dValue, App.ManifestDataHolder.GetString2(150096)))
                                App.ParameterSetter.SetValue(oParamScaled, App.DoubleBoxer.ToText(dValue))
                            Else
                                App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(131109)), strNumb)
                            End If
                            ' strNDRPT_ID is sent as given. The date branch adds an offset to it
                            ' instead.
                            App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(140543)), strNDRPT_ID)
                            Dim oParamEng As OleDbParameter = App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(_command2), App.ManifestDataHolder.GetString2(330742))
                            Dim oRowEng As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                            Dim engArgs(App.ManifestKeyHolder.GetInt(190244) - 1) As Object
                            engArgs(App.ManifestKeyHolder.GetInt(190248)) = App.ManifestDataHolder.GetString2(28060)
                            App.ParameterSetter.SetValue(oParamEng, App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(oRowEng, engArgs, Nothing)))
                            Dim strInsertId As String = App.ManifestDataHolder.GetString2(330765)
                            Dim oInsertResult As Object = App.ValueUnwrapper.GetObject(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, strInsertId, App.AppSettings.LastMessage, App.SessionState.GetCommand(_command2)))
                            Dim ibo_IsRun11 As Boolean = App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(App.StringComparer.CompareString(App.AppSettings.LastMessage, "", App.ManifestKeyHolder.GetInt(190252) <> 0) <> App.ManifestKeyHolder.GetInt(190256), App.ValueEqualityChecker.Compare(oInsertResult, App.ManifestKeyHolder.GetInt(190260), App.ManifestKeyHolder.GetInt(190264) <> 0)))
                            If App.StringComparer.CompareString(xsd_FACT_ID, "", App.ManifestKeyHolder.GetInt(190268) <> 0) <> 0 Then
                                Dim strHtmlPrefix As String = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), strNumb_F)
                                Dim oRowHtml As Object = App.IndexedItemReader.GetItem(oAl_AY_DT, i)
                                Dim htmlArgs(App.ManifestKeyHolder.GetInt(190272) - 1) As Object
                                htmlArgs(App.ManifestKeyHolder.GetInt(190276)) = App.ManifestDataHolder.GetString2(21113)
                                Dim oHtmlSource As Object = App.StringJoiner2.Join(strHtmlPrefix, App.LateIndexReader.InvokeGet(oRowHtml, htmlArgs, Nothing))
                                Dim strHtmlMember As String = App.ManifestDataHolder.GetString2(76585)
                                Dim htmlMemberArgs(App.ManifestKeyHolder.GetInt(190280) - 1) As Object
                                htmlMemberArgs(App.ManifestKeyHolder.GetInt(190284)) = App.ManifestDataHolder.GetString2(330669)
                                htmlMemberArgs(App.ManifestKeyHolder.GetInt(190288)) = App.ManifestDataHolder.GetString2(12799)
                                Dim strLabelValue As String = App.StringConverter.ToText(App.MemberInvoker2.InvokeSheetMember(App.MemberInvoker2.InvokeSheetMember(oHtmlSource, Nothing, strHtmlMember, htmlMemberArgs, Nothing, Nothing, Nothing), Nothing, App.ManifestDataHolder.GetString2(131201), New Object(App.ManifestKeyHolder.GetInt(190292) - 1) {}, Nothing, Nothing, Nothing))
                                Dim strFactId As String = App.TextConverter.Normalize(xsd_FACT_ID)
                                Dim strHtmlText As String = App.TextConverter.Normalize(strLabelValue)
                                ' The report ID is sent through a number round trip, so for
                                ' example "07" is stored as its numeric text rather than the
                                ' original string.
                                dValue = App.NumberConverter.Format(strNDRPT_ID)
                                StoreHtmlText(strFactId, strHtmlText, App.DoubleBoxer.ToText(dValue))
                            End If
                        End If
                        strNumb_F = ""
                    End If
                    strNumb_F = ""
                Next
                strNumb_F = ""
            End If
        Catch ex As Exception
            ' Rows already inserted before the error stay written, and their keys remain in
            ' _seenKeys.
            MsgBox(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(331221), App.ExceptionFormatter.FormatMessage(ex)), CType(App.ManifestKeyHolder.GetInt(190300), MsgBoxStyle))
        End Try

    End Sub

End Class
