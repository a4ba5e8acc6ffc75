Imports System.IO

Partial Public Class login
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reconciles the server's category tables with a profile XML file stored beside the
    ''' executable. First it sends a probe query for sCategory. If that probe's conditions hold, it
    ''' walks each profile row and, for every lookup table named in alColumns, rewrites cell values
    ''' that lack the row's wrapped sDelFlag text, replacing sPeriod with sDelFlag, and then sends
    ''' one closing statement for sCategory. If the conditions fail, it sends a single different
    ''' statement for sCategory. Failures are shown through App.SessionState.ShowError rather than
    ''' thrown to the caller.
    ''' </summary>
    Private Sub LoadConfigTables()
        Dim sCategory As String
        Dim sQueryString As String
        Dim dtData As DataTable
        Dim lSizeofDataRead As Integer
        Dim dtbCategory As DataTable
        Dim dtbCustomCategory As DataTable
        Dim dtbCustomInstance As DataTable
        Dim dtbCatValue As DataTable
        Dim alColumns As ArrayList
        Dim alParams As ArrayList
        Dim dsValue As DataSet
        Dim alErrorProfile As ArrayList
        Dim bEdit As Boolean
        Dim drSelectedRowCategory As DataRow()
        Dim sPeriod As String
        Dim sDelFlag As String
        Dim sOldEncode As String
        Dim iColumnCnt As Integer
        Try
            ' sCategory stays empty when RowCount matches neither stored value, so every query
            ' built from it below then has nothing between its prefix and suffix.
            sCategory = ""
            ' RowCount works as a mode selector here and again when the XML file is chosen below.
            ' LoadCompanyInfo assigns it, either from the server row or from a ManifestKeyHolder
            ' fallback.
            If App.AppSettings.RowCount = App.ManifestKeyHolder.GetInt(202736) Then
                sCategory = App.ManifestDataHolder.GetString2(350784)
                ' In this mode the method goes on only when CompareString returns zero for
                ' DefaultDateFormat against the stored text. Any other result exits before any
                ' server call is made.
                If App.StringComparer.CompareString(App.AppSettings.DefaultDateFormat, App.ManifestDataHolder.GetString2(117699), App.ManifestKeyHolder.GetInt(202740) <> 0) <> 0 Then
                    Return
                End If
            ElseIf App.AppSettings.RowCount = App.ManifestKeyHolder.GetInt(202744) Then
                sCategory = App.ManifestDataHolder.GetString2(350803)
            End If

            ' The probe query is built as prefix + sCategory + suffix. What comes back decides
            ' between the full reconciliation path and the single statement in the Else branch.
            sQueryString = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(350822), sCategory, App.ManifestDataHolder.GetString2(12688))
            ' Every server read here follows the same pattern. GetDataTableNew returns compressed
            ' bytes for the session named by ReportSubtitle, LastMessage is inspected afterwards
            ' as the outcome, and DataSetCodec.DecompressDataTable rebuilds the DataTable from
            ' those bytes with a size value taken from ManifestKeyHolder.
            Dim tableData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage)
            lSizeofDataRead = App.ManifestKeyHolder.GetInt(202748)
            dtData = WebControlCS.DataSetCodec.DecompressDataTable(tableData, lSizeofDataRead)
            ' Both tests must hold: the LastMessage comparison result must equal one stored value
            ' and the probe table's row count another. And is not short-circuiting in VB, so the
            ' rows are counted even when the message test already failed.
            If App.StringComparer.CompareString(App.AppSettings.LastMessage, "", App.ManifestKeyHolder.GetInt(202752) <> 0) = App.ManifestKeyHolder.GetInt(202756) And App.RowCounter.Count(App.RowCollectionProvider.GetRows(dtData)) = App.ManifestKeyHolder.GetInt(202760) Then

                ' The four lookup tables are loaded once, up front. The per-id branches below then
                ' filter them in memory instead of querying the server for each profile row.
                sQueryString = App.ManifestDataHolder.GetString2(350905)
                Dim categoryData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage)
                lSizeofDataRead = App.ManifestKeyHolder.GetInt(202764)
                dtbCategory = WebControlCS.DataSetCodec.DecompressDataTable(categoryData, lSizeofDataRead)

                sQueryString = App.ManifestDataHolder.GetString2(350988)
                Dim customCategoryData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage)
                lSizeofDataRead = App.ManifestKeyHolder.GetInt(202768)
                dtbCustomCategory = WebControlCS.DataSetCodec.DecompressDataTable(customCategoryData, lSizeofDataRead)

                sQueryString = App.ManifestDataHolder.GetString2(351079)
                Dim customInstanceData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage)
                lSizeofDataRead = App.ManifestKeyHolder.GetInt(202772)
                dtbCustomInstance = WebControlCS.DataSetCodec.DecompressDataTable(customInstanceData, lSizeofDataRead)

                ' dtbCatValue is the only lookup table that has no reload branch after an update
                ' further down.
                sQueryString = App.ManifestDataHolder.GetString2(351178)
                Dim catValueData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage)
                lSizeofDataRead = App.ManifestKeyHolder.GetInt(202776)
                dtbCatValue = WebControlCS.DataSetCodec.DecompressDataTable(catValueData, lSizeofDataRead)

                ' alColumns and alParams are parallel lists of seven entries each. An alColumns
                ' entry decides which lookup table a pass works on. The alParams entry at the same
                ' running index, iColumnCnt, names the column in that table to filter on and
                ' rewrite.
                alColumns = App.ListFactory.CreateStyle()
                alParams = App.ListFactory.CreateStyle()
                ' The order of these Add calls matters because the id loop reads alParams by
                ' position. Inserting or reordering one entry shifts the column used for every
                ' later alColumns entry.
                Dim lBSCode As Integer = App.ListIndexer.Add(alParams, App.ManifestDataHolder.GetString2(28060))
                Dim lNSName As Integer = App.ListIndexer.Add(alParams, App.ManifestDataHolder.GetString2(135666))
                Dim lValue As Integer = App.ListIndexer.Add(alParams, App.ManifestDataHolder.GetString2(135666))
                Dim lNSPrefix As Integer = App.ListIndexer.Add(alParams, App.ManifestDataHolder.GetString2(351251))
                Dim lTitlecode As Integer = App.ListIndexer.Add(alParams, App.ManifestDataHolder.GetString2(135666))
                Dim lOldencode As Integer = App.ListIndexer.Add(alParams, App.ManifestDataHolder.GetString2(351251))
                Dim lNewEncode As Integer = App.ListIndexer.Add(alParams, App.ManifestDataHolder.GetString2(135666))

                ' Three of the table keys are added twice in a row and one only once. Whatever
                ' branch a repeated key selects therefore runs in two consecutive passes, each
                ' with a different alParams column.
                Dim lProfileTable As Integer = App.ListIndexer.Add(alColumns, App.ManifestDataHolder.GetString2(13055))
                Dim lProfileTable2 As Integer = App.ListIndexer.Add(alColumns, App.ManifestDataHolder.GetString2(13055))
                Dim lCategoryTable As Integer = App.ListIndexer.Add(alColumns, App.ManifestDataHolder.GetString2(12130))
                Dim lCategoryTable2 As Integer = App.ListIndexer.Add(alColumns, App.ManifestDataHolder.GetString2(12130))
                Dim lInstanceTable As Integer = App.ListIndexer.Add(alColumns, App.ManifestDataHolder.GetString2(19827))
                Dim lInstanceTable2 As Integer = App.ListIndexer.Add(alColumns, App.ManifestDataHolder.GetString2(19827))
                Dim lValueTable As Integer = App.ListIndexer.Add(alColumns, App.ManifestDataHolder.GetString2(151646))

                App.SessionState.ShowError(App.ManifestDataHolder.GetString2(351264))
                ' dsValue is filled from an XML file under StartupPath whose name depends on
                ' RowCount. Any RowCount other than the two handled leaves the method before a
                ' single row is touched.
                dsValue = App.DataSetFactory.Create()
                If App.AppSettings.RowCount = App.ManifestKeyHolder.GetInt(202780) Then
                    Dim readMode As XmlReadMode = App.DataSetXmlReader.ReadXml(dsValue, App.FilterBuilder.BuildFilter(App.AppPaths2.StartupPath(), App.ManifestDataHolder.GetString2(351307)))
                ElseIf App.AppSettings.RowCount = App.ManifestKeyHolder.GetInt(202784) Then
                    Dim readMode As XmlReadMode = App.DataSetXmlReader.ReadXml(dsValue, App.FilterBuilder.BuildFilter(App.AppPaths2.StartupPath(), App.ManifestDataHolder.GetString2(351330)))
                Else
                    Return
                End If

                ' alErrorProfile collects the LastMessage text from each failed update. Once its
                ' count passes a stored threshold, the closing statement is replaced by an error
                ' report.
                alErrorProfile = App.ListFactory.CreateStyle()
                If App.TableCounter.Count(App.DataSetAccessor.GetTables(dsValue)) > App.ManifestKeyHolder.GetInt(202788) Then
                    ' The progress total is the row count of a dsValue table chosen by one stored
                    ' index. The loop below reads its rows from a table chosen by another stored
                    ' index.
                    App.SessionState.SetProgress(App.ManifestKeyHolder.GetInt(202792), App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(dsValue), App.ManifestKeyHolder.GetInt(202796)))))
                    ' bEdit is derived by applying And &HFF to a stored integer, so only the low
                    ' byte decides the flag. For example, 256 yields False and 257 yields True.
                    bEdit = (App.ManifestKeyHolder.GetInt(202800) And &HFF) <> 0
                    For Each envProfile As DataRow In App.RowCollectionProvider.GetRows(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(dsValue), App.ManifestKeyHolder.GetInt(202804)))
                        ' The per-row Try keeps one bad profile row from stopping the rest. Its
                        ' message goes out through ShowError and the loop continues with the next
                        ' row.
                        Try
                            App.SessionState.ToStr(App.ManifestDataHolder.GetString2(351361), App.ManifestKeyHolder.GetInt(202808), App.ManifestKeyHolder.GetInt(202812))
                            ' sPeriod and sDelFlag come from two columns of the profile row,
                            ' unwrapped and cleaned into strings. sPeriod feeds the row filter and
                            ' is the text being replaced; sDelFlag is both the replacement and the
                            ' marker that is checked for.
                            sPeriod = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(envProfile, App.ManifestDataHolder.GetString2(351402)))))
                            sDelFlag = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(envProfile, App.ManifestDataHolder.GetString2(351417)))))
                            Dim iSubItem As Integer = App.StringComparer.CompareString(App.TextNormalizer.Normalize(sPeriod), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(351432)), App.ManifestKeyHolder.GetInt(202816) <> 0)
                            ' sOldEncode and iColumnCnt are reset for every profile row, so each
                            ' row starts again at the first alParams column.
                            sOldEncode = ""
                            iColumnCnt = App.ManifestKeyHolder.GetInt(202820)
                            ' Each id picks one lookup table by comparing its normalized text
                            ' against four stored names. A zero result from CompareString counts
                            ' as the match.
                            For Each id As String In alColumns
                                Try
                                    ' Clearing the selection first stops rows selected in a
                                    ' previous pass from being reused in this one.
                                    drSelectedRowCategory = Nothing
                                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(id)), App.ManifestDataHolder.GetString2(351501), App.ManifestKeyHolder.GetInt(202824) <> 0) = 0 Then
                                        ' The four branches build the same filter and differ only
                                        ' in the table they select from. The filter combines the
                                        ' current alParams column, a stored text, sPeriod passed
                                        ' through ToText, and a closing stored text.
                                        drSelectedRowCategory = App.RowSelector2.Select(dtbCategory, App.FilterBuilder2.BuildFilter(App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt)), App.ManifestDataHolder.GetString2(351516), App.SessionState.ToText(CObj(sPeriod)), App.ManifestDataHolder.GetString2(14665)))
                                    ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(id)), App.ManifestDataHolder.GetString2(351533), App.ManifestKeyHolder.GetInt(202828) <> 0) = 0 Then
                                        drSelectedRowCategory = App.RowSelector2.Select(dtbCustomCategory, App.FilterBuilder2.BuildFilter(App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt)), App.ManifestDataHolder.GetString2(351516), App.SessionState.ToText(CObj(sPeriod)), App.ManifestDataHolder.GetString2(14665)))
                                    ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(id)), App.ManifestDataHolder.GetString2(351552), App.ManifestKeyHolder.GetInt(202832) <> 0) = 0 Then
                                        drSelectedRowCategory = App.RowSelector2.Select(dtbCustomInstance, App.FilterBuilder2.BuildFilter(App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt)), App.ManifestDataHolder.GetString2(351516), App.SessionState.ToText(CObj(sPeriod)), App.ManifestDataHolder.GetString2(14665)))
                                    ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(id)), App.ManifestDataHolder.GetString2(351583), App.ManifestKeyHolder.GetInt(202836) <> 0) = 0 Then
                                        drSelectedRowCategory = App.RowSelector2.Select(dtbCatValue, App.FilterBuilder2.BuildFilter(App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt)), App.ManifestDataHolder.GetString2(351516), App.SessionState.ToText(CObj(sPeriod)), App.ManifestDataHolder.GetString2(14665)))
                                    End If

                                    ' bEdit is reset for each id, so the reload further down only
                                    ' happens for a table that this pass actually changed.
                                    bEdit = (App.ManifestKeyHolder.GetInt(202840) And &HFF) <> 0
                                    For Each rowCategory As DataRow In drSelectedRowCategory
                                        ' A row is updated only when its value in the alParams
                                        ' column does not contain sDelFlag wrapped in the same
                                        ' stored text on both sides. For example, with wrapper W
                                        ' and sDelFlag X, a cell holding "aWXWb" is skipped and a
                                        ' cell holding "aXb" is rewritten.
                                        If Not App.StringMatcher.Contains(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowCategory, App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt))))), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(285665), App.TextNormalizer.Normalize(sDelFlag), App.ManifestDataHolder.GetString2(285665))) Then
                                            bEdit = (App.ManifestKeyHolder.GetInt(202848) And &HFF) <> 0
                                            ' The new value is the normalized old value with
                                            ' sPeriod replaced by normalized sDelFlag. For
                                            ' example, "A-P1" with sPeriod "P1" and sDelFlag "D1"
                                            ' becomes "A-D1". Setting bEdit here triggers the
                                            ' reload after the row loop.
                                            sOldEncode = App.StringReplacer.Replace(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowCategory, App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt)))))), App.TextNormalizer.Normalize(sPeriod), App.TextNormalizer.Normalize(sDelFlag))
                                            ' The update takes one of three shapes. The ten-part
                                            ' form is used only when DefaultDateFormat matches
                                            ' either stored text, RowCount matches its stored
                                            ' value and sPeriod matches a stored key. Every other
                                            ' case uses an eight-part form, which is repeated
                                            ' three times with the same texts in the same order.
                                            ' Or here also evaluates both comparisons.
                                            If App.StringComparer.CompareString(App.AppSettings.DefaultDateFormat, App.ManifestDataHolder.GetString2(117699), App.ManifestKeyHolder.GetInt(202852) <> 0) = App.ManifestKeyHolder.GetInt(202856) Or App.StringComparer.CompareString(App.AppSettings.DefaultDateFormat, App.ManifestDataHolder.GetString2(117708), App.ManifestKeyHolder.GetInt(202860) <> 0) = App.ManifestKeyHolder.GetInt(202864) Then
                                                If App.AppSettings.RowCount = App.ManifestKeyHolder.GetInt(202868) Then
                                                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(sPeriod)), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(351602))), App.ManifestKeyHolder.GetInt(202872) <> 0) = 0 Then
                                                        ' The array length and every slot position come from
                                                        ' ManifestKeyHolder. The order of the parts in the
                                                        ' joined statement is therefore set by those stored
                                                        ' indices, not by the order of these assignments.
                                                        Dim sQueryParts As String() = New String(App.ManifestKeyHolder.GetInt(202876) - 1) {}
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202880)) = App.ManifestDataHolder.GetString2(55258)
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202884)) = id
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202888)) = App.ManifestDataHolder.GetString2(351705)
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202892)) = App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt))
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202896)) = App.ManifestDataHolder.GetString2(351718)
                                                        ' The rewritten value sits between two stored texts.
                                                        ' In this form it is followed by an extra stored
                                                        ' text and value, and only then by the row's key.
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202900)) = App.SessionState.ToStr(CObj(sOldEncode))
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202904)) = App.ManifestDataHolder.GetString2(351723)
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202908)) = App.SessionState.ToStr(CObj(App.ManifestDataHolder.GetString2(127857)))
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202912)) = App.ManifestDataHolder.GetString2(351766)
                                                        ' The row's own value from a stored column closes
                                                        ' the statement, which ties each update to the
                                                        ' rowCategory that produced it.
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202916)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rowCategory, App.ManifestDataHolder.GetString2(26016)))
                                                        sQueryString = App.ArrayJoiner.JoinValues(sQueryParts)
                                                    Else
                                                        ' Same leading parts as the ten-part form. After the
                                                        ' rewritten value, a single stored text comes
                                                        ' directly before the row's key.
                                                        Dim sQueryParts As String() = New String(App.ManifestKeyHolder.GetInt(202920) - 1) {}
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202924)) = App.ManifestDataHolder.GetString2(55258)
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202928)) = id
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202932)) = App.ManifestDataHolder.GetString2(351705)
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202936)) = App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt))
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202940)) = App.ManifestDataHolder.GetString2(351718)
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202944)) = App.SessionState.ToStr(CObj(sOldEncode))
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202948)) = App.ManifestDataHolder.GetString2(351787)
                                                        sQueryParts(App.ManifestKeyHolder.GetInt(202952)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rowCategory, App.ManifestDataHolder.GetString2(26016)))
                                                        sQueryString = App.ArrayJoiner.JoinValues(sQueryParts)
                                                    End If
                                                Else
                                                    Dim sQueryParts As String() = New String(App.ManifestKeyHolder.GetInt(202956) - 1) {}
                                                    sQueryParts(App.ManifestKeyHolder.GetInt(202960)) = App.ManifestDataHolder.GetString2(55258)
                                                    sQueryParts(App.ManifestKeyHolder.GetInt(202964)) = id
                                                    sQueryParts(App.ManifestKeyHolder.GetInt(202968)) = App.ManifestDataHolder.GetString2(351705)
                                                    sQueryParts(App.ManifestKeyHolder.GetInt(202972)) = App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt))
                                                    sQueryParts(App.ManifestKeyHolder.GetInt(202976)) = App.ManifestDataHolder.GetString2(351718)
                                                    sQueryParts(App.ManifestKeyHolder.GetInt(202980)) = App.SessionState.ToStr(CObj(sOldEncode))
                                                    sQueryParts(App.ManifestKeyHolder.GetInt(202984)) = App.ManifestDataHolder.GetString2(351787)
                                                    sQueryParts(App.ManifestKeyHolder.GetInt(202988)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rowCategory, App.ManifestDataHolder.GetString2(26016)))
                                                    sQueryString = App.ArrayJoiner.JoinValues(sQueryParts)
                                                End If
                                            Else
                                                Dim sQueryParts As String() = New String(App.ManifestKeyHolder.GetInt(202992) - 1) {}
                                                sQueryParts(App.ManifestKeyHolder.GetInt(202996)) = App.ManifestDataHolder.GetString2(55258)
                                                sQueryParts(App.ManifestKeyHolder.GetInt(203000)) = id
                                                sQueryParts(App.ManifestKeyHolder.GetInt(203004)) = App.ManifestDataHolder.GetString2(351705)
                                                sQueryParts(App.ManifestKeyHolder.GetInt(203008)) = App.KeyConverter.ToKey(App.IndexedItemReader.Item(alParams, iColumnCnt))
                                                sQueryParts(App.ManifestKeyHolder.GetInt(203012)) = App.ManifestDataHolder.GetString2(351718)
                                                sQueryParts(App.ManifestKeyHolder.GetInt(203016)) = App.SessionState.ToStr(CObj(sOldEncode))
                                                sQueryParts(App.ManifestKeyHolder.GetInt(203020)) = App.ManifestDataHolder.GetString2(351787)
                                                sQueryParts(App.ManifestKeyHolder.GetInt(203024)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rowCategory, App.ManifestDataHolder.GetString2(26016)))
                                                sQueryString = App.ArrayJoiner.JoinValues(sQueryParts)
                                            End If
                                            ' The outcome of each update is judged by LastMessage.
                                            ' A message that compares nonzero against the empty
                                            ' string is appended to alErrorProfile, and the loop
                                            ' moves on to the next row.
                                            Dim lMValue As Integer = App.IntConverter.ToInteger(CObj(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage, Nothing)))
                                            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(203028) <> 0) <> 0 Then
                                                Dim lValueRead As Integer = App.ListIndexer.Add(alErrorProfile, App.AppSettings.LastMessage)
                                            End If
                                        End If
                                    Next rowCategory

                                    ' After any update, the changed lookup table is fetched again
                                    ' with its original query and size. This lets the second pass
                                    ' of a repeated key filter the rewritten values instead of the
                                    ' stale copy. An id handled by dtbCatValue matches none of
                                    ' these branches.
                                    If bEdit Then
                                        Dim lReadSize As Integer
                                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(id)), App.ManifestDataHolder.GetString2(351501), App.ManifestKeyHolder.GetInt(203036) <> 0) = 0 Then
                                            sQueryString = App.ManifestDataHolder.GetString2(350905)
                                            Dim reloadData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage)
                                            lReadSize = App.ManifestKeyHolder.GetInt(203040)
                                            dtbCategory = WebControlCS.DataSetCodec.DecompressDataTable(reloadData, lReadSize)
                                        ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(id)), App.ManifestDataHolder.GetString2(351533), App.ManifestKeyHolder.GetInt(203044) <> 0) = 0 Then
                                            sQueryString = App.ManifestDataHolder.GetString2(350988)
                                            Dim reloadData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage)
                                            lReadSize = App.ManifestKeyHolder.GetInt(203048)
                                            dtbCustomCategory = WebControlCS.DataSetCodec.DecompressDataTable(reloadData, lReadSize)
                                        ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(id)), App.ManifestDataHolder.GetString2(351552), App.ManifestKeyHolder.GetInt(203052) <> 0) = 0 Then
                                            sQueryString = App.ManifestDataHolder.GetString2(351079)
                                            Dim reloadData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage)
                                            lReadSize = App.ManifestKeyHolder.GetInt(203056)
                                            dtbCustomInstance = WebControlCS.DataSetCodec.DecompressDataTable(reloadData, lReadSize)
                                        End If
                                    End If
                                    ' iColumnCnt grows by a stored step after each id, which moves
                                    ' to the next alParams column for the next alColumns entry.
                                    iColumnCnt = iColumnCnt + App.ManifestKeyHolder.GetInt(203060)
                                Catch ex As Exception
                                    ' A failure inside one id is shown together with the formatted
                                    ' exception message, and the loop goes on to the next id.
                                    App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(351812), App.TextConverter.Normalize(App.ExceptionFormatter.FormatMessage(ex))))
                                End Try
                            Next id
                        Catch ex As Exception
                            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(351867), App.TextConverter.Normalize(App.ExceptionFormatter.FormatMessage(ex))))
                        End Try
                    Next envProfile

                    ' When enough errors were collected, all their messages are joined into a
                    ' single ShowError and the closing statement is never sent.
                    If App.ListCounter.Count(alErrorProfile) > App.ManifestKeyHolder.GetInt(203064) Then
                        App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(351922), App.KeyConverter.ToKey(App.ListJoiner.Join(alErrorProfile))))
                    Else
                        ' The closing statement is built around the same sCategory as the probe
                        ' query, with its own prefix and suffix.
                        sQueryString = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(351973), sCategory, App.ManifestDataHolder.GetString2(352072))
                        ' The statement's return value is unwrapped, cleaned, formatted as a
                        ' number and rounded to get lAffectedRow.
                        Dim lAffectedRow As Integer = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(CObj(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage, Nothing)))))))
                        ' Either a LastMessage comparison result that differs from the stored
                        ' value or an lAffectedRow equal to its stored value selects the first
                        ' message; only when neither holds is the second one shown.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(203068) <> 0) <> App.ManifestKeyHolder.GetInt(203072) Or lAffectedRow = App.ManifestKeyHolder.GetInt(203076) Then
                            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(352085))
                        Else
                            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(352146))
                        End If
                    End If
                End If
            Else
                ' When the probe's conditions fail, this single statement for sCategory is the
                ' only change that is sent.
                sQueryString = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(352193), sCategory, App.ManifestDataHolder.GetString2(12688))
                Dim oVal As Object = _remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, sQueryString, App.AppSettings.LastMessage, Nothing)
            End If
        Catch ex As Exception
            ' Any exception not caught by the per-row or per-id handlers ends up here as one
            ' formatted message.
            App.SessionState.ShowError(App.TextConverter.Normalize(App.ExceptionFormatter.FormatMessage(ex)))
        End Try
        ' EndProgress sits after the Try, so it runs both after a completed pass and after a
        ' caught exception.
        App.SessionState.EndProgress()
    End Sub

    ''' <summary>
    ''' Sets the login form's starting state. _flagOne comes from a stored value. The year combo is
    ''' filled from a text file beside the executable when that file exists, and otherwise from
    ''' DefaultDateFormat. The form's start position is set last.
    ''' </summary>
    Public Sub FirstLoad()
        _flagOne = App.ManifestKeyHolder.GetInt(203080) <> 0
        ' The same StartupPath-based file name is used both for the existence check and for the
        ' open.
        If App.FileChecker.Exists(App.FilterBuilder.BuildFilter(App.AppPaths2.StartupPath(), App.ManifestDataHolder.GetString2(271772))) Then
            Try
                ' The file's whole text becomes cmb_Year's text. Any exception while opening or
                ' reading it selects a stored fallback index instead.
                Dim oFileRead As StreamReader = App.TextFileOpener.OpenText(App.FilterBuilder.BuildFilter(App.AppPaths2.StartupPath(), App.ManifestDataHolder.GetString2(271772)))
                Dim sData As String = ""
                sData = App.FileContentReader.ReadToEnd(oFileRead)
                ' The reader is closed and released before its text is applied to the combo.
                App.ReaderHelper.Close(oFileRead)
                App.ReaderCloser.Release(oFileRead)
                If sData IsNot Nothing Then
                    App.ComboTextSetter.SetText(cmb_Year, sData)
                End If
            Catch ex As Exception
                App.ComboIndexSelector.SelectIndex(cmb_Year, App.ManifestKeyHolder.GetInt(203084))
            End Try
        ElseIf App.StringComparer.CompareString(App.AppSettings.DefaultDateFormat, App.ManifestDataHolder.GetString2(42025), App.ManifestKeyHolder.GetInt(203088) <> 0) = App.ManifestKeyHolder.GetInt(203092) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.DefaultDateFormat), "", App.ManifestKeyHolder.GetInt(203096) <> 0) = App.ManifestKeyHolder.GetInt(203100) Then
            App.ComboIndexSelector.SelectIndex(cmb_Year, App.ManifestKeyHolder.GetInt(203104))
        ElseIf App.StringComparer.CompareString(App.AppSettings.DefaultDateFormat, App.ManifestDataHolder.GetString2(108612), App.ManifestKeyHolder.GetInt(203108) <> 0) = 0 Then
            App.ComboIndexSelector.SelectIndex(cmb_Year, App.ManifestKeyHolder.GetInt(203112))
        End If
        ' The start position is applied whichever branch above ran, including the fallback after a
        ' read failure.
        App.FormStartPositionSetter.Apply(Me, CType(App.ManifestKeyHolder.GetInt(203116), FormStartPosition))
    End Sub

    ''' <summary>
    ''' Loads session-wide settings into App.AppSettings from two server tables. Each value comes
    ''' from a stored row index and column name and sits in its own empty Try. A missing row or
    ''' column, or a value that cannot be converted, leaves that setting unchanged, and the next one
    ''' still loads.
    ''' </summary>
    Private Sub LoadCompanyInfo()
        ' The connection text is ReportFileName + UserName + a stored suffix, for the session
        ' named by ReportSubtitle. CloseConnections is called straight after InitialiseConn,
        ' before the first read.
        _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.StartupPath(), App.ManifestKeyHolder.GetInt(203120))
        _remoteServer.CloseConnections(App.AppSettings.ReportSubtitle)

        ' This read and its decompression are outside any Try. A failure here propagates to the
        ' caller, and none of the settings below are changed.
        Dim consInfoData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(147988), App.AppSettings.LastMessage)
        Dim dtConsInfo As DataTable
        Dim dtBusinessInfo As DataTable
        Dim lSizeofDataRead As Integer = App.ManifestKeyHolder.GetInt(203124)
        dtConsInfo = WebControlCS.DataSetCodec.DecompressDataTable(consInfoData, lSizeofDataRead)
        Try
            ' Integer settings follow one chain: read the cell, ToKey, Clean, Format to a number,
            ' Round, then CInt. A number too large for Integer makes CInt throw OverflowException,
            ' which the empty Catch absorbs.
            App.AppSettings.ItemCount = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203128)), App.ManifestDataHolder.GetString2(78785))))))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowX = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203132)), App.ManifestDataHolder.GetString2(148037))))))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowY = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203136)), App.ManifestDataHolder.GetString2(148052))))))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowWidth = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203140)), App.ManifestDataHolder.GetString2(148067))))))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowHeight = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203144)), App.ManifestDataHolder.GetString2(148082))))))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.ScrollOffsetX = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203148)), App.ManifestDataHolder.GetString2(21098))))))))
        Catch ex As Exception
        End Try
        Try
            ' Text settings skip the numeric chain and store the cleaned cell value directly.
            App.AppSettings.HeaderText = App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203152)), App.ManifestDataHolder.GetString2(116163)))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.FooterText = App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203156)), App.ManifestDataHolder.GetString2(116192)))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.SearchText = App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203160)), App.ManifestDataHolder.GetString2(148097)))))
        Catch ex As Exception
        End Try
        Dim dValue As Double
        Try
            ' dValue is reused across these reads. If Format throws, the assignment in that Try is
            ' skipped and the setting keeps its previous value.
            dValue = App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203164)), App.ManifestDataHolder.GetString2(148134))))))
            App.AppSettings.SortColumn = App.DoubleBoxer.ToValue(dValue)
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.GroupColumn = App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203168)), App.ManifestDataHolder.GetString2(271740)))))
        Catch ex As Exception
        End Try
        Try
            dValue = App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203172)), App.ManifestDataHolder.GetString2(148161))))))
            App.AppSettings.StatusText = App.DoubleBoxer.ToValue(dValue)
        Catch ex As Exception
        End Try
        Try
            dValue = App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203176)), App.ManifestDataHolder.GetString2(271747))))))
            App.AppSettings.ErrorText = App.DoubleBoxer.ToValue(dValue)
        Catch ex As Exception
        End Try
        Try
            dValue = App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203180)), App.ManifestDataHolder.GetString2(12206))))))
            ' ExportFormat, RefreshInterval and PageSize also pass the boxed number through
            ' CodeConverter.Convert before it is stored.
            App.AppSettings.ExportFormat = App.CodeConverter.Convert(App.DoubleBoxer.ToValue(dValue))
        Catch ex As Exception
        End Try
        Try
            dValue = App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203184)), App.ManifestDataHolder.GetString2(78816))))))
            App.AppSettings.RefreshInterval = App.CodeConverter.Convert(App.DoubleBoxer.ToValue(dValue))
        Catch ex As Exception
        End Try
        Try
            dValue = App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203188)), App.ManifestDataHolder.GetString2(352296))))))
            App.AppSettings.PageSize = App.CodeConverter.Convert(App.DoubleBoxer.ToValue(dValue))
        Catch ex As Exception
        End Try
        Try
            ' RowCount is the mode value that LoadConfigTables branches on, both for its category
            ' and for the XML file it reads.
            App.AppSettings.RowCount = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203192)), App.ManifestDataHolder.GetString2(352311))))))))
            ' ProcessLogin runs only when the RowCount read succeeded and DefaultDateFormat, read
            ' as a number, equals one of two stored constants. Otherwise RowCount is overwritten
            ' with a stored default, discarding the server's value. If reading RowCount throws,
            ' neither step runs.
            If App.NumberConverter.Format(App.AppSettings.DefaultDateFormat) = App.ManifestKeyHolder.GetConstant(203196) Or App.NumberConverter.Format(App.AppSettings.DefaultDateFormat) = App.ManifestKeyHolder.GetConstant(203204) Then
                ProcessLogin()
            Else
                App.AppSettings.RowCount = App.ManifestKeyHolder.GetInt(203212)
            End If
        Catch ex As Exception
        End Try
        Try
            ' Encoding comes from the server's GetApplicableTaxonomy, using the same connection
            ' text, when DefaultDateFormat reaches a stored threshold. Below that threshold it is
            ' a fixed stored string.
            If App.NumberConverter.Format(App.AppSettings.DefaultDateFormat) >= App.ManifestKeyHolder.GetConstant(203216) Then
                App.AppSettings.Encoding = _remoteServer.GetApplicableTaxonomy(App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)))
            Else
                App.AppSettings.Encoding = App.ManifestDataHolder.GetString2(75928)
            End If
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.RowHeight = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203224)), App.ManifestDataHolder.GetString2(352326))))))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.RowPadding = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203228)), App.ManifestDataHolder.GetString2(352355))))))))
        Catch ex As Exception
        End Try
        Try
            ' LastFolderPath goes through TextTrimmer.ToPath after cleaning, unlike the other text
            ' settings.
            App.AppSettings.LastFolderPath = App.TextTrimmer.ToPath(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtConsInfo), App.ManifestKeyHolder.GetInt(203232)), App.ManifestDataHolder.GetString2(352382))))))
        Catch ex As Exception
        End Try

        ' dtBusinessInfo is read in the same way and is also outside any Try. Its four settings
        ' all use the integer chain.
        Dim businessInfoData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(352413), App.AppSettings.LastMessage)
        lSizeofDataRead = App.ManifestKeyHolder.GetInt(203236)
        dtBusinessInfo = WebControlCS.DataSetCodec.DecompressDataTable(businessInfoData, lSizeofDataRead)
        Try
            App.AppSettings.PageNumber = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtBusinessInfo), App.ManifestKeyHolder.GetInt(203240)), App.ManifestDataHolder.GetString2(352470))))))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.TotalPages = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtBusinessInfo), App.ManifestKeyHolder.GetInt(203244)), App.ManifestDataHolder.GetString2(352489))))))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.CopyCount = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtBusinessInfo), App.ManifestKeyHolder.GetInt(203248)), App.ManifestDataHolder.GetString2(47385))))))))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.SelectedIndex = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(CObj(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(dtBusinessInfo), App.ManifestKeyHolder.GetInt(203252)), App.ManifestDataHolder.GetString2(47457))))))))
        Catch ex As Exception
        End Try
    End Sub
End Class
