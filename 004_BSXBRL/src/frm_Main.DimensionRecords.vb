' Collects dataset rows for an entity under optional period filters, pulls a fixed sequence of
' values out of an XML file, saves new records through a remote command, and opens tagging forms
' from a document fetched from the server. SaveNewRecords resolves its names, calls
' CollectRecords, and for each returned row fills `_command2` and runs it through `_remoteServer`,
' using `_seenKeys` to skip keys it has already sent. ReadXmlField loads the file and edits its
' in-memory lines when a parse error names a position, then retries. Both menu handlers fetch a
' table, write a blob to disk and open a form, or else fall back to the shared word-document form
' in FormRegistry.
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports App

Partial Public Class frm_Main
    Inherits Form

    ''' <summary>
    ''' Returns an ArrayList typed as Object, so callers cast it, as SaveNewRecords does. Without
    ''' memlist, the result depends on Periodtyp and ReportKind: an entity lookup in two stages, a
    ''' lookup per period row, or a filtered lookup in a second table that can retry. With memlist,
    ''' it runs only when the normalized Entity contains a stored marker; otherwise it falls through
    ''' and returns the empty list.
    ''' </summary>
    Private Function CollectRecords(ByVal Entity As String, Optional ByVal memlist As ArrayList = Nothing, Optional ByVal Periodtyp As String = "", Optional ByVal PEriodDAtetyp As String = "") As Object
        ' Starts empty and is returned as is when no branch adds rows, so callers never receive
        ' Nothing.
        Dim finalarray As ArrayList = ListFactory.CreateStyle()
        If memlist Is Nothing Then
            Dim COnrow() As DataRow
            If Periodtyp = "" Then
                ' The filter expression is built by joining stored fragments around Entity, which
                ' is first passed through SessionState.ToStr; these rows only supply keys for the
                ' second select.
                COnrow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(20559)), ManifestDataHolder.GetString2(28307) & SessionState.ToStr(Entity) & ManifestDataHolder.GetString2(12688))
                ' The inner loop runs only when the parent row count exceeds a stored threshold.
                If COnrow.Length > ManifestKeyHolder.GetInt(192552) Then
                    For Each cnroi As DataRow In COnrow
                        ' Each parent row's column value, plus a fixed stored value, forms a
                        ' second filter on the same table, so a single entity can expand into many
                        ' child rows.
                        Dim reco() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(20559)), ManifestDataHolder.GetString2(340193) & SessionState.ToText(RowFieldReader.GetColumnValue(cnroi, ManifestDataHolder.GetString2(21130))) & ManifestDataHolder.GetString2(340228) & SessionState.ToText(ManifestDataHolder.GetString2(75870)) & ManifestDataHolder.GetString2(14665))
                        For Each recoRow As DataRow In reco
                            ' A child row is added only when ListContainsChecker reports that the
                            ' list does not already hold that row's column value.
                            If Not ListContainsChecker.Contains(finalarray, RowFieldReader.GetColumnValue(recoRow, ManifestDataHolder.GetString2(21113))) Then
                                ListIndexer.AddItem(finalarray, recoRow)
                            End If
                            Dim state As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(recoRow, ManifestDataHolder.GetString2(21113)))), ManifestDataHolder.GetString2(340287))
                        Next
                        Dim total As Integer = ListCounter.GetCount(finalarray)
                    Next
                End If
            ElseIf AppSettings.ReportKind = ManifestDataHolder.GetString2(21567) Then
                ' In the period branch, the rows matching Periodtyp are selected first, and each
                ' one drives a separate entity lookup.
                COnrow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(20559)), ManifestDataHolder.GetString2(28257) & SessionState.ToStr(Periodtyp) & ManifestDataHolder.GetString2(12688))
                For Each cnroi As DataRow In COnrow
                    ' An empty PEriodDAtetyp means each period row supplies its own column value
                    ' to the filter; otherwise the caller's date value is used for every period
                    ' row.
                    If PEriodDAtetyp = "" Then
                        Dim reco() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(20559)), ManifestDataHolder.GetString2(28307) & SessionState.ToStr(Entity) & ManifestDataHolder.GetString2(340302) & SessionState.ToStr(RowFieldReader.GetColumnValue(cnroi, ManifestDataHolder.GetString2(81672))) & ManifestDataHolder.GetString2(12688))
                        For Each recoRow As DataRow In reco
                            If Not ListContainsChecker.Contains(finalarray, recoRow) Then
                                ListIndexer.AddItem(finalarray, recoRow)
                            End If
                        Next
                    Else
                        ' This filter is the same on every pass, so the row-level Contains check
                        ' below keeps the repeated passes from adding duplicates.
                        Dim reco() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(20559)), ManifestDataHolder.GetString2(28307) & SessionState.ToStr(Entity) & ManifestDataHolder.GetString2(340302) & SessionState.ToStr(PEriodDAtetyp) & ManifestDataHolder.GetString2(12688))
                        For Each recoRow As DataRow In reco
                            If Not ListContainsChecker.Contains(finalarray, recoRow) Then
                                ListIndexer.AddItem(finalarray, recoRow)
                            End If
                        Next
                    End If
                Next
            Else
                ' In the fallback branch, parent rows come from a second table; this select
                ' happens once and is not repeated when the code jumps back to RetryPeriods.
                COnrow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(28307) & SessionState.ToStr(Entity) & ManifestDataHolder.GetString2(12688))
' The jump target sits after the parent select and before the text replacements, so a retry reuses
' COnrow but rebuilds every child filter.
RetryPeriods:
                ' Stored substrings are replaced in both period strings on every pass, including
                ' the retry pass where both are already empty.
                Periodtyp = StringReplacer.Replace(Periodtyp, ManifestDataHolder.GetString2(340337), ManifestDataHolder.GetString2(218134))
                PEriodDAtetyp = StringReplacer.Replace(PEriodDAtetyp, ManifestDataHolder.GetString2(75870), ManifestDataHolder.GetString2(218134))
                If COnrow.Length > ManifestKeyHolder.GetInt(192676) Then
                    For Each cnroi As DataRow In COnrow
                        ' The child filter joins the parent's key column, Periodtyp and
                        ' PEriodDAtetyp, so all three narrow the result together.
                        Dim reco() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(340193) & SessionState.ToText(RowFieldReader.GetColumnValue(cnroi, ManifestDataHolder.GetString2(340350))) & ManifestDataHolder.GetString2(340373) & SessionState.ToText(Periodtyp) & ManifestDataHolder.GetString2(340045) & SessionState.ToText(PEriodDAtetyp) & ManifestDataHolder.GetString2(46627))
                        For Each recoRow As DataRow In reco
                            If Not ListContainsChecker.Contains(finalarray, RowFieldReader.GetColumnValue(recoRow, ManifestDataHolder.GetString2(21113))) Then
                                ListIndexer.AddItem(finalarray, recoRow)
                            End If
                        Next
                        ' If the first parent row yields nothing while any period filter is set,
                        ' both filters are cleared and the scan restarts from the first parent.
                        ' The second pass has empty filters, so this condition is false and the
                        ' loop ends. Example: Periodtyp "Q" with no match becomes "" and all
                        ' parents are rescanned unfiltered.
                        If ListCounter.GetCount(finalarray) = 0 AndAlso (Periodtyp <> "" OrElse PEriodDAtetyp <> "") Then
                            Periodtyp = ""
                            PEriodDAtetyp = ""
                            GoTo RetryPeriods
                        End If
                    Next
                End If
            End If
        ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(Entity)), ManifestDataHolder.GetString2(340426)) Then
            ' daaclass grows into a filter prefix, with one clause for each member name in
            ' memlist.
            Dim daaclass As String = ""
            For Each uthm As String In memlist
                ' Each member must match at least one row; indexing dareclass at the stored
                ' position throws IndexOutOfRangeException when the select returns too few rows,
                ' and CollectRecords has no handler.
                Dim dareclass() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(28307) & SessionState.ToStr(uthm) & ManifestDataHolder.GetString2(12688))
                daaclass = daaclass & ManifestDataHolder.GetString2(340441) & SessionState.ToText(RowFieldReader.GetColumnValue(dareclass(ManifestKeyHolder.GetInt(192728)), ManifestDataHolder.GetString2(21130))) & ManifestDataHolder.GetString2(340478)
            Next
            ' The final select applies every member clause together with the entity clause, and
            ' all matches are added without a duplicate check.
            Dim hh As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), daaclass & ManifestDataHolder.GetString2(28307) & SessionState.ToStr(Entity) & ManifestDataHolder.GetString2(12688))
            For Each hhRow As DataRow In hh
                ListIndexer.AddItem(finalarray, hhRow)
            Next
        End If
        Return finalarray
    End Function

    ''' <summary>
    ''' Appends up to four derived values to ds, in a fixed order, and returns the file's text. A
    ''' parse error whose message holds a stored fragment makes it remove characters at the reported
    ''' line and column from the in-memory lines, then reload. Any other exception returns "", and
    ''' ds keeps whatever was appended before the failure.
    ''' </summary>
    Private Function ReadXmlField(ByVal uth As String, ByVal ds As ArrayList) As String
        Dim str As String
        ' The lines are read once, outside the retry label, so each character removal in the Catch
        ' block carries over into the next load attempt.
        Dim sec0 As String() = FileLinesReader.ReadLines(uth)
RetryLoad:
        Try
            Dim xmlDoc As XmlDocument = XmlDocumentFactory.CreateDocument()
            XmlTextLoader.LoadDocument(xmlDoc, LineJoiner.JoinLines(LineSeparatorProvider.GetSeparator(), sec0))

            ' When the first XPath query finds no nodes, a second query is tried, and the first
            ' node of whichever list is used supplies the value.
            Dim nodeList1 As XmlNodeList = XmlQuery.SelectNodes(xmlDoc, ManifestDataHolder.GetString2(340497))
            If NodeCounter.Count(nodeList1) = 0 Then
                nodeList1 = XmlQuery.SelectNodes(xmlDoc, ManifestDataHolder.GetString2(340530))
            End If
            ' Each value is appended only when its node count passes a stored threshold, so ds can
            ' hold fewer than four entries and later entries shift position.
            If NodeCounter.Count(nodeList1) > ManifestKeyHolder.GetInt(192732) Then
                ListIndexer.AddItem(ds, TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList1, ManifestKeyHolder.GetInt(192736)))))
            End If

            Dim nodeList2 As XmlNodeList = XmlQuery.SelectNodes(xmlDoc, ManifestDataHolder.GetString2(340551))
            If NodeCounter.Count(nodeList2) > ManifestKeyHolder.GetInt(192740) Then
                ListIndexer.AddItem(ds, TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList2, ManifestKeyHolder.GetInt(192744)))))
            End If

            Dim nodeList3 As XmlNodeList = XmlQuery.SelectNodes(xmlDoc, ManifestDataHolder.GetString2(340636))
            If NodeCounter.Count(nodeList3) > ManifestKeyHolder.GetInt(192748) Then
                ' The first node's normalized name is checked against two stored keys; a match
                ' appends a fixed kind, otherwise AppSettings.ReportKind decides between two other
                ' stored values.
                If StringMatcher.Contains(TextConverter.Normalize(TextNormalizer.Normalize(NodeNameReader.GetName(NodeAccessor2.ItemAt(nodeList3, ManifestKeyHolder.GetInt(192752))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(340665))) OrElse StringMatcher.Contains(TextConverter.Normalize(TextNormalizer.Normalize(NodeNameReader.GetName(NodeAccessor2.ItemAt(nodeList3, ManifestKeyHolder.GetInt(192756))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(340817))) Then
                    ListIndexer.AddItem(ds, ManifestDataHolder.GetString2(21567))
                ElseIf AppSettings.ReportKind = ManifestDataHolder.GetString2(21578) Then
                    ListIndexer.AddItem(ds, ManifestDataHolder.GetString2(21578))
                Else
                    ListIndexer.AddItem(ds, ManifestDataHolder.GetString2(75928))
                End If
            End If

            ' idstrw is built from two substrings joined by a stored separator, and which node
            ' supplies each part depends on the branch taken.
            Dim idstrw As String = ""
            Dim nodeList7 As XmlNodeList = XmlQuery.SelectNodes(xmlDoc, ManifestDataHolder.GetString2(340975))
            If NodeCounter.Count(nodeList7) > ManifestKeyHolder.GetInt(192764) Then
                ' The two extracted substrings are compared as strings, and the result of that
                ' comparison decides the order in which the two parts are joined.
                If SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList7, ManifestKeyHolder.GetInt(192768)))), ManifestKeyHolder.GetInt(192772), ManifestKeyHolder.GetInt(192776)) > SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList7, ManifestKeyHolder.GetInt(192780)))), ManifestKeyHolder.GetInt(192784), ManifestKeyHolder.GetInt(192788)) Then
                    idstrw = SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList7, ManifestKeyHolder.GetInt(192800)))), ManifestKeyHolder.GetInt(192804), ManifestKeyHolder.GetInt(192808)) & ManifestDataHolder.GetString2(6934) & SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList7, ManifestKeyHolder.GetInt(192812)))), ManifestKeyHolder.GetInt(192816), ManifestKeyHolder.GetInt(192820))
                Else
                    idstrw = SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList7, ManifestKeyHolder.GetInt(192824)))), ManifestKeyHolder.GetInt(192828), ManifestKeyHolder.GetInt(192832)) & ManifestDataHolder.GetString2(6934) & SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList7, ManifestKeyHolder.GetInt(192836)))), ManifestKeyHolder.GetInt(192840), ManifestKeyHolder.GetInt(192844))
                End If
                ListIndexer.AddItem(ds, idstrw)
            ElseIf NodeCounter.Count(nodeList7) = ManifestKeyHolder.GetInt(192848) Then
                If AppSettings.ExportFormat = ManifestKeyHolder.GetInt(192852) Then
                    Dim nodeList12 As XmlNodeList = XmlQuery.SelectNodes(xmlDoc, ManifestDataHolder.GetString2(341040))
                    ' nodeList12 is indexed without a count check, so an empty list throws here
                    ' and the Catch block handles the error.
                    idstrw = SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList12, ManifestKeyHolder.GetInt(192856)))), ManifestKeyHolder.GetInt(192860), ManifestKeyHolder.GetInt(192864)) & ManifestDataHolder.GetString2(6934) & SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList7, ManifestKeyHolder.GetInt(192868)))), ManifestKeyHolder.GetInt(192872), ManifestKeyHolder.GetInt(192876))
                    If SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList12, ManifestKeyHolder.GetInt(192880)))), ManifestKeyHolder.GetInt(192884), ManifestKeyHolder.GetInt(192888)) = SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList7, ManifestKeyHolder.GetInt(192892)))), ManifestKeyHolder.GetInt(192896), ManifestKeyHolder.GetInt(192900)) Then
                        ' When the two substrings are equal, the second list's substring is
                        ' converted to an integer, reduced by a stored amount, and used as the
                        ' first part instead.
                        Dim previousYear As Integer = App.Converter.ToInteger(SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList12, ManifestKeyHolder.GetInt(192908)))), ManifestKeyHolder.GetInt(192912), ManifestKeyHolder.GetInt(192916))) - ManifestKeyHolder.GetInt(192920)
                        idstrw = previousYear.ToString() & ManifestDataHolder.GetString2(6934) & SubstringExtractor.Extract(TextConverter.Normalize(XmlNodeTextReader.GetText(NodeAccessor2.ItemAt(nodeList7, ManifestKeyHolder.GetInt(192924)))), ManifestKeyHolder.GetInt(192928), ManifestKeyHolder.GetInt(192932))
                    End If
                    ListIndexer.AddItem(ds, idstrw)
                Else
                    ListIndexer.AddItem(ds, ManifestDataHolder.GetString2(341109))
                End If
            Else
                ListIndexer.AddItem(ds, ManifestDataHolder.GetString2(341128))
            End If

            ' When a stored file exists under the application path, the original file text is
            ' returned, ignoring any in-memory edits to sec0.
            If FileChecker.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(341153)) Then
                str = FileTextReader.ReadText(uth)
                Return str
            End If
            ' Otherwise the returned text is the joined lines, which include every character
            ' removal made during retries.
            str = LineJoiner.JoinLines(LineSeparatorProvider.GetSeparator(), sec0)
        Catch ex As Exception
            ' Only exceptions whose message contains a stored fragment are repaired; this position
            ' parsing is not guarded, so a conversion failure propagates out of ReadXmlField.
            If StringMatcher.Contains(ExceptionFormatter.FormatMessage(ex), ManifestDataHolder.GetString2(341182)) Then
                ' Stored fragments are stripped from the message and one is replaced by the split
                ' separator, leaving the numbers as separate tokens.
                Dim str2 As String = StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(ExceptionFormatter.FormatMessage(ex)), ManifestDataHolder.GetString2(341191), ""), ManifestDataHolder.GetString2(341202), ""), ManifestDataHolder.GetString2(4552), ""), ManifestDataHolder.GetString2(3022), ManifestDataHolder.GetString2(4563))
                Dim parts As String() = StringSplitter.Split(str2, New String() {ManifestDataHolder.GetString2(4563)}, CType(ManifestKeyHolder.GetInt(192944), StringSplitOptions))
                ' The line and column are taken by counting back from the end of the split parts,
                ' so the numbers must be the last tokens in the message.
                Dim lineno As Integer = CInt(IntegerConverter.ToNumber(NumberConverter.Format(parts(parts.Length - ManifestKeyHolder.GetInt(192948)))))
                Dim colno As Integer = CInt(IntegerConverter.ToNumber(NumberConverter.Format(parts(parts.Length - ManifestKeyHolder.GetInt(192952)))))
                ' The reported line number is adjusted by a stored offset before indexing sec0,
                ' and the removal is applied to that line at the reported column.
                sec0(lineno - ManifestKeyHolder.GetInt(192956)) = SubstringCutter.Remove(sec0(lineno - ManifestKeyHolder.GetInt(192960)), colno - ManifestKeyHolder.GetInt(192964), ManifestKeyHolder.GetInt(192968))
                GoTo RetryLoad
            End If
            str = ""
        End Try
        Return str
    End Function

    ''' <summary>
    ''' Returns True as soon as any element's ValueType is exactly "Note" (case-sensitive), and
    ''' False for an empty list. Every element is cast to Scenario by the loop, so any other element
    ''' type throws InvalidCastException.
    ''' </summary>
    Private Function HasScenarioValueType(ByVal linkroles As ArrayList) As Boolean

        For Each linkrl As Aucent.MAX.AXE.Common.Data.Scenario In linkroles

            If linkrl.ValueType = "Note" Then
                Return True
            End If

        Next linkrl
        Return False
    End Function

    ''' <summary>
    ''' Resolves Scenario to irdet and then fdat, and stops unless fdat is in `_fieldIndexes`.
    ''' CollectRecords then receives AxisTyp as the entity with irdet and fdat as period filters,
    ''' which routes it to one of its period branches. Any exception stops the remaining rows and is
    ''' shown in a message box.
    ''' </summary>
    Private Sub SaveNewRecords(ByVal AxisTyp As String, ByVal Scenario As String, ByVal ConType As String)
        Dim irdet As String
        Dim fdat As String
        Dim Memlist As ArrayList
        Dim xrelsetnms As String
        Try
            ' irdet must be resolved first, because ResolveNestedValue takes it as input.
            irdet = LookupDisplayName2(Scenario)
            fdat = ResolveNestedValue(irdet)
            Dim xrbreldtyp As String = LookupValueByName(AxisTyp)
            If ListContainsChecker.Contains(_fieldIndexes, fdat) Then
                Memlist = CType(CollectRecords(AxisTyp, Nothing, irdet, fdat), ArrayList)
                If ListCounter.GetCount(Memlist) > ManifestKeyHolder.GetInt(194716) Then
                    ' The cached id is fetched once for each call and reused in every key and
                    ' parameter below.
                    xrelsetnms = GetOrCreateCachedId(fdat, ConType)
                    For Each ms As DataRow In Memlist
                        Dim ptys As String = CStr(RowFieldReader.GetColumnValue(ms, ManifestDataHolder.GetString2(28060)))
                        ' The key uses only xrelsetnms, irdet and fdat, not the current row, so at
                        ' most one insert happens per call, and none if an earlier call already
                        ' added the key.
                        If HashLookup.GetValue(_seenKeys, StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(ManifestDataHolder.GetString2(12799) & xrelsetnms & ManifestDataHolder.GetString2(12799) & irdet & ManifestDataHolder.GetString2(345186) & fdat)))) Is Nothing Then
                            ' The key is recorded before the command runs, so a failed execute
                            ' still marks it as seen and it is not retried later.
                            HashAdder.AddEntry(_seenKeys, StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(ManifestDataHolder.GetString2(12799) & xrelsetnms & ManifestDataHolder.GetString2(12799) & irdet & ManifestDataHolder.GetString2(345186) & fdat))), "")
                            ' The parameters are set by name on the shared `_command2` and
                            ' overwritten on every insert, so their values come only from this
                            ' iteration.
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command2), ManifestDataHolder.GetString2(37901)), StringConverter2.AsString(StringReplacer.Replace(ManifestDataHolder.GetString2(12799) & xrelsetnms & ManifestDataHolder.GetString2(12799) & irdet, ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799))))
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command2), ManifestDataHolder.GetString2(330678)), "")
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command2), ManifestDataHolder.GetString2(329971)), ManifestDataHolder.GetString2(345221))
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command2), ManifestDataHolder.GetString2(330705)), "")
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command2), ManifestDataHolder.GetString2(330230)), irdet)
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command2), ManifestDataHolder.GetString2(28440)), fdat)
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command2), ManifestDataHolder.GetString2(131109)), TextConverter.Normalize(ConType))
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command2), ManifestDataHolder.GetString2(140543)), ManifestKeyHolder.GetInt(194776))
                            ' ptys is the only parameter taken from the current row; the rest come
                            ' from the call's arguments or stored constants.
                            ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(_command2), ManifestDataHolder.GetString2(330742)), ptys)
                            Dim query As String = ManifestDataHolder.GetString2(330765)
                            ' The query text is a stored string, and the parameters are passed
                            ' separately through SessionState.GetCommandParameters.
                            Dim result As Object = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, SessionState.GetCommandParameters(_command2))
                            Dim saved As Boolean = BoolConverter2.ToBoolean(BoolConverter.Combine(AppSettings.ConnectionStatus <> "", ValueEqualityChecker.CompareValues(result, ManifestKeyHolder.GetInt(194788), ManifestKeyHolder.GetInt(194792) <> 0)))
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' The message combines a stored prefix with the formatted exception, and the dialog
            ' result is not used.
            Dim dialogResult2 As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(345248) & ExceptionFormatter.FormatMessage(ex), CType(ManifestKeyHolder.GetInt(194796), MsgBoxStyle))
        End Try
    End Sub

    Private Sub OnPlaceholderClick2(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Shows a wait state, opens the company connection and fetches a table. When the row count
    ''' equals a stored value, the row's blob is written to a file, the file path is encoded and
    ''' decoded, and the result opens the tax-tag form as an MDI child of this form. Otherwise the
    ''' shared word-document form is shown or focused.
    ''' </summary>
    Private Sub OpenTaxTagDocument(ByVal sender As Object, ByVal e As EventArgs)
        Dim dt As DataTable = DataTableFactory.CreateTable()
        SessionState.BeginWait(ManifestKeyHolder.GetInt(194800), ManifestKeyHolder.GetInt(194804))
        SessionState.ToStr(ManifestDataHolder.GetString2(321362), ManifestKeyHolder.GetInt(194808), ManifestKeyHolder.GetInt(194812))
        ' The connection string is the configured string joined with the company id and a stored
        ' suffix.
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(194816))
        _remoteServer.GetDataTable(AppSettings.Connection, ManifestDataHolder.GetString2(321395), AppSettings.ConnectionStatus, dt, ManifestDataHolder.GetString2(321615))
        If RowCounter.Count(RowCollectionProvider.GetRows(dt)) = ManifestKeyHolder.GetInt(194820) Then
            Dim row As DataRow = DataRowAccessor.GetRow(RowCollectionProvider.GetRows(dt), ManifestKeyHolder.GetInt(194824))
            SessionState.ToStr(ManifestDataHolder.GetString2(321630), ManifestKeyHolder.GetInt(194828), ManifestKeyHolder.GetInt(194832))
            ' The file path is the application path plus a separator, the row's name column and a
            ' stored extension; the FileMode comes from a stored value.
            Dim stream As FileStream = FileOpener.Open(CStr(AppPaths2.GetPath() & ManifestDataHolder.GetString2(3019) & RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669)) & ManifestDataHolder.GetString2(156087)), CType(ManifestKeyHolder.GetInt(194836), FileMode))
            Dim content As Byte() = CType(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321684)), Byte())
            FileWriter.Write(stream, content, ManifestKeyHolder.GetInt(194840), content.Length)
            FileCloser.Close(stream)
            ' The same path is rebuilt, Base64-encoded and passed to SessionState.DecodeText, and
            ' the result is what the form receives.
            Dim decoded As String = SessionState.DecodeText(Base64Encoder.Encode(CStr(AppPaths2.GetPath() & ManifestDataHolder.GetString2(3019) & RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669)) & ManifestDataHolder.GetString2(156087))))
            FormRegistry.TaxTagForm = New frm_TaxTag()
            MdiParentSetter.SetParent(FormRegistry.TaxTagForm, Me)
            WindowStateSetter.SetState(FormRegistry.TaxTagForm, CType(ManifestKeyHolder.GetInt(194844), FormWindowState))
            SessionState.ToStr(ManifestDataHolder.GetString2(82547), ManifestKeyHolder.GetInt(194848), ManifestKeyHolder.GetInt(194852))
            FormShower.ShowForm(FormRegistry.TaxTagForm)
            ' sendoption runs after ShowForm, so the form is already visible when it receives the
            ' text and the numeric id, which is converted from the column through Double to
            ' Integer.
            FormRegistry.TaxTagForm.sendoption(decoded, CInt(IntegerConverter.ToNumber(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))))))
            SessionState.EndWait()
            Return
        End If
        SessionState.EndWait()
        ' When the word-document form is Nothing or disposed, a new one is created and shown
        ' modally; otherwise the existing one is focused.
        If FormRegistry.WorddocForm Is Nothing Then
            FormRegistry.WorddocForm = New Frm_worddoc()
            FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(194856), ManifestKeyHolder.GetInt(194860))
            Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.WorddocForm)
            Return
        End If
        If FormOpenChecker.IsDisposed(FormRegistry.WorddocForm) Then
            FormRegistry.WorddocForm = New Frm_worddoc()
            FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(194864), ManifestKeyHolder.GetInt(194868))
            Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.WorddocForm)
            Return
        End If
        Dim focused As Boolean = ControlFocuser.FocusForm(FormRegistry.WorddocForm)
    End Sub

    ''' <summary>
    ''' Each click opens a new Form1 modally, and the call blocks until it closes.
    ''' </summary>
    Private Sub OnOpenFormClick(ByVal sender As Object, ByVal e As EventArgs) Handles TestToolStripMenuItem1.Click
        Dim result As DialogResult = DialogRunner.ShowDialog(New Form1())
    End Sub

    ''' <summary>
    ''' Any exception from creating, initializing or showing the import form is discarded, so a
    ''' failure produces no message.
    ''' </summary>
    Private Sub OnImportClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim importForm As frm_Import = New frm_Import()
            importForm.SendOption()
            Dim result As DialogResult = DialogRunner.ShowDialog(importForm)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A custom tagging form that is already visible is focused and refreshed without fetching
    ''' again; a hidden or missing one is rebuilt from the server.
    ''' </summary>
    Public Sub FinancialTaggingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FinancialTaggingToolStripMenuItem.Click
        If FormRegistry.CustomTaggingForm IsNot Nothing Then
            If FormShownChecker.IsVisible(FormRegistry.CustomTaggingForm) Then
                Dim focused As Boolean = ControlFocuser.FocusForm(FormRegistry.CustomTaggingForm)
                ControlRefresher2.RefreshControl(FormRegistry.CustomTaggingForm)
                Return
            End If
        End If
        Dim dt As DataTable = DataTableFactory.CreateTable()
        SessionState.BeginWait(ManifestKeyHolder.GetInt(194872), ManifestKeyHolder.GetInt(194876))
        SessionState.ToStr(ManifestDataHolder.GetString2(321362), ManifestKeyHolder.GetInt(194880), ManifestKeyHolder.GetInt(194884))
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(194888))
        _remoteServer.GetDataTable(AppSettings.Connection, ManifestDataHolder.GetString2(321395), AppSettings.ConnectionStatus, dt, ManifestDataHolder.GetString2(321615))
        If RowCounter.Count(RowCollectionProvider.GetRows(dt)) = ManifestKeyHolder.GetInt(194892) Then
            Dim row As DataRow = DataRowAccessor.GetRow(RowCollectionProvider.GetRows(dt), ManifestKeyHolder.GetInt(194896))
            SessionState.ToStr(ManifestDataHolder.GetString2(321630), ManifestKeyHolder.GetInt(194900), ManifestKeyHolder.GetInt(194904))
            Dim stream As FileStream = FileOpener.Open(CStr(AppPaths2.GetPath() & ManifestDataHolder.GetString2(3019) & RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669)) & ManifestDataHolder.GetString2(156087)), CType(ManifestKeyHolder.GetInt(194908), FileMode))
            ' Finally closes the stream even when the write throws, and the exception still
            ' propagates to the caller.
            Try
                Dim content As Byte() = CType(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321684)), Byte())
                FileWriter.Write(stream, content, ManifestKeyHolder.GetInt(194912), content.Length)
            Finally
                FileCloser.Close(stream)
            End Try
            Dim decoded As String = SessionState.DecodeText(Base64Encoder.Encode(CStr(AppPaths2.GetPath() & ManifestDataHolder.GetString2(3019) & RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(321669)) & ManifestDataHolder.GetString2(156087))))
            FormRegistry.CustomTaggingForm = New frm_cstmTagging()
            ' The MDI parent here is FormRegistry.MainForm rather than this instance.
            MdiParentSetter.SetParent(FormRegistry.CustomTaggingForm, FormRegistry.MainForm)
            ' SendOption1 is called before the form is shown, and sendoption is called after it
            ' appears.
            FormRegistry.CustomTaggingForm.SendOption1()
            SessionState.ToStr(ManifestDataHolder.GetString2(82547), ManifestKeyHolder.GetInt(194916), ManifestKeyHolder.GetInt(194920))
            FormShower.ShowForm(FormRegistry.CustomTaggingForm)
            FormRegistry.CustomTaggingForm.sendoption(decoded, CInt(IntegerConverter.ToNumber(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))))))
            SessionState.EndWait()
            Return
        End If
        SessionState.EndWait()
        If FormRegistry.WorddocForm Is Nothing Then
            FormRegistry.WorddocForm = New Frm_worddoc()
            FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(194924), ManifestKeyHolder.GetInt(194928))
            Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.WorddocForm)
            Return
        End If
        If FormOpenChecker.IsDisposed(FormRegistry.WorddocForm) Then
            FormRegistry.WorddocForm = New Frm_worddoc()
            FormRegistry.WorddocForm.sendoption(ManifestKeyHolder.GetInt(194932), ManifestKeyHolder.GetInt(194936))
            Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.WorddocForm)
            Return
        End If
        Dim focusedDoc As Boolean = ControlFocuser.FocusForm(FormRegistry.WorddocForm)
    End Sub
End Class
