Imports System.Reflection
Imports RemoteClass
Imports System.Dynamic

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes one fact to the remote database once for each record returned by CollectRecords, then
    ''' may write one extra row built from EdiLabelID. Every insert reuses the shared
    ''' _insertCommand: its parameters are overwritten and the manifest SQL is run through
    ''' _remoteServer. Each written combination is recorded in _seenKeys for its period, and any
    ''' combination already recorded is skipped, so repeated calls do not insert duplicates.
    ''' Failures are appended to _lastError and shown to the user rather than thrown. Any exception
    ''' ends processing of the remaining rows and shows a message box.
    ''' </summary>
    Private Sub SaveFacts(ByVal factValue As String _
                          , ByVal periodIndex As String _
                          , ByVal elementName As String _
                          , ByVal contextKey As String _
                          , Optional ByVal LabelID As String = "" _
                          , Optional ByVal EdiLabelID As String = "" _
                          , Optional ByVal XbrlCnt_PreparerReport As String = "")

        Dim PreparerReportLabelValue As String
        Dim XBRLCNT_REP_EDI As String
        Dim ASDimVal As String
        Dim labelName As String
        ' Holds the records from CollectRecords. The For Each below casts each item to DataRow, so
        ' an item of any other type raises an exception that the Catch handles, and the rows after
        ' it are not processed.
        Dim comBiCntxt As ArrayList
        Dim segmentName As String
        Dim unitRef As String
        ' cachedId, segmentName, unitRef and ASDimVal are declared outside the loop. After the
        ' loop they still hold the values from the last row, and the extra row written after the
        ' loop relies on those values.
        Dim cachedId As String
        Dim ar() As String

        Try

            ' isFormElement is computed here, but nothing later in this method reads it.
            Dim isFormElement As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(elementName), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(338998)))

            ' Starts empty. It stays empty unless the preparer report contains the manifest marker
            ' and splits into enough pieces. Every insert below sends this value as its own
            ' parameter.
            PreparerReportLabelValue = ""

            ' Runs the extraction only when XbrlCnt_PreparerReport compares unequal to the empty
            ' string, which includes the default value of the optional argument.
            If AppHelpers.StringComparer.CompareString(XbrlCnt_PreparerReport, "", AppHelpers.EnumLookup.GetInt(191728) <> 0) <> 0 Then

                If AppHelpers.StringMatcher.Contains(XbrlCnt_PreparerReport, AppHelpers.ManifestDataHolder.GetString2(45816)) Then
                    Dim separators(AppHelpers.EnumLookup.GetInt(191732) - 1) As String
                    separators(AppHelpers.EnumLookup.GetInt(191736)) = AppHelpers.ManifestDataHolder.GetString2(329908)
                    ' Splits the report on a single manifest separator, using the looked-up split
                    ' option. The piece picked next is used only when the split yields more pieces
                    ' than the looked-up minimum; otherwise the label value stays empty.
                    ar = AppHelpers.StringSplitter.Split(XbrlCnt_PreparerReport, separators, CType(AppHelpers.EnumLookup.GetInt(191740), StringSplitOptions))
                    If ar.Length > AppHelpers.EnumLookup.GetInt(191744) Then
                        ' Strips one manifest substring out of the chosen piece. For example, if
                        ' that piece were "xx<marker>yy" and the marker were the removed text, the
                        ' label value would become "xxyy".
                        PreparerReportLabelValue = AppHelpers.StringConverter2.AsString(AppHelpers.StringReplacer.Replace(ar(AppHelpers.EnumLookup.GetInt(191748)), AppHelpers.ManifestDataHolder.GetString2(329931), ""))
                    End If
                End If
            End If

            XBRLCNT_REP_EDI = ""
            ASDimVal = ""
            ' LabelID defaults to the empty string, so labelName is whatever LookupDisplayName2
            ' returns for "". That name filters CollectRecords and, for other report kinds, is the
            ' source of ASDimVal.
            labelName = LookupDisplayName2(LabelID)

            ' Picks how the value kind and ASDimVal are found. For the matching ReportKind,
            ' ASDimVal is left empty here and read from each row in the loop. For every other
            ' kind, it is resolved once from labelName and shared by all rows.
            If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21567), AppHelpers.EnumLookup.GetInt(191752) <> 0) = 0 Then
                ' XBRLCNT_REP_EDI is never written to the database. It only decides below whether
                ' a fact value is reshaped from slices, scaled, or stored as given.
                XBRLCNT_REP_EDI = LookupValueByName(elementName)
                ASDimVal = ""
            Else
                ASDimVal = ResolveNestedValue(labelName)
                XBRLCNT_REP_EDI = LookupFirstValue(elementName)
            End If

            ' Passes ASDimVal as a filter. It is still empty for the matching ReportKind, so for
            ' that kind the records are chosen by element and label only.
            comBiCntxt = CollectRecords(elementName, Nothing, labelName, ASDimVal)

            segmentName = ""
            unitRef = ""
            cachedId = ""

            ' All inserts, including the extra row after the loop, sit inside this check. When
            ' CollectRecords returns no more rows than the looked-up threshold, the method writes
            ' nothing.
            If AppHelpers.ListCounter.GetCount(comBiCntxt) > AppHelpers.EnumLookup.GetInt(191756) Then

                Dim sql As String
                Dim result As Object
                Dim ht As Double

                For Each dr As DataRow In comBiCntxt

                    ' Repeats the ReportKind test from above. For that kind, each row carries its
                    ' own ASDimVal in a column. The cachedId and dedupe keys computed below depend
                    ' on that value, so it must be set before them.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21567), AppHelpers.EnumLookup.GetInt(191760) <> 0) = 0 Then
                        ASDimVal = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(dr, AppHelpers.ManifestDataHolder.GetString2(81672)))
                    End If

                    ' Runs for every row, before the skip filters below. So cachedId always
                    ' reflects the current row, even for rows that are then skipped, and it still
                    ' holds the last row's value after the loop.
                    cachedId = GetOrCreateCachedId(ASDimVal, contextKey)
                    ' Only the first segment of the row's segment column is kept. It is part of
                    ' both the dedupe key and the first insert parameter.
                    segmentName = GetFirstSegment(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(dr, AppHelpers.ManifestDataHolder.GetString2(21113))))
                    unitRef = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(dr, AppHelpers.ManifestDataHolder.GetString2(28060)))

                    ' With _skipEmptyRows off, every row goes on. With it on, a row goes on only
                    ' when HasLookupValue reports nothing for its ASDimVal.
                    If Not _skipEmptyRows OrElse Not HasLookupValue(ASDimVal) Then

                        ' Drops the row when ASDimVal or segmentName compares to the empty string
                        ' with the looked-up outcome. Or evaluates both comparisons in every case.
                        If Not (AppHelpers.StringComparer.CompareString(ASDimVal, "", AppHelpers.EnumLookup.GetInt(191764) <> 0) = AppHelpers.EnumLookup.GetInt(191768) Or AppHelpers.StringComparer.CompareString(segmentName, "", AppHelpers.EnumLookup.GetInt(191772) <> 0) = AppHelpers.EnumLookup.GetInt(191776)) Then

                            ' Splits rows into two paths on the segment text. The IsDateText path
                            ' is written only for selected periods and stores an offset period.
                            ' The other path is written for any period and stores periodIndex as
                            ' given.
                            If IsDateText(segmentName) Then

                                ' On this path, the row is written only when periodIndex compares
                                ' to AppSettings.Current or to AppSettings.ElapsedSeconds with the
                                ' looked-up outcomes. In all other periods, these rows are ignored
                                ' without any message.
                                If AppHelpers.StringComparer.CompareString(periodIndex, AppHelpers.AppSettings.Current, AppHelpers.EnumLookup.GetInt(191780) <> 0) = AppHelpers.EnumLookup.GetInt(191784) Or AppHelpers.StringComparer.CompareString(periodIndex, AppHelpers.AppSettings.ElapsedSeconds, AppHelpers.EnumLookup.GetInt(191788) <> 0) = AppHelpers.EnumLookup.GetInt(191792) Then

                                    ' Builds the dedupe key from cachedId, segmentName and
                                    ' ASDimVal, with the same manifest string between each pair.
                                    ' The insert below records a key built exactly the same way,
                                    ' so any change here must be made there too, or duplicates
                                    ' will stop being detected.
                                    Dim keyParts(AppHelpers.EnumLookup.GetInt(191796) - 1) As String
                                    keyParts(AppHelpers.EnumLookup.GetInt(191800)) = cachedId
                                    keyParts(AppHelpers.EnumLookup.GetInt(191804)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                    keyParts(AppHelpers.EnumLookup.GetInt(191808)) = segmentName
                                    keyParts(AppHelpers.EnumLookup.GetInt(191812)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                    keyParts(AppHelpers.EnumLookup.GetInt(191816)) = ASDimVal

                                    ' The key passes through TextConverter, TextNormalizer and
                                    ' StringConverter2, and BuildFilter then appends a manifest
                                    ' string and periodIndex. For example, the triple "C1", "S",
                                    ' "X" checked in period 1 and in period 2 gives two different
                                    ' keys, so the same fact can be written once per period. A
                                    ' lookup result of Nothing means the key has not been seen.
                                    If AppHelpers.HashLookup.GetValue(_seenKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.TextConverter.Normalize(AppHelpers.ArrayJoiner.JoinValues(keyParts)))), AppHelpers.ManifestDataHolder.GetString2(59025), periodIndex)) Is Nothing Then

                                        ' The first parameter combines cachedId and segmentName
                                        ' with the same manifest string used in the key, but
                                        ' without ASDimVal. ASDimVal goes into its own parameter
                                        ' on the next line.
                                        AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(37901)), AppHelpers.FilterBuilder3.BuildFilter(cachedId, AppHelpers.ManifestDataHolder.GetString2(12799), segmentName))
                                        AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(28440)), ASDimVal)

                                        ' Chooses the stored value by testing whether
                                        ' XBRLCNT_REP_EDI contains one of two manifest keys, first
                                        ' this one and then the scaling key. The test is done
                                        ' after normalizing both sides, so it does not depend on
                                        ' how either text was written. When neither key is
                                        ' present, factValue is stored unchanged.
                                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(XBRLCNT_REP_EDI), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129940))) Then
                                            Dim valueParam As OleDbParameter = AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(131109))
                                            Dim dateParts(AppHelpers.EnumLookup.GetInt(191820) - 1) As String
                                            ' Takes three numeric slices from factValue: the tail
                                            ' from a looked-up start, then two fixed-width slices.
                                            ' Each slice is parsed to a number and formatted with
                                            ' a manifest pattern, and the pieces are joined with a
                                            ' manifest string between them. A slice that does not
                                            ' parse raises an exception, which ends the whole call
                                            ' in the Catch.
                                            ht = AppHelpers.NumberConverter.Format(AppHelpers.StringSlicer.Substring(factValue, AppHelpers.EnumLookup.GetInt(191828)))
                                            dateParts(AppHelpers.EnumLookup.GetInt(191824)) = AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150242))
                                            dateParts(AppHelpers.EnumLookup.GetInt(191832)) = AppHelpers.ManifestDataHolder.GetString2(6934)
                                            ht = AppHelpers.NumberConverter.Format(AppHelpers.SubstringExtractor.Slice(factValue, AppHelpers.EnumLookup.GetInt(191840), AppHelpers.EnumLookup.GetInt(191844)))
                                            dateParts(AppHelpers.EnumLookup.GetInt(191836)) = AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150242))
                                            dateParts(AppHelpers.EnumLookup.GetInt(191848)) = AppHelpers.ManifestDataHolder.GetString2(6934)
                                            ht = AppHelpers.NumberConverter.Format(AppHelpers.SubstringExtractor.Slice(factValue, AppHelpers.EnumLookup.GetInt(191856), AppHelpers.EnumLookup.GetInt(191860)))
                                            dateParts(AppHelpers.EnumLookup.GetInt(191852)) = AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150231))
                                            AppHelpers.ParameterSetter.SetValue(valueParam, AppHelpers.ArrayJoiner.JoinValues(dateParts))
                                        ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(XBRLCNT_REP_EDI), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129509))) Then
                                            Dim valueParam As OleDbParameter = AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(131109))
                                            ' Divides the parsed value by _scaleFactor, then
                                            ' formats it with a manifest pattern and parses it
                                            ' back, so ht keeps only the precision that pattern
                                            ' allows. For example, 1500000 with a scale factor of
                                            ' 1000 gives 1500 before that formatting.
                                            ht = AppHelpers.NumberConverter.Format(factValue) / _scaleFactor
                                            ht = AppHelpers.NumberConverter.Format(AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150096)))
                                            AppHelpers.ParameterSetter.SetValue(valueParam, AppHelpers.DoubleBoxer.ToText(ht))
                                        Else
                                            AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(131109)), factValue)
                                        End If

                                        ' On this path, the stored period is the integer value of
                                        ' periodIndex plus a looked-up offset. The note written
                                        ' further down uses the same offset, so the two stay
                                        ' aligned.
                                        AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(140543)), AppHelpers.Converter.ToInteger(periodIndex) + AppHelpers.EnumLookup.GetInt(191864))
                                        AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(330742)), unitRef)
                                        AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(329971)), PreparerReportLabelValue)

                                        ' The SQL text comes from the manifest and runs with the
                                        ' parameters set above. AppSettings.ConnectionStatus and
                                        ' the returned result are both read afterwards to detect
                                        ' failure.
                                        sql = AppHelpers.ManifestDataHolder.GetString2(339059)
                                        result = _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetCommand(_insertCommand))

                                        ' Records the same key that was checked before the insert.
                                        ' This happens whether or not the insert succeeded, so a
                                        ' failed combination is not attempted again for this
                                        ' period while _seenKeys keeps the entry.
                                        Dim addedParts(AppHelpers.EnumLookup.GetInt(191868) - 1) As String
                                        addedParts(AppHelpers.EnumLookup.GetInt(191872)) = cachedId
                                        addedParts(AppHelpers.EnumLookup.GetInt(191876)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                        addedParts(AppHelpers.EnumLookup.GetInt(191880)) = segmentName
                                        addedParts(AppHelpers.EnumLookup.GetInt(191884)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                        addedParts(AppHelpers.EnumLookup.GetInt(191888)) = ASDimVal
                                        AppHelpers.HashAdder.AddEntry(_seenKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.TextConverter.Normalize(AppHelpers.ArrayJoiner.JoinValues(addedParts)))), AppHelpers.ManifestDataHolder.GetString2(59025), periodIndex), "")

                                        ' Treats the insert as failed when ConnectionStatus
                                        ' compares to the empty string with other than the
                                        ' looked-up outcome, or when the result equals a looked-up
                                        ' value. Both tests are combined through OrValues.
                                        If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.OrValues(AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ConnectionStatus, "", AppHelpers.EnumLookup.GetInt(191892) <> 0) <> AppHelpers.EnumLookup.GetInt(191896), AppHelpers.ValueEqualityChecker.AreEqual(result, AppHelpers.EnumLookup.GetInt(191900), AppHelpers.EnumLookup.GetInt(191904) <> 0))) Then
                                            ' _lastError gains ASDimVal followed by a manifest
                                            ' string for each failure, so after many rows it lists
                                            ' every failed dimension value in order.
                                            _lastError = AppHelpers.FilterBuilder3.BuildFilter(_lastError, ASDimVal, AppHelpers.ManifestDataHolder.GetString2(4563))
                                            Dim msgParts(AppHelpers.EnumLookup.GetInt(191908) - 1) As String
                                            ' The message shown combines a manifest prefix,
                                            ' ASDimVal, cachedId, segmentName, a manifest label
                                            ' and the connection status text. Processing continues
                                            ' with the next row after it is shown.
                                            msgParts(AppHelpers.EnumLookup.GetInt(191912)) = AppHelpers.ManifestDataHolder.GetString2(339365)
                                            msgParts(AppHelpers.EnumLookup.GetInt(191916)) = ASDimVal
                                            msgParts(AppHelpers.EnumLookup.GetInt(191920)) = AppHelpers.ManifestDataHolder.GetString2(4563)
                                            msgParts(AppHelpers.EnumLookup.GetInt(191924)) = cachedId
                                            msgParts(AppHelpers.EnumLookup.GetInt(191928)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                            msgParts(AppHelpers.EnumLookup.GetInt(191932)) = segmentName
                                            msgParts(AppHelpers.EnumLookup.GetInt(191936)) = AppHelpers.ManifestDataHolder.GetString2(157575)
                                            msgParts(AppHelpers.EnumLookup.GetInt(191940)) = AppHelpers.AppSettings.ConnectionStatus
                                            AppHelpers.SessionState.ShowError(AppHelpers.ArrayJoiner.JoinValues(msgParts))
                                        End If

                                        ' Stores the full preparer report text only when one was
                                        ' given. Its key uses the manifest string that BuildFilter
                                        ' places before the period, rather than the pair separator
                                        ' used in the dedupe key. Code that reads these notes back
                                        ' must build the key the same way.
                                        If AppHelpers.StringComparer.CompareString(XbrlCnt_PreparerReport, "", AppHelpers.EnumLookup.GetInt(191944) <> 0) <> 0 Then
                                            Dim noteParts(AppHelpers.EnumLookup.GetInt(191948) - 1) As String
                                            noteParts(AppHelpers.EnumLookup.GetInt(191952)) = cachedId
                                            noteParts(AppHelpers.EnumLookup.GetInt(191956)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                            noteParts(AppHelpers.EnumLookup.GetInt(191960)) = segmentName
                                            noteParts(AppHelpers.EnumLookup.GetInt(191964)) = AppHelpers.ManifestDataHolder.GetString2(59025)
                                            noteParts(AppHelpers.EnumLookup.GetInt(191968)) = ASDimVal
                                            Dim noteKey As String = AppHelpers.ArrayJoiner.JoinValues(noteParts)
                                            ' Passes the offset period as integer text, matching
                                            ' the period stored by the insert on this path.
                                            StoreHtmlText(AppHelpers.TextConverter.Normalize(XbrlCnt_PreparerReport), AppHelpers.TextConverter.Normalize(noteKey), AppHelpers.IndexFormatter.ToText(AppHelpers.Converter.ToInteger(periodIndex) + AppHelpers.EnumLookup.GetInt(191972)))
                                        End If

                                    End If

                                End If

                            Else

                                ' On this path, rows are written for any period. Otherwise the
                                ' steps mirror the path above: the same dedupe key shape, the same
                                ' value formatting, and the same error handling.
                                Dim keyParts(AppHelpers.EnumLookup.GetInt(191976) - 1) As String
                                keyParts(AppHelpers.EnumLookup.GetInt(191980)) = cachedId
                                keyParts(AppHelpers.EnumLookup.GetInt(191984)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                keyParts(AppHelpers.EnumLookup.GetInt(191988)) = segmentName
                                keyParts(AppHelpers.EnumLookup.GetInt(191992)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                keyParts(AppHelpers.EnumLookup.GetInt(191996)) = ASDimVal

                                ' Looks up the same kind of key as on the other path, so a
                                ' combination written by either path is skipped by both for that
                                ' period.
                                If AppHelpers.HashLookup.GetValue(_seenKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.TextConverter.Normalize(AppHelpers.ArrayJoiner.JoinValues(keyParts)))), AppHelpers.ManifestDataHolder.GetString2(59025), periodIndex)) Is Nothing Then

                                    AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(37901)), AppHelpers.FilterBuilder3.BuildFilter(cachedId, AppHelpers.ManifestDataHolder.GetString2(12799), segmentName))
                                    AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(28440)), ASDimVal)

                                    ' Uses the same value selection as on the other path. Keeping
                                    ' the three copies identical keeps stored values consistent
                                    ' across paths.
                                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(XBRLCNT_REP_EDI), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129940))) Then
                                        Dim valueParam As OleDbParameter = AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(131109))
                                        Dim dateParts(AppHelpers.EnumLookup.GetInt(192000) - 1) As String
                                        ht = AppHelpers.NumberConverter.Format(AppHelpers.StringSlicer.Substring(factValue, AppHelpers.EnumLookup.GetInt(192008)))
                                        dateParts(AppHelpers.EnumLookup.GetInt(192004)) = AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150242))
                                        dateParts(AppHelpers.EnumLookup.GetInt(192012)) = AppHelpers.ManifestDataHolder.GetString2(6934)
                                        ht = AppHelpers.NumberConverter.Format(AppHelpers.SubstringExtractor.Slice(factValue, AppHelpers.EnumLookup.GetInt(192020), AppHelpers.EnumLookup.GetInt(192024)))
                                        dateParts(AppHelpers.EnumLookup.GetInt(192016)) = AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150242))
                                        dateParts(AppHelpers.EnumLookup.GetInt(192028)) = AppHelpers.ManifestDataHolder.GetString2(6934)
                                        ht = AppHelpers.NumberConverter.Format(AppHelpers.SubstringExtractor.Slice(factValue, AppHelpers.EnumLookup.GetInt(192036), AppHelpers.EnumLookup.GetInt(192040)))
                                        dateParts(AppHelpers.EnumLookup.GetInt(192032)) = AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150231))
                                        AppHelpers.ParameterSetter.SetValue(valueParam, AppHelpers.ArrayJoiner.JoinValues(dateParts))
                                    ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(XBRLCNT_REP_EDI), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129509))) Then
                                        Dim valueParam As OleDbParameter = AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(131109))
                                        ht = AppHelpers.NumberConverter.Format(factValue) / _scaleFactor
                                        ht = AppHelpers.NumberConverter.Format(AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150096)))
                                        AppHelpers.ParameterSetter.SetValue(valueParam, AppHelpers.DoubleBoxer.ToText(ht))
                                    Else
                                        AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(131109)), factValue)
                                    End If

                                    ' Unlike the other path, this stores periodIndex without an
                                    ' offset.
                                    AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(140543)), AppHelpers.Converter.ToInteger(periodIndex))
                                    AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(330742)), unitRef)
                                    AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(329971)), PreparerReportLabelValue)

                                    Dim sqlText As String = AppHelpers.ManifestDataHolder.GetString2(339059)
                                    ' The result is kept in its own variable, but it is checked in
                                    ' the same way as on the other path.
                                    Dim queryResult As Object = _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sqlText, AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetCommand(_insertCommand))

                                    Dim addedParts(AppHelpers.EnumLookup.GetInt(192044) - 1) As String
                                    addedParts(AppHelpers.EnumLookup.GetInt(192048)) = cachedId
                                    addedParts(AppHelpers.EnumLookup.GetInt(192052)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                    addedParts(AppHelpers.EnumLookup.GetInt(192056)) = segmentName
                                    addedParts(AppHelpers.EnumLookup.GetInt(192060)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                    addedParts(AppHelpers.EnumLookup.GetInt(192064)) = ASDimVal
                                    ' Records the key after the insert, as on the other path.
                                    AppHelpers.HashAdder.AddEntry(_seenKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.TextConverter.Normalize(AppHelpers.ArrayJoiner.JoinValues(addedParts)))), AppHelpers.ManifestDataHolder.GetString2(59025), periodIndex), "")

                                    ' Uses the same failure test as on the other path, with its
                                    ' own looked-up comparison values.
                                    If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.OrValues(AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ConnectionStatus, "", AppHelpers.EnumLookup.GetInt(192068) <> 0) <> AppHelpers.EnumLookup.GetInt(192072), AppHelpers.ValueEqualityChecker.AreEqual(queryResult, AppHelpers.EnumLookup.GetInt(192076), AppHelpers.EnumLookup.GetInt(192080) <> 0))) Then
                                        _lastError = AppHelpers.FilterBuilder3.BuildFilter(_lastError, ASDimVal, AppHelpers.ManifestDataHolder.GetString2(4563))
                                        Dim msgParts(AppHelpers.EnumLookup.GetInt(192084) - 1) As String
                                        msgParts(AppHelpers.EnumLookup.GetInt(192088)) = AppHelpers.ManifestDataHolder.GetString2(339365)
                                        msgParts(AppHelpers.EnumLookup.GetInt(192092)) = ASDimVal
                                        msgParts(AppHelpers.EnumLookup.GetInt(192096)) = AppHelpers.ManifestDataHolder.GetString2(4563)
                                        msgParts(AppHelpers.EnumLookup.GetInt(192100)) = cachedId
                                        msgParts(AppHelpers.EnumLookup.GetInt(192104)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                        msgParts(AppHelpers.EnumLookup.GetInt(192108)) = segmentName
                                        msgParts(AppHelpers.EnumLookup.GetInt(192112)) = AppHelpers.ManifestDataHolder.GetString2(157575)
                                        msgParts(AppHelpers.EnumLookup.GetInt(192116)) = AppHelpers.AppSettings.ConnectionStatus
                                        ' Shows the same failure message as on the other path.
                                        AppHelpers.SessionState.ShowError(AppHelpers.ArrayJoiner.JoinValues(msgParts))
                                    End If

                                    If AppHelpers.StringComparer.CompareString(XbrlCnt_PreparerReport, "", AppHelpers.EnumLookup.GetInt(192120) <> 0) <> 0 Then
                                        Dim noteParts(AppHelpers.EnumLookup.GetInt(192124) - 1) As String
                                        noteParts(AppHelpers.EnumLookup.GetInt(192128)) = cachedId
                                        noteParts(AppHelpers.EnumLookup.GetInt(192132)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                        noteParts(AppHelpers.EnumLookup.GetInt(192136)) = segmentName
                                        noteParts(AppHelpers.EnumLookup.GetInt(192140)) = AppHelpers.ManifestDataHolder.GetString2(59025)
                                        noteParts(AppHelpers.EnumLookup.GetInt(192144)) = ASDimVal
                                        Dim noteKey As String = AppHelpers.ArrayJoiner.JoinValues(noteParts)
                                        Dim noteText As String = AppHelpers.TextConverter.Normalize(XbrlCnt_PreparerReport)
                                        Dim noteId As String = AppHelpers.TextConverter.Normalize(noteKey)
                                        ' The note period is passed through NumberConverter and
                                        ' DoubleBoxer here, not integer formatting with an offset.
                                        ' So for the same periodIndex, the two paths can produce
                                        ' different period text.
                                        ht = AppHelpers.NumberConverter.Format(periodIndex)
                                        StoreHtmlText(noteText, noteId, AppHelpers.DoubleBoxer.ToText(ht))
                                    End If

                                End If

                            End If

                        End If

                    End If

                Next

                ' Builds an extra row only when EdiLabelID and factValue both compare to their
                ' reference strings with the looked-up outcomes. And evaluates both comparisons in
                ' every case. This runs once per call, after all rows.
                If AppHelpers.StringComparer.CompareString(EdiLabelID, "", AppHelpers.EnumLookup.GetInt(192148) <> 0) <> AppHelpers.EnumLookup.GetInt(192152) And AppHelpers.StringComparer.CompareString(factValue, AppHelpers.ManifestDataHolder.GetString2(45514), AppHelpers.EnumLookup.GetInt(192156) <> 0) <> AppHelpers.EnumLookup.GetInt(192160) Then

                    Dim scaledValue As String = ""

                    ' For either of two report kinds, the replacement value is looked up by code;
                    ' otherwise it is looked up by key. In both cases one manifest substring is
                    ' removed. The looked-up text replaces the caller's factValue for everything
                    ' that follows.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21567), AppHelpers.EnumLookup.GetInt(192164) <> 0) = AppHelpers.EnumLookup.GetInt(192168) Or AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21578), AppHelpers.EnumLookup.GetInt(192172) <> 0) = AppHelpers.EnumLookup.GetInt(192176) Then
                        factValue = AppHelpers.StringReplacer.Replace(LookupValueByCode(EdiLabelID), AppHelpers.ManifestDataHolder.GetString2(28034), "")
                    Else
                        factValue = AppHelpers.StringReplacer.Replace(LookupValueByKey(EdiLabelID), AppHelpers.ManifestDataHolder.GetString2(28034), "")
                    End If

                    ' scaledValue stays empty unless the value kind calls for scaling. It only
                    ' gates the insert below; the stored value is computed again from factValue
                    ' further down.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(XBRLCNT_REP_EDI), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129509))) Then
                        ht = AppHelpers.NumberConverter.Format(factValue) / _scaleFactor
                        ht = AppHelpers.NumberConverter.Format(AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150096)))
                        scaledValue = AppHelpers.DoubleBoxer.ToText(ht)
                    End If

                    ' Proceeds only when scaledValue differs from the manifest string that
                    ' factValue was compared against above.
                    If AppHelpers.StringComparer.CompareString(scaledValue, AppHelpers.ManifestDataHolder.GetString2(45514), AppHelpers.EnumLookup.GetInt(192180) <> 0) <> 0 Then

                        ' Reuses segmentName as the identity of this extra row: the last row's
                        ' cachedId with a manifest suffix. Because it depends on the last loop
                        ' row, the order of rows from CollectRecords decides which cachedId is
                        ' used.
                        segmentName = AppHelpers.FilterBuilder.BuildFilter(cachedId, AppHelpers.ManifestDataHolder.GetString2(339404))

                        ' The dedupe key for this row is the composite name plus the period.
                        ' ASDimVal is not part of it, so only one such row per cachedId and period
                        ' can be written.
                        If AppHelpers.HashLookup.GetValue(_seenKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.TextConverter.Normalize(segmentName))), AppHelpers.ManifestDataHolder.GetString2(59025), periodIndex)) Is Nothing Then

                            ' Stores the composite name directly, where the loop rows store
                            ' cachedId combined with segmentName.
                            AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(37901)), segmentName)
                            ' ASDimVal and unitRef here are the values left over from the last
                            ' loop row.
                            AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(28440)), ASDimVal)

                            ' Uses the same value selection as the loop, applied to the value
                            ' looked up from EdiLabelID.
                            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(XBRLCNT_REP_EDI), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129940))) Then
                                Dim valueParam As OleDbParameter = AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(131109))
                                Dim dateParts(AppHelpers.EnumLookup.GetInt(192184) - 1) As String
                                ht = AppHelpers.NumberConverter.Format(AppHelpers.StringSlicer.Substring(factValue, AppHelpers.EnumLookup.GetInt(192192)))
                                dateParts(AppHelpers.EnumLookup.GetInt(192188)) = AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150242))
                                dateParts(AppHelpers.EnumLookup.GetInt(192196)) = AppHelpers.ManifestDataHolder.GetString2(6934)
                                ht = AppHelpers.NumberConverter.Format(AppHelpers.SubstringExtractor.Slice(factValue, AppHelpers.EnumLookup.GetInt(192204), AppHelpers.EnumLookup.GetInt(192208)))
                                dateParts(AppHelpers.EnumLookup.GetInt(192200)) = AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150242))
                                dateParts(AppHelpers.EnumLookup.GetInt(192212)) = AppHelpers.ManifestDataHolder.GetString2(6934)
                                ht = AppHelpers.NumberConverter.Format(AppHelpers.SubstringExtractor.Slice(factValue, AppHelpers.EnumLookup.GetInt(192220), AppHelpers.EnumLookup.GetInt(192224)))
                                dateParts(AppHelpers.EnumLookup.GetInt(192216)) = AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150231))
                                AppHelpers.ParameterSetter.SetValue(valueParam, AppHelpers.ArrayJoiner.JoinValues(dateParts))
                            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(XBRLCNT_REP_EDI), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129509))) Then
                                Dim valueParam As OleDbParameter = AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(131109))
                                ht = AppHelpers.NumberConverter.Format(factValue) / _scaleFactor
                                ht = AppHelpers.NumberConverter.Format(AppHelpers.NumberFormatter.FormatValue(ht, AppHelpers.ManifestDataHolder.GetString2(150096)))
                                AppHelpers.ParameterSetter.SetValue(valueParam, AppHelpers.DoubleBoxer.ToText(ht))
                            Else
                                AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(131109)), factValue)
                            End If

                            ' Stores periodIndex without an offset, like the non-date path.
                            AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(140543)), AppHelpers.Converter.ToInteger(periodIndex))
                            AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(330742)), unitRef)
                            AppHelpers.ParameterSetter.SetValue(AppHelpers.CommandParameterReader.GetParameter(AppHelpers.CommandAccessor.GetParameters(_insertCommand), AppHelpers.ManifestDataHolder.GetString2(329971)), PreparerReportLabelValue)

                            Dim totalSql As String = AppHelpers.ManifestDataHolder.GetString2(339059)
                            Dim totalResult As Object = _remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, totalSql, AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetCommand(_insertCommand))

                            ' Records the composite key, so a second call for the same cachedId
                            ' and period skips this block.
                            AppHelpers.HashAdder.AddEntry(_seenKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.TextConverter.Normalize(segmentName))), AppHelpers.ManifestDataHolder.GetString2(59025), periodIndex), "")

                            ' Uses the same failure test and message as the loop rows.
                            If AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.OrValues(AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ConnectionStatus, "", AppHelpers.EnumLookup.GetInt(192228) <> 0) <> AppHelpers.EnumLookup.GetInt(192232), AppHelpers.ValueEqualityChecker.AreEqual(totalResult, AppHelpers.EnumLookup.GetInt(192236), AppHelpers.EnumLookup.GetInt(192240) <> 0))) Then
                                _lastError = AppHelpers.FilterBuilder3.BuildFilter(_lastError, ASDimVal, AppHelpers.ManifestDataHolder.GetString2(4563))
                                Dim msgParts(AppHelpers.EnumLookup.GetInt(192244) - 1) As String
                                msgParts(AppHelpers.EnumLookup.GetInt(192248)) = AppHelpers.ManifestDataHolder.GetString2(339365)
                                msgParts(AppHelpers.EnumLookup.GetInt(192252)) = ASDimVal
                                msgParts(AppHelpers.EnumLookup.GetInt(192256)) = AppHelpers.ManifestDataHolder.GetString2(4563)
                                msgParts(AppHelpers.EnumLookup.GetInt(192260)) = cachedId
                                msgParts(AppHelpers.EnumLookup.GetInt(192264)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                msgParts(AppHelpers.EnumLookup.GetInt(192268)) = segmentName
                                msgParts(AppHelpers.EnumLookup.GetInt(192272)) = AppHelpers.ManifestDataHolder.GetString2(157575)
                                msgParts(AppHelpers.EnumLookup.GetInt(192276)) = AppHelpers.AppSettings.ConnectionStatus
                                AppHelpers.SessionState.ShowError(AppHelpers.ArrayJoiner.JoinValues(msgParts))
                            End If

                            If AppHelpers.StringComparer.CompareString(XbrlCnt_PreparerReport, "", AppHelpers.EnumLookup.GetInt(192280) <> 0) <> 0 Then
                                ' The note key includes the composite segmentName, so this row's
                                ' note is kept separate from the notes for the loop rows.
                                Dim noteParts(AppHelpers.EnumLookup.GetInt(192284) - 1) As String
                                noteParts(AppHelpers.EnumLookup.GetInt(192288)) = cachedId
                                noteParts(AppHelpers.EnumLookup.GetInt(192292)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                noteParts(AppHelpers.EnumLookup.GetInt(192296)) = segmentName
                                noteParts(AppHelpers.EnumLookup.GetInt(192300)) = AppHelpers.ManifestDataHolder.GetString2(59025)
                                noteParts(AppHelpers.EnumLookup.GetInt(192304)) = ASDimVal
                                Dim noteKey As String = AppHelpers.ArrayJoiner.JoinValues(noteParts)
                                Dim noteText As String = AppHelpers.TextConverter.Normalize(XbrlCnt_PreparerReport)
                                Dim noteId As String = AppHelpers.TextConverter.Normalize(noteKey)
                                ht = AppHelpers.NumberConverter.Format(periodIndex)
                                StoreHtmlText(noteText, noteId, AppHelpers.DoubleBoxer.ToText(ht))
                            End If

                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            ' Any exception, such as a parse failure, a bad cast or a failed remote call, ends up
            ' here. It is shown in a message box with a manifest prefix and is not rethrown.
            ' Inserts and _seenKeys entries made before the failure remain in place.
            AppHelpers.MessageBoxHelper.Show(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(339481), AppHelpers.ExceptionFormatter.FormatMessage(ex)), CType(AppHelpers.EnumLookup.GetInt(192308), MsgBoxStyle), Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Classifies a segment text for SaveFacts by comparing it, after normalizing, against fixed
    ''' manifest strings.
    ''' </summary>
    Private Function IsDateText(ByVal tFileNam As String) As Boolean

        Dim flgsys As Boolean

        ' The condition is true when the normalized text contains any of four manifest strings or
        ' compares to a fifth with the looked-up outcome, and it does not compare to a sixth with
        ' its outcome. Or and And evaluate every part, and each part normalizes the text again.
        If (AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(tFileNam), AppHelpers.ManifestDataHolder.GetString2(339514)) Or AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(tFileNam), AppHelpers.ManifestDataHolder.GetString2(339549)) Or AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(tFileNam), AppHelpers.ManifestDataHolder.GetString2(339580)) Or AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(tFileNam), AppHelpers.ManifestDataHolder.GetString2(339619)) Or (AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(tFileNam)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(339680)), AppHelpers.EnumLookup.GetInt(192312) <> 0) = AppHelpers.EnumLookup.GetInt(192316))) And _
          AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(tFileNam)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(339739)), AppHelpers.EnumLookup.GetInt(192320) <> 0) <> AppHelpers.EnumLookup.GetInt(192324) Then
            ' The result is not a literal. Each branch takes its value from a separate looked-up
            ' integer being nonzero.
            flgsys = AppHelpers.EnumLookup.GetInt(192328) <> 0
        Else
            flgsys = AppHelpers.EnumLookup.GetInt(192332) <> 0
        End If

        Return flgsys

    End Function

    ''' <summary>
    ''' Gives one result when the normalized text contains any of four manifest strings, and the
    ''' other result otherwise. As in IsDateText, each result comes from a looked-up integer.
    ''' </summary>
    Private Function IsBinaryType(ByVal tFileNam As String) As Boolean

        Dim flgsys As Boolean

        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(tFileNam), AppHelpers.ManifestDataHolder.GetString2(339862)) Or AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(tFileNam), AppHelpers.ManifestDataHolder.GetString2(339891)) Or AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(tFileNam), AppHelpers.ManifestDataHolder.GetString2(339922)) Or AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(tFileNam), AppHelpers.ManifestDataHolder.GetString2(339949)) Then
            flgsys = AppHelpers.EnumLookup.GetInt(192336) <> 0
        Else
            flgsys = AppHelpers.EnumLookup.GetInt(192340) <> 0
        End If

        Return flgsys

    End Function

    ''' <summary>
    ''' Returns an ArrayList of the rows in one dataset table that match elm, or an empty list when
    ''' there are none. The return type is Object, so callers must cast it.
    ''' </summary>
    Private Function QueryReportRows(ByVal elm As String) As Object

        Dim lst As ArrayList = AppHelpers.ListFactory.CreateStyle()
        ' The table is looked up by manifest name on every call, so it reflects the current
        ' contents of _dataSet.
        Dim dtFilterRows As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(26277))

        ' The filter expression alternates fixed manifest text with values: elm passes through
        ' SessionState.ToStr, and a second manifest value passes through SessionState.Escape. The
        ' pieces are joined into one RowFilter-style expression for the table's Select.
        Dim filterParts(AppHelpers.EnumLookup.GetInt(192344) - 1) As String
        filterParts(AppHelpers.EnumLookup.GetInt(192348)) = AppHelpers.ManifestDataHolder.GetString2(28307)
        filterParts(AppHelpers.EnumLookup.GetInt(192352)) = AppHelpers.SessionState.ToStr(elm)
        filterParts(AppHelpers.EnumLookup.GetInt(192356)) = AppHelpers.ManifestDataHolder.GetString2(81953)
        filterParts(AppHelpers.EnumLookup.GetInt(192360)) = AppHelpers.SessionState.Escape(AppHelpers.ManifestDataHolder.GetString2(75870))
        filterParts(AppHelpers.EnumLookup.GetInt(192364)) = AppHelpers.ManifestDataHolder.GetString2(14665)

        Dim drFilterRows() As DataRow = AppHelpers.RowSelector2.Select(dtFilterRows, AppHelpers.ArrayJoiner.JoinValues(filterParts))

        ' Copies rows only when the match count exceeds the looked-up threshold. Otherwise the
        ' list is returned empty, never Nothing.
        If drFilterRows.Length > AppHelpers.EnumLookup.GetInt(192368) Then

            For Each dr As DataRow In drFilterRows
                ' The index returned by AddItem is discarded. The list keeps the rows in the order
                ' Select returned them.
                Dim i As Integer = AppHelpers.ListIndexer.AddItem(lst, dr)
            Next

        End If
        Return lst

    End Function

    ''' <summary>
    ''' Uses the same filter shape and return contract as QueryReportRows, but queries a different
    ''' table. FindMatchingRecords also queries this table.
    ''' </summary>
    Private Function QueryFactRows(ByVal elm As String) As Object

        Dim lst As ArrayList = AppHelpers.ListFactory.CreateStyle()
        Dim dtFilterRows As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(20559))

        Dim filterParts(AppHelpers.EnumLookup.GetInt(192380) - 1) As String
        filterParts(AppHelpers.EnumLookup.GetInt(192384)) = AppHelpers.ManifestDataHolder.GetString2(28307)
        filterParts(AppHelpers.EnumLookup.GetInt(192388)) = AppHelpers.SessionState.ToStr(elm)
        filterParts(AppHelpers.EnumLookup.GetInt(192392)) = AppHelpers.ManifestDataHolder.GetString2(81953)
        filterParts(AppHelpers.EnumLookup.GetInt(192396)) = AppHelpers.SessionState.Escape(AppHelpers.ManifestDataHolder.GetString2(75870))
        filterParts(AppHelpers.EnumLookup.GetInt(192400)) = AppHelpers.ManifestDataHolder.GetString2(14665)

        Dim drFilterRows() As DataRow = AppHelpers.RowSelector2.Select(dtFilterRows, AppHelpers.ArrayJoiner.JoinValues(filterParts))

        ' Returns an empty list when the match count does not exceed the looked-up threshold.
        If drFilterRows.Length > AppHelpers.EnumLookup.GetInt(192404) Then

            For Each dr As DataRow In drFilterRows
                Dim i As Integer = AppHelpers.ListIndexer.AddItem(lst, dr)
            Next

        End If

        Return lst
    End Function

    ''' <summary>
    ''' Narrows the rows matching elm in three stages and returns the narrowest non-empty result. A
    ''' caller therefore always gets a list, possibly empty, never Nothing.
    ''' </summary>
    Private Function FindMatchingRecords(ByVal elm As String, ByVal elmId As String, ByVal iSection As String) As Object

        ' i6 collects the rows that pass the elmId check. j6 collects the subset of those that
        ' also match iSection.
        Dim i6 As ArrayList = AppHelpers.ListFactory.CreateStyle()
        Dim j6 As ArrayList = AppHelpers.ListFactory.CreateStyle()
        Dim dtFilterRowsSur As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(20559))
        ' Selects by elm and an escaped manifest value, with an extra manifest clause between
        ' them. The table is the same one QueryFactRows uses.
        Dim str(AppHelpers.EnumLookup.GetInt(192416) - 1) As String
        str(AppHelpers.EnumLookup.GetInt(192420)) = AppHelpers.ManifestDataHolder.GetString2(28307)
        str(AppHelpers.EnumLookup.GetInt(192424)) = AppHelpers.SessionState.ToStr(elm)
        str(AppHelpers.EnumLookup.GetInt(192428)) = AppHelpers.ManifestDataHolder.GetString2(339998)
        str(AppHelpers.EnumLookup.GetInt(192432)) = AppHelpers.SessionState.Escape(AppHelpers.ManifestDataHolder.GetString2(75870))
        str(AppHelpers.EnumLookup.GetInt(192436)) = AppHelpers.ManifestDataHolder.GetString2(340045)
        str(AppHelpers.EnumLookup.GetInt(192440)) = AppHelpers.SessionState.Escape(AppHelpers.ManifestDataHolder.GetString2(218134))
        str(AppHelpers.EnumLookup.GetInt(192444)) = AppHelpers.ManifestDataHolder.GetString2(46627)

        Dim drFilterRows() As DataRow = AppHelpers.RowSelector2.Select(dtFilterRowsSur, AppHelpers.ArrayJoiner.JoinValues(str))

        If drFilterRows.Length > AppHelpers.EnumLookup.GetInt(192448) Then

            For Each dr As DataRow In drFilterRows
                ' Each candidate is checked against the same table, using the value of its own
                ' column together with elmId. elmId is joined into the filter as given, without
                ' ToStr or Escape.
                Dim dtSurrogates As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(20559))
                Dim str1(AppHelpers.EnumLookup.GetInt(192456) - 1) As String
                str1(AppHelpers.EnumLookup.GetInt(192460)) = AppHelpers.ManifestDataHolder.GetString2(28257)
                str1(AppHelpers.EnumLookup.GetInt(192464)) = AppHelpers.SessionState.ToStr(AppHelpers.RowFieldReader.GetColumnValue(dr, AppHelpers.ManifestDataHolder.GetString2(81672)))
                str1(AppHelpers.EnumLookup.GetInt(192468)) = AppHelpers.ManifestDataHolder.GetString2(340090)
                str1(AppHelpers.EnumLookup.GetInt(192472)) = elmId
                str1(AppHelpers.EnumLookup.GetInt(192476)) = AppHelpers.ManifestDataHolder.GetString2(12688)

                ' Keeps a candidate only when the check above finds more rows than the looked-up
                ' threshold, so rows without a match for elmId never reach i6.
                If AppHelpers.RowSelector2.Select(dtSurrogates, AppHelpers.ArrayJoiner.JoinValues(str1)).Length > AppHelpers.EnumLookup.GetInt(192480) Then
                    Dim key As Integer = AppHelpers.ListIndexer.AddItem(i6, dr)
                End If
            Next
        End If

        If AppHelpers.ListCounter.GetCount(i6) > AppHelpers.EnumLookup.GetInt(192488) Then

            ' Section narrowing runs only when iSection compares unequal to the empty string.
            ' Otherwise the method returns i6 as it is.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(iSection), "", AppHelpers.EnumLookup.GetInt(192492) <> 0) <> 0 Then

                ' The loop bounds and step all come from lookups applied to i6's count. i6 is only
                ' read here, so its size does not change during the loop.
                For idx As Integer = AppHelpers.EnumLookup.GetInt(192500) To AppHelpers.ListCounter.GetCount(i6) - AppHelpers.EnumLookup.GetInt(192496) Step AppHelpers.EnumLookup.GetInt(192540)
                    Dim dtSections As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(20559))
                    Dim str2(AppHelpers.EnumLookup.GetInt(192504) - 1) As String
                    str2(AppHelpers.EnumLookup.GetInt(192508)) = AppHelpers.ManifestDataHolder.GetString2(340125)
                    Dim nameIndex As Integer = AppHelpers.EnumLookup.GetInt(192512)
                    Dim record As Object = AppHelpers.IndexedItemReader.GetItem(i6, idx)
                    Dim columnArgs(AppHelpers.EnumLookup.GetInt(192516) - 1) As Object
                    columnArgs(AppHelpers.EnumLookup.GetInt(192520)) = AppHelpers.ManifestDataHolder.GetString2(81672)
                    ' Reads the same column as above, but through a late-bound indexer on the list
                    ' item rather than a typed DataRow access, because the list stores items as
                    ' Object.
                    str2(nameIndex) = AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(record, columnArgs, Nothing))
                    str2(AppHelpers.EnumLookup.GetInt(192524)) = AppHelpers.ManifestDataHolder.GetString2(340152)
                    str2(AppHelpers.EnumLookup.GetInt(192528)) = iSection
                    str2(AppHelpers.EnumLookup.GetInt(192532)) = AppHelpers.ManifestDataHolder.GetString2(12688)

                    ' Adds the record to j6 when the table has rows matching its column value and
                    ' iSection. The record is fetched from i6 a second time by the same index.
                    If AppHelpers.RowSelector2.Select(dtSections, AppHelpers.ArrayJoiner.JoinValues(str2)).Length > AppHelpers.EnumLookup.GetInt(192536) Then
                        Dim key1 As Integer = AppHelpers.ListIndexer.AddItem(j6, AppHelpers.IndexedItemReader.GetItem(i6, idx))
                    End If
                Next

                ' Returns j6 only when it holds more records than the looked-up threshold. When
                ' iSection excludes everything, the method falls back to i6 instead of returning
                ' an empty result.
                If AppHelpers.ListCounter.GetCount(j6) > AppHelpers.EnumLookup.GetInt(192544) Then
                    Return j6
                End If

            End If

        End If

        ' Returned when no section was given or when section narrowing found too few records. It
        ' may be empty when no candidate passed the elmId check.
        Return i6

    End Function

End Class
