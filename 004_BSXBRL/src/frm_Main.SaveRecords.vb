Imports App

Partial Public Class frm_Main
    Inherits Form

    ''' <summary>
    ''' Looks up the rows stored for elementName, then sends one write through _remoteServer for
    ''' each row whose key field is not yet in _seenKeys for this contextId, and can also record
    ''' htmlText through StoreHtmlText. The parameter values go into the shared _command, so every
    ''' write overwrites what the previous row left there. Any exception ends the whole call in the
    ''' Catch below, and rows after the failing one are not written.
    ''' </summary>
    Private Sub SaveRecords(rawValue As String, contextId As String, elementName As String, Optional htmlText As String = "")
        Try
            Dim rows As ArrayList = Nothing
            Dim dataType As String = ""
            ' AppSettings.Encoding picks the source. One pair reads rows with QueryFactRows and
            ' takes the periodtype column of CompanyFacts through LookupValueByName. The other
            ' uses QueryReportRows and the dateinstant column of CompanyFacts_Presentation through
            ' LookupFirstValue. Both lookups return "" when no row matches, and that "" still goes
            ' through the type tests below. Or does not short-circuit, so both comparisons always
            ' run.
            If App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21567), ManifestKeyHolder.GetInt(189404) <> 0) = ManifestKeyHolder.GetInt(189408) Or
                App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(189412) <> 0) = ManifestKeyHolder.GetInt(189416) Then
                rows = CType(QueryFactRows(elementName), ArrayList)
                dataType = LookupValueByName(elementName)
            Else
                rows = CType(QueryReportRows(elementName), ArrayList)
                dataType = LookupFirstValue(elementName)
            End If
            ' noteKey is the same for every row written by this call. It stays "" when htmlText is
            ' empty, lacks the marker, or splits into too few parts.
            Dim noteKey As String = ""
            Dim parts As String()
            If App.StringComparer.CompareString(htmlText, "", ManifestKeyHolder.GetInt(189420) <> 0) <> 0 Then
                If StringMatcher.Contains(htmlText, ManifestDataHolder.GetString2(45816)) Then
                    ' Only one slot of the separator array is filled, and any other slots stay
                    ' Nothing.
                    Dim separators As String() = New String(ManifestKeyHolder.GetInt(189424) - 1) {}
                    separators(ManifestKeyHolder.GetInt(189428)) = ManifestDataHolder.GetString2(329908)
                    parts = StringSplitter.Split(htmlText, separators, CType(ManifestKeyHolder.GetInt(189432), StringSplitOptions))
                    ' The length check guards the index read on the next line. Without it, a short
                    ' split would throw and end the whole call through the Catch.
                    If parts.Length > ManifestKeyHolder.GetInt(189436) Then
                        ' The chosen part has a fixed substring removed, and the rest becomes
                        ' noteKey.
                        noteKey = StringConverter2.AsString(StringReplacer.Replace(parts(ManifestKeyHolder.GetInt(189440)), ManifestDataHolder.GetString2(329931), ""))
                    End If
                End If
            End If
            ' The cleaned and normalised dataType is tested against seven marker strings. Each
            ' Contains result becomes 1 or 0 and is compared with its own configured number. The
            ' first branch runs only when all seven comparisons hold, and otherwise the ElseIf
            ' branch runs. And does not short-circuit, so all seven tests are evaluated each time,
            ' and each repeats the same Clean, AsString and Normalize chain.
            If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dataType))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(189444)) And
                (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dataType))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(189448)) And
                (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dataType))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(189452)) And
                (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dataType))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))), 1, 0) = ManifestKeyHolder.GetInt(189456)) And
                (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dataType))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))), 1, 0) = ManifestKeyHolder.GetInt(189460)) And
                (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dataType))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))), 1, 0) = ManifestKeyHolder.GetInt(189464)) And
                (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dataType))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))), 1, 0) = ManifestKeyHolder.GetInt(189468)) Then
                ' An empty row list writes nothing. The loop bounds and step come from configured
                ' numbers, as in the other branch.
                If ListCounter.Count(rows) > ManifestKeyHolder.GetInt(189472) Then
                    For index As Integer = ManifestKeyHolder.GetInt(189480) To ListCounter.Count(rows) - ManifestKeyHolder.GetInt(189476) Step ManifestKeyHolder.GetInt(189588)
                        ' Only this branch honours _skipEmptyRows. The other branch never filters
                        ' rows this way.
                        If _skipEmptyRows Then
                            ' Each field read is a late-bound indexed get on the row, with a
                            ' one-slot argument array holding the field name. The same field name
                            ' is read for the skip test, the duplicate key, the id parameter and
                            ' the HTML row key.
                            Dim emptyRow As Object = IndexedItemReader.GetItem(rows, index)
                            Dim emptyArgs As Object() = New Object(ManifestKeyHolder.GetInt(189484) - 1) {}
                            emptyArgs(ManifestKeyHolder.GetInt(189488)) = ManifestDataHolder.GetString2(21113)
                            ' A skipped row leaves no _seenKeys entry, so a later call with the
                            ' flag off can still write it.
                            If Not Checks.Matches(TextNormalizer.Normalize(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(emptyRow, emptyArgs, Nothing))), ManifestDataHolder.GetString2(329952)) Then
                                Continue For
                            End If
                        End If
                        Dim lookupRow As Object = IndexedItemReader.GetItem(rows, index)
                        Dim lookupArgs As Object() = New Object(ManifestKeyHolder.GetInt(189492) - 1) {}
                        lookupArgs(ManifestKeyHolder.GetInt(189496)) = ManifestDataHolder.GetString2(21113)
                        ' The duplicate key joins the normalised key field, a separator string and
                        ' contextId. A missing key reads as Nothing, so only the first row with a
                        ' given field and contextId is written while _seenKeys keeps the entry. A
                        ' second row in rows with the same field value is passed over.
                        If HashLookup.GetValue(_seenKeys, FilterBuilder3.BuildFilter(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(lookupRow, lookupArgs, Nothing)))), ManifestDataHolder.GetString2(59025), contextId)) Is Nothing Then
                            Dim addRow As Object = IndexedItemReader.GetItem(rows, index)
                            Dim addArgs As Object() = New Object(ManifestKeyHolder.GetInt(189500) - 1) {}
                            addArgs(ManifestKeyHolder.GetInt(189504)) = ManifestDataHolder.GetString2(21113)
                            ' The key is recorded before the write. If anything after this line
                            ' throws, the row counts as written and is not retried while the entry
                            ' stays. The stored value is "" because only presence is checked.
                            ' StoreHtmlText also adds keys of its own form to _seenKeys, so both
                            ' kinds share one table.
                            HashAdder.AddEntry(_seenKeys, FilterBuilder3.BuildFilter(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(addRow, addArgs, Nothing)))), ManifestDataHolder.GetString2(59025), contextId), "")
                            ' Parameters are fetched from _command by name on every row. The id
                            ' takes the raw field object rather than its text, while the value
                            ' parameter below gets one of three forms chosen by dataType.
                            Dim idParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(37901))
                            Dim idRow As Object = IndexedItemReader.GetItem(rows, index)
                            Dim idArgs As Object() = New Object(ManifestKeyHolder.GetInt(189508) - 1) {}
                            idArgs(ManifestKeyHolder.GetInt(189512)) = ManifestDataHolder.GetString2(21113)
                            ParameterSetter.SetValue(idParameter, ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(idRow, idArgs, Nothing)))
                            ' A dataType containing this marker is treated as a date. Three slices
                            ' of rawValue are each converted to a number and formatted with a
                            ' pattern, then joined with a separator string between them. If
                            ' rawValue is too short for the slice positions, or a slice does not
                            ' convert, the exception ends the call in the Catch.
                            If StringMatcher.Contains(TextNormalizer.Normalize(dataType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129940))) Then
                                Dim dateParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(131109))
                                Dim dateParts As String() = New String(ManifestKeyHolder.GetInt(189516) - 1) {}
                                dateParts(ManifestKeyHolder.GetInt(189520)) = NumberFormatter.FormatValue(NumberConverter.Format(StringSlicer.Substring(rawValue, ManifestKeyHolder.GetInt(189524))), ManifestDataHolder.GetString2(150242))
                                dateParts(ManifestKeyHolder.GetInt(189528)) = ManifestDataHolder.GetString2(6934)
                                dateParts(ManifestKeyHolder.GetInt(189532)) = NumberFormatter.FormatValue(NumberConverter.Format(SubstringExtractor.Slice(rawValue, ManifestKeyHolder.GetInt(189536), ManifestKeyHolder.GetInt(189540))), ManifestDataHolder.GetString2(150242))
                                dateParts(ManifestKeyHolder.GetInt(189544)) = ManifestDataHolder.GetString2(6934)
                                dateParts(ManifestKeyHolder.GetInt(189548)) = NumberFormatter.FormatValue(NumberConverter.Format(SubstringExtractor.Slice(rawValue, ManifestKeyHolder.GetInt(189552), ManifestKeyHolder.GetInt(189556))), ManifestDataHolder.GetString2(150231))
                                ParameterSetter.SetValue(dateParameter, ArrayJoiner.JoinValues(dateParts))
                            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(dataType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129509))) Then
                                Dim amountParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(131109))
                                ' The amount is divided by _scaleFactor, so that field must be set
                                ' before this runs.
                                Dim amount As Double = NumberConverter.Format(rawValue) / _scaleFactor
                                ' Formatting the quotient with a fixed pattern and parsing it back
                                ' keeps only the precision that pattern allows, before the number
                                ' is turned into text.
                                amount = NumberConverter.Format(NumberFormatter.FormatValue(amount, ManifestDataHolder.GetString2(150096)))
                                ParameterSetter.SetValue(amountParameter, DoubleBoxer.ToText(amount))
                            Else
                                ' Any other type stores rawValue as given, with no conversion.
                                ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(131109)), rawValue)
                            End If
                            ' In this branch the context parameter receives contextId unchanged.
                            ' The date-text rows of the other branch add a constant to it first.
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(140543)), contextId)
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(329971)), noteKey)
                            ' This branch sets no unit parameter and uses its own command text,
                            ' which differs from the one used by both paths of the other branch.
                            Dim commandText As String = ManifestDataHolder.GetString2(329996)
                            ' The write goes through _remoteServer with
                            ' AppSettings.ReportSubtitle, AppSettings.LastMessage and the
                            ' parameter list taken from _command at this moment, so every
                            ' parameter must be set before this line.
                            Dim result As Object = ValueUnwrapper.GetObject(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, commandText, AppSettings.LastMessage, SessionState.GetParameterList(_command)))
                            ' If the message comparison returns -1, masking with &HFFFFFFFF before
                            ' CUInt turns it into 4294967295. A result of 1 stays 1, so either
                            ' non-zero result is a positive unsigned value when compared with the
                            ' configured number. That comparison is then combined with a check of
                            ' the write result.
                            Dim succeeded As Boolean = BoolConverter2.ToBoolean(BoolConverter.Combine(CUInt(CLng(App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(189560) <> 0)) And &HFFFFFFFFL) > CUInt(CLng(ManifestKeyHolder.GetInt(189564)) And &HFFFFFFFFL), ValueEqualityChecker.CompareObjects(result, ManifestKeyHolder.GetInt(189568), ManifestKeyHolder.GetInt(189572) <> 0)))
                            ' The HTML text is passed on once per written row, and only when
                            ' htmlText is not empty.
                            If App.StringComparer.CompareString(htmlText, "", ManifestKeyHolder.GetInt(189576) <> 0) <> 0 Then
                                Dim normalizedHtml As String = TextConverter.Normalize(htmlText)
                                Dim htmlRow As Object = IndexedItemReader.GetItem(rows, index)
                                Dim htmlArgs As Object() = New Object(ManifestKeyHolder.GetInt(189580) - 1) {}
                                htmlArgs(ManifestKeyHolder.GetInt(189584)) = ManifestDataHolder.GetString2(21113)
                                Dim rowKey As String = KeyConverter.ToKey(App.LateIndexReader.InvokeGet(htmlRow, htmlArgs, Nothing))
                                ' StoreHtmlText keys its own _seenKeys entry on the cleaned label
                                ' and the form, not on rowKey. Within one call both stay the same
                                ' for every row, so at most the first written row inserts the
                                ' text, and later rows find the key already there. Its own Catch
                                ' shows a message box instead of rethrowing, so a failure there
                                ' does not stop this loop. The form is contextId converted to a
                                ' number and back to text, and StoreHtmlText converts it again
                                ' with CDbl.
                                StoreHtmlText(normalizedHtml, rowKey, DoubleBoxer.ToText(NumberConverter.Format(contextId)))
                            End If
                        End If
                    Next
                End If
            ElseIf ListCounter.Count(rows) > ManifestKeyHolder.GetInt(189592) Then
                ' This branch runs when the type tests fail. Each row's other field, read under a
                ' different name, goes to IsDateText. Rows that pass are written only when the
                ' context test below holds, and rows that fail take the Else path at the end.
                For index As Integer = ManifestKeyHolder.GetInt(189600) To ListCounter.Count(rows) - ManifestKeyHolder.GetInt(189596) Step ManifestKeyHolder.GetInt(189852)
                    Dim dateRow As Object = IndexedItemReader.GetItem(rows, index)
                    Dim dateArgs As Object() = New Object(ManifestKeyHolder.GetInt(189604) - 1) {}
                    dateArgs(ManifestKeyHolder.GetInt(189608)) = ManifestDataHolder.GetString2(21130)
                    If IsDateText(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(dateRow, dateArgs, Nothing))) Then
                        ' Comparing contextId with AppSettings.DefaultNumberFormat and
                        ' AppSettings.DefaultCurrencyFormat decides whether a row that passed
                        ' IsDateText is written. When neither test holds, the row gets no write
                        ' and no _seenKeys entry. Or evaluates both comparisons.
                        If App.StringComparer.CompareString(contextId, AppSettings.DefaultNumberFormat, ManifestKeyHolder.GetInt(189612) <> 0) = ManifestKeyHolder.GetInt(189616) Or
                            App.StringComparer.CompareString(contextId, AppSettings.DefaultCurrencyFormat, ManifestKeyHolder.GetInt(189620) <> 0) = ManifestKeyHolder.GetInt(189624) Then
                            Dim lookupRow As Object = IndexedItemReader.GetItem(rows, index)
                            Dim lookupArgs As Object() = New Object(ManifestKeyHolder.GetInt(189628) - 1) {}
                            lookupArgs(ManifestKeyHolder.GetInt(189632)) = ManifestDataHolder.GetString2(21113)
                            ' The duplicate key uses the unchanged contextId, even though the
                            ' context parameter written below is shifted. A row written here and
                            ' one from the Else path with the same field and contextId share a
                            ' key, so only the first of them is written.
                            If HashLookup.GetValue(_seenKeys, FilterBuilder3.BuildFilter(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(lookupRow, lookupArgs, Nothing)))), ManifestDataHolder.GetString2(59025), contextId)) Is Nothing Then
                                Dim addRow As Object = IndexedItemReader.GetItem(rows, index)
                                Dim addArgs As Object() = New Object(ManifestKeyHolder.GetInt(189636) - 1) {}
                                addArgs(ManifestKeyHolder.GetInt(189640)) = ManifestDataHolder.GetString2(21113)
                                HashAdder.AddEntry(_seenKeys, FilterBuilder3.BuildFilter(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(addRow, addArgs, Nothing)))), ManifestDataHolder.GetString2(59025), contextId), "")
                                Dim idParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(37901))
                                Dim idRow As Object = IndexedItemReader.GetItem(rows, index)
                                Dim idArgs As Object() = New Object(ManifestKeyHolder.GetInt(189644) - 1) {}
                                idArgs(ManifestKeyHolder.GetInt(189648)) = ManifestDataHolder.GetString2(21113)
                                ParameterSetter.SetValue(idParameter, ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(idRow, idArgs, Nothing)))
                                ' The value parameter gets the same three-way choice of date,
                                ' scaled amount or raw text as in the first branch.
                                If StringMatcher.Contains(TextNormalizer.Normalize(dataType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129940))) Then
                                    Dim dateParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(131109))
                                    Dim dateParts As String() = New String(ManifestKeyHolder.GetInt(189652) - 1) {}
                                    dateParts(ManifestKeyHolder.GetInt(189656)) = NumberFormatter.FormatValue(NumberConverter.Format(StringSlicer.Substring(rawValue, ManifestKeyHolder.GetInt(189660))), ManifestDataHolder.GetString2(150242))
                                    dateParts(ManifestKeyHolder.GetInt(189664)) = ManifestDataHolder.GetString2(6934)
                                    dateParts(ManifestKeyHolder.GetInt(189668)) = NumberFormatter.FormatValue(NumberConverter.Format(SubstringExtractor.Slice(rawValue, ManifestKeyHolder.GetInt(189672), ManifestKeyHolder.GetInt(189676))), ManifestDataHolder.GetString2(150242))
                                    dateParts(ManifestKeyHolder.GetInt(189680)) = ManifestDataHolder.GetString2(6934)
                                    dateParts(ManifestKeyHolder.GetInt(189684)) = NumberFormatter.FormatValue(NumberConverter.Format(SubstringExtractor.Slice(rawValue, ManifestKeyHolder.GetInt(189688), ManifestKeyHolder.GetInt(189692))), ManifestDataHolder.GetString2(150231))
                                    ParameterSetter.SetValue(dateParameter, ArrayJoiner.JoinValues(dateParts))
                                ElseIf StringMatcher.Contains(TextNormalizer.Normalize(dataType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129509))) Then
                                    Dim amountParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(131109))
                                    Dim amount As Double = NumberConverter.Format(rawValue) / _scaleFactor
                                    amount = NumberConverter.Format(NumberFormatter.FormatValue(amount, ManifestDataHolder.GetString2(150096)))
                                    ParameterSetter.SetValue(amountParameter, DoubleBoxer.ToText(amount))
                                Else
                                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(131109)), rawValue)
                                End If
                                Dim contextParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(140543))
                                ' contextId is converted to a number, a configured constant is
                                ' added, and the sum is stored as text. On this path contextId
                                ' must therefore convert to a number, or the call ends in the
                                ' Catch.
                                ParameterSetter.SetValue(contextParameter, DoubleBoxer.ToText(NumberConverter.Format(contextId) + ManifestKeyHolder.GetConstant(189696)))
                                ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(329971)), noteKey)
                                ' Unlike the first branch, both paths here also set the unit
                                ' parameter from a separate row field, passed through
                                ' SessionState.Clean.
                                Dim unitParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(330230))
                                Dim unitRow As Object = IndexedItemReader.GetItem(rows, index)
                                Dim unitArgs As Object() = New Object(ManifestKeyHolder.GetInt(189704) - 1) {}
                                unitArgs(ManifestKeyHolder.GetInt(189708)) = ManifestDataHolder.GetString2(81672)
                                ParameterSetter.SetValue(unitParameter, SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(unitRow, unitArgs, Nothing))))
                                ' Both paths of this branch use this command text.
                                Dim commandText As String = ManifestDataHolder.GetString2(330245)
                                Dim result As Object = ValueUnwrapper.GetObject(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, commandText, AppSettings.LastMessage, SessionState.GetParameterList(_command)))
                                Dim succeeded As Boolean = BoolConverter2.ToBoolean(BoolConverter.Combine(CUInt(CLng(App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(189712) <> 0)) And &HFFFFFFFFL) > CUInt(CLng(ManifestKeyHolder.GetInt(189716)) And &HFFFFFFFFL), ValueEqualityChecker.CompareObjects(result, ManifestKeyHolder.GetInt(189720), ManifestKeyHolder.GetInt(189724) <> 0)))
                                If App.StringComparer.CompareString(htmlText, "", ManifestKeyHolder.GetInt(189728) <> 0) <> 0 Then
                                    Dim normalizedHtml As String = TextConverter.Normalize(htmlText)
                                    Dim htmlRow As Object = IndexedItemReader.GetItem(rows, index)
                                    Dim htmlArgs As Object() = New Object(ManifestKeyHolder.GetInt(189732) - 1) {}
                                    htmlArgs(ManifestKeyHolder.GetInt(189736)) = ManifestDataHolder.GetString2(21113)
                                    Dim rowKey As String = KeyConverter.ToKey(App.LateIndexReader.InvokeGet(htmlRow, htmlArgs, Nothing))
                                    ' The form handed to StoreHtmlText is shifted by a configured
                                    ' constant too, so its _seenKeys entry differs from the one
                                    ' the Else path makes for the same contextId.
                                    StoreHtmlText(normalizedHtml, rowKey, DoubleBoxer.ToText(NumberConverter.Format(contextId) + ManifestKeyHolder.GetConstant(189740)))
                                End If
                            End If
                        End If
                    Else
                        ' Rows failing IsDateText are written with no context test. The steps
                        ' match the date-text path, except that contextId is stored unchanged.
                        Dim otherLookupRow As Object = IndexedItemReader.GetItem(rows, index)
                        Dim otherLookupArgs As Object() = New Object(ManifestKeyHolder.GetInt(189748) - 1) {}
                        otherLookupArgs(ManifestKeyHolder.GetInt(189752)) = ManifestDataHolder.GetString2(21113)
                        If HashLookup.GetValue(_seenKeys, FilterBuilder3.BuildFilter(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(otherLookupRow, otherLookupArgs, Nothing)))), ManifestDataHolder.GetString2(59025), contextId)) Is Nothing Then
                            Dim otherAddRow As Object = IndexedItemReader.GetItem(rows, index)
                            Dim otherAddArgs As Object() = New Object(ManifestKeyHolder.GetInt(189756) - 1) {}
                            otherAddArgs(ManifestKeyHolder.GetInt(189760)) = ManifestDataHolder.GetString2(21113)
                            HashAdder.AddEntry(_seenKeys, FilterBuilder3.BuildFilter(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(otherAddRow, otherAddArgs, Nothing)))), ManifestDataHolder.GetString2(59025), contextId), "")
                            Dim otherIdParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(37901))
                            Dim otherIdRow As Object = IndexedItemReader.GetItem(rows, index)
                            Dim otherIdArgs As Object() = New Object(ManifestKeyHolder.GetInt(189764) - 1) {}
                            otherIdArgs(ManifestKeyHolder.GetInt(189768)) = ManifestDataHolder.GetString2(21113)
                            ParameterSetter.SetValue(otherIdParameter, ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(otherIdRow, otherIdArgs, Nothing)))
                            If StringMatcher.Contains(TextNormalizer.Normalize(dataType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129940))) Then
                                Dim otherDateParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(131109))
                                Dim otherDateParts As String() = New String(ManifestKeyHolder.GetInt(189772) - 1) {}
                                otherDateParts(ManifestKeyHolder.GetInt(189776)) = NumberFormatter.FormatValue(NumberConverter.Format(StringSlicer.Substring(rawValue, ManifestKeyHolder.GetInt(189780))), ManifestDataHolder.GetString2(150242))
                                otherDateParts(ManifestKeyHolder.GetInt(189784)) = ManifestDataHolder.GetString2(6934)
                                otherDateParts(ManifestKeyHolder.GetInt(189788)) = NumberFormatter.FormatValue(NumberConverter.Format(SubstringExtractor.Slice(rawValue, ManifestKeyHolder.GetInt(189792), ManifestKeyHolder.GetInt(189796))), ManifestDataHolder.GetString2(150242))
                                otherDateParts(ManifestKeyHolder.GetInt(189800)) = ManifestDataHolder.GetString2(6934)
                                otherDateParts(ManifestKeyHolder.GetInt(189804)) = NumberFormatter.FormatValue(NumberConverter.Format(SubstringExtractor.Slice(rawValue, ManifestKeyHolder.GetInt(189808), ManifestKeyHolder.GetInt(189812))), ManifestDataHolder.GetString2(150231))
                                ParameterSetter.SetValue(otherDateParameter, ArrayJoiner.JoinValues(otherDateParts))
                            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(dataType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129509))) Then
                                Dim otherAmountParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(131109))
                                Dim otherAmount As Double = NumberConverter.Format(rawValue) / _scaleFactor
                                otherAmount = NumberConverter.Format(NumberFormatter.FormatValue(otherAmount, ManifestDataHolder.GetString2(150096)))
                                ParameterSetter.SetValue(otherAmountParameter, DoubleBoxer.ToText(otherAmount))
                            Else
                                ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(131109)), rawValue)
                            End If
                            ' Here, as in the first branch, the context parameter gets contextId
                            ' as given.
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(140543)), contextId)
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(329971)), noteKey)
                            Dim otherUnitParameter As OleDbParameter = CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command), ManifestDataHolder.GetString2(330230))
                            Dim otherUnitRow As Object = IndexedItemReader.GetItem(rows, index)
                            Dim otherUnitArgs As Object() = New Object(ManifestKeyHolder.GetInt(189816) - 1) {}
                            otherUnitArgs(ManifestKeyHolder.GetInt(189820)) = ManifestDataHolder.GetString2(81672)
                            ' The Else path also sets the unit parameter, and it uses the same
                            ' command text as the date-text path.
                            ParameterSetter.SetValue(otherUnitParameter, SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(otherUnitRow, otherUnitArgs, Nothing))))
                            Dim otherCommandText As String = ManifestDataHolder.GetString2(330245)
                            Dim otherResult As Object = ValueUnwrapper.GetObject(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, otherCommandText, AppSettings.LastMessage, SessionState.GetParameterList(_command)))
                            Dim otherSucceeded As Boolean = BoolConverter2.ToBoolean(BoolConverter.Combine(CUInt(CLng(App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(189824) <> 0)) And &HFFFFFFFFL) > CUInt(CLng(ManifestKeyHolder.GetInt(189828)) And &HFFFFFFFFL), ValueEqualityChecker.CompareObjects(otherResult, ManifestKeyHolder.GetInt(189832), ManifestKeyHolder.GetInt(189836) <> 0)))
                            If App.StringComparer.CompareString(htmlText, "", ManifestKeyHolder.GetInt(189840) <> 0) <> 0 Then
                                Dim otherNormalizedHtml As String = TextConverter.Normalize(htmlText)
                                Dim otherHtmlRow As Object = IndexedItemReader.GetItem(rows, index)
                                Dim otherHtmlArgs As Object() = New Object(ManifestKeyHolder.GetInt(189844) - 1) {}
                                otherHtmlArgs(ManifestKeyHolder.GetInt(189848)) = ManifestDataHolder.GetString2(21113)
                                Dim otherRowKey As String = KeyConverter.ToKey(App.LateIndexReader.InvokeGet(otherHtmlRow, otherHtmlArgs, Nothing))
                                StoreHtmlText(otherNormalizedHtml, otherRowKey, DoubleBoxer.ToText(NumberConverter.Format(contextId)))
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' The exception is logged, then shown in a message box built from a format string and
            ' the exception message, and then ErrorHandler.Recover runs. Nothing is rethrown, so
            ' the caller cannot tell that rows were left unwritten. The failing row's _seenKeys
            ' entry stays if it was already added.
            ErrorLogger.LogException(ex)
            Dim answer As MsgBoxResult = MessageBoxHelper.Show(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(330493), ExceptionFormatter.FormatMessage(ex)), CType(ManifestKeyHolder.GetInt(189856), MsgBoxStyle), Nothing)
            ErrorHandler.Recover()
        End Try
    End Sub
End Class
