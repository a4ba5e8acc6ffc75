Partial Public Class FlowDiagram
    Inherits UserControl

    ''' <summary>
    ''' Fills the issue table of AppHelpers.ReportStateOne.Connection in four passes: entries
    ''' with special keys, label-pair comparisons, flow rows and connector rows. Each issue row
    ''' holds five values: a message, a kind, a key, a level and a status. No error ever reaches
    ''' the caller: failures inside a pass are caught and dropped, and one that ends the build is
    ''' shown in a message.
    ''' </summary>
    Private Sub BuildFlowRecords()
        ' Declared once and shared by all four passes. Every pass assigns it just before its
        ' AddRow call, so no pass depends on a value left behind by an earlier pass or an earlier
        ' flow.
        Dim targetRows As DataRowCollection
        ' A new array is created for every issue row, so values set for one row never carry into
        ' the next even though the variable is shared. If two index lookups for the same row
        ' returned the same number, the later assignment would overwrite the earlier one and one
        ' slot would stay Nothing.
        Dim rowValues As Object()
        ' Receives the result of each AddRow call and is overwritten by the next add. Nothing
        ' later in this method reads it.
        Dim addedRow As DataRow
        ' Any exception that escapes the inner Try blocks ends the whole build and is shown in
        ' a message. Rows added before the failure stay in the issue table.
        Try
            ' This must run before the column setup and before every AddRow below, since all
            ' of them go through this Connection. Each call replaces it with a new object from
            ' the factory, and the five columns are added to that object.
            AppHelpers.ReportStateOne.Connection = AppHelpers.DataTableFactory.Create()
            ' rowValues is an Object array passed whole to AddRow. Its slot indices must stay
            ' in step with the order in which the columns are added here. Four columns share
            ' one type name; the label column uses a different one.
            Dim keyColumn As DataColumn = AppHelpers.ColumnFactory.AddColumn(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12515), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12530)))
            ' Each of the five column calls reads the column collection from
            ' ReportStateOne.Connection afresh, so all five land in the table created just above.
            ' Moving the Create call below any of these lines would spread the columns across two
            ' different tables.
            Dim kindColumn As DataColumn = AppHelpers.ColumnFactory.AddColumn(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12557), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12530)))
            ' The column names come from the string table. Changing a name there changes the
            ' schema that readers of the Connection see, but it does not change any rowValues
            ' assignment below, because those assignments use index lookups, not names.
            Dim linkColumn As DataColumn = AppHelpers.ColumnFactory.AddColumn(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12574), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12530)))
            ' This column's type comes from its own lookup string. A value written to the matching
            ' slot must suit that type, or the add can fail. Such a failure outside an inner Try
            ' reaches the outer Catch and stops the build.
            Dim labelColumn As DataColumn = AppHelpers.ColumnFactory.AddColumn(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12589), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12600)))
            ' After this line the issue table has all five columns. Every later rowValues array
            ' gets its length from a lookup, and the values it carries are matched against these
            ' columns when AddRow runs.
            Dim nodeColumn As DataColumn = AppHelpers.ColumnFactory.AddColumn(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12625), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12530)))
            ' filterValue is not reassigned anywhere in this method. The entry select below
            ' therefore always puts the same text between its fixed prefix and suffix, and selects
            ' the same entries each time the method runs on unchanged data.
            Dim filterValue As String = ""
            ' The selected entries are held in an array. Rows added to any table during the
            ' loop do not change how many entries are visited.
            Dim entryRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12650)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12669), filterValue, AppHelpers.ManifestDataHolder.GetString2(12688)))
            ' Loop counter for the entry pass. It is declared outside the For, so it keeps its
            ' last value after the loop, but the later passes use their own counters.
            Dim entryIndex As Integer
            ' Holds the entry currently being checked. It is replaced on each iteration before any
            ' field is read from it.
            Dim entryRow As DataRow
            ' parentKey is set only on the non-blank path and childKey only on the blank path.
            ' Each is assigned before it is read within the same iteration, so a key derived from
            ' one entry never appears in another entry's issue.
            Dim parentKey, childKey As String
            ' In VB the For upper bound is evaluated once, when the loop starts. The start and
            ' step come from lookups, so changing either one changes which entries are
            ' visited.
            For entryIndex = AppHelpers.EnumLookup.GetInt(13040) To entryRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(13436)
                ' The upper bound comes from the array length. For example, with three selected
                ' entries the bound is 2, and a start of 0 with step 1 reads rows 0, 1 and 2. With
                ' no entries the bound is -1, so a non-negative start and positive step never
                ' enter the body.
                entryRow = entryRows(entryIndex)
                ' The cleaned entry field picks the path. Non-blank text leads to the count window
                ' and parentKey. Blank text falls to the ElseIf and the childKey chain. Clean runs
                ' before AsString, so any value that comes out of both as empty text is treated as
                ' blank.
                If AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12691)))) <> "" Then
                    ' The same select runs again on the next line. Together the two tests
                    ' accept a match count above one lookup bound and no higher than another.
                    ' Counts outside that window record nothing for the entry.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12743))), AppHelpers.ManifestDataHolder.GetString2(12766))).Length > AppHelpers.EnumLookup.GetInt(13048) Then
                        ' This select repeats the one above word for word. A change to its table,
                        ' filter column, entry field or suffix must be copied to the other one, or
                        ' the two bounds would test different counts. For example, with bounds 1
                        ' and 3, counts 2 and 3 record an issue, while 1 and 4 do not.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12743))), AppHelpers.ManifestDataHolder.GetString2(12766))).Length <= AppHelpers.EnumLookup.GetInt(13052) Then
                            ' The key is the field converted with ToKey and sliced from an
                            ' offset lookup, then cut at the first marker from the string
                            ' table. The marker position is taken from the already sliced
                            ' text. Any change to the slice offset therefore also moves where
                            ' the cut lands.
                            parentKey = AppHelpers.StringSlicer.Substring(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12743))), AppHelpers.EnumLookup.GetInt(13056))
                            ' The marker string is the same one used to cut childKey further down,
                            ' so both key paths end their key at the same marker. The start offset
                            ' comes from its own lookup, separate from the one childKey uses.
                            parentKey = AppHelpers.SubstringExtractor.Extract(parentKey, AppHelpers.EnumLookup.GetInt(13060), AppHelpers.IndexFinder.IndexOf(parentKey, AppHelpers.ManifestDataHolder.GetString2(12799)))
                            ' Fetched again before each add, so every row goes to the rows of
                            ' the Connection set at the start of this call.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' In VB, New Object(n - 1) makes n slots, indexed 0 to n - 1. All
                            ' five index lookups below must fall inside that range, or the
                            ' assignment throws and the outer Catch ends the build.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13064) - 1) {}
                            ' The message wraps the key between a fixed prefix and suffix. The
                            ' same pair is used for every special-key issue in this loop.
                            rowValues(AppHelpers.EnumLookup.GetInt(13068)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), parentKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' Entry issues and label-pair issues share this kind value.
                            rowValues(AppHelpers.EnumLookup.GetInt(13072)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            ' The key slot holds the entry's own field, not the derived key.
                            ' The derived key appears only inside the message.
                            rowValues(AppHelpers.EnumLookup.GetInt(13076)) = AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12887))
                            ' The level comes straight from a lookup and is not read from the
                            ' entry. Every issue this branch writes therefore carries the same
                            ' level, whatever entry produced it.
                            rowValues(AppHelpers.EnumLookup.GetInt(13080)) = AppHelpers.EnumLookup.GetInt(13084)
                            ' Every issue row written by this method gets this same status
                            ' value.
                            rowValues(AppHelpers.EnumLookup.GetInt(13088)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' Each entry inside the count window adds exactly one row here. Two
                            ' entries that derive the same parentKey produce two rows with
                            ' identical messages but their own key slot values.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    End If
                ElseIf AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12743))), AppHelpers.ManifestDataHolder.GetString2(12766))).Length <> 0 Then
                    ' Blank-field entries reach the key checks only when the entry table has
                    ' at least one matching row. An entry with no match is skipped entirely
                    ' and records nothing.
                    childKey = AppHelpers.StringSlicer.Substring(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12743))), AppHelpers.EnumLookup.GetInt(13092))
                    ' Derived the same way as parentKey, but with its own offset lookups.
                    childKey = AppHelpers.SubstringExtractor.Extract(childKey, AppHelpers.EnumLookup.GetInt(13096), AppHelpers.IndexFinder.IndexOf(childKey, AppHelpers.ManifestDataHolder.GetString2(12799)))
                    ' Only the first equal comparison in this chain runs. A childKey that
                    ' matches none of the listed values produces no issue. The comparisons are
                    ' plain string equality, so any extra text left after the slice and cut
                    ' prevents a match.
                    If childKey = AppHelpers.ManifestDataHolder.GetString2(12913) Then
                        ' The issue depends only on the table being completely empty. Whether
                        ' any row relates to childKey is not checked.
                        If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12940)))) = 0 Then
                            ' Fetched from the same Connection that received the schema at the
                            ' start. Each childKey branch repeats this fetch so that its add
                            ' stands on its own.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' The array length is read from this branch's own lookup. Every index
                            ' lookup in the next five lines must be smaller than that length.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13104) - 1) {}
                            ' The prefix and suffix are the same as in the parentKey message. Any
                            ' issue from the entry pass therefore shows its derived key inside the
                            ' same wrapper, whichever path produced it.
                            rowValues(AppHelpers.EnumLookup.GetInt(13108)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' This branch writes its own kind string instead of the one shared by
                            ' the entry and label-pair issues, so its rows can be told apart by
                            ' kind.
                            rowValues(AppHelpers.EnumLookup.GetInt(13112)) = AppHelpers.ManifestDataHolder.GetString2(12983)
                            ' The key slot gets the raw field that childKey was derived from. The
                            ' parentKey branch stores a different entry field in the same slot.
                            rowValues(AppHelpers.EnumLookup.GetInt(13116)) = AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12743))
                            ' A fixed level from a lookup, like every other childKey branch.
                            ' Nothing in the entry affects it.
                            rowValues(AppHelpers.EnumLookup.GetInt(13120)) = AppHelpers.EnumLookup.GetInt(13124)
                            ' Same status string as every other issue in this method.
                            rowValues(AppHelpers.EnumLookup.GetInt(13128)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' The emptiness test does not depend on the entry. While that table
                            ' stays empty, every entry whose childKey reaches this branch adds its
                            ' own row.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf childKey = AppHelpers.ManifestDataHolder.GetString2(13008) Then
                        ' The filter is built from a fixed value from the string table, not
                        ' from childKey. The issue is recorded when no row of that table
                        ' matches the fixed value.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13074), AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(13095)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' Reached only when the selected node-table rows for the fixed value
                            ' come back empty. The result does not depend on anything in the entry
                            ' except its childKey.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup. Every index below must
                            ' be smaller than it.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13136) - 1) {}
                            ' The message wraps childKey, not the fixed value used in the filter,
                            ' so it names the key that was being checked.
                            rowValues(AppHelpers.EnumLookup.GetInt(13140)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' This kind string is also the one the flow pass runs through
                            ' NormalizeKey to recognise node flows. Issues from this branch
                            ' therefore share that text with the kind check for node flows.
                            rowValues(AppHelpers.EnumLookup.GetInt(13144)) = AppHelpers.ManifestDataHolder.GetString2(13180)
                            ' The key slot holds the fixed value that the filter above searched
                            ' for, not a field of the entry. Every row from this branch carries
                            ' the same key.
                            rowValues(AppHelpers.EnumLookup.GetInt(13148)) = AppHelpers.ManifestDataHolder.GetString2(13095)
                            ' Fixed level from its own lookup.
                            rowValues(AppHelpers.EnumLookup.GetInt(13152)) = AppHelpers.EnumLookup.GetInt(13156)
                            ' Same status string as the rest of the method.
                            rowValues(AppHelpers.EnumLookup.GetInt(13160)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' An issue is added for every entry that reaches this branch while the
                            ' fixed value is absent, so repeated entries give repeated rows.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf childKey = AppHelpers.ManifestDataHolder.GetString2(13191) Then
                        ' Same table, filter column, conversion and suffix as the previous branch,
                        ' but a different fixed value. The two keys are therefore tested on
                        ' separate values.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13074), AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(13230)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' Same Connection rows as every other add in the method.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13168) - 1) {}
                            ' The message wraps this branch's childKey in the shared prefix and
                            ' suffix.
                            rowValues(AppHelpers.EnumLookup.GetInt(13172)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' Same kind string as the previous branch, so both fixed-value checks
                            ' appear under one kind.
                            rowValues(AppHelpers.EnumLookup.GetInt(13176)) = AppHelpers.ManifestDataHolder.GetString2(13180)
                            rowValues(AppHelpers.EnumLookup.GetInt(13180)) = AppHelpers.ManifestDataHolder.GetString2(13095)
                            ' Fixed level from its own lookup.
                            rowValues(AppHelpers.EnumLookup.GetInt(13184)) = AppHelpers.EnumLookup.GetInt(13188)
                            rowValues(AppHelpers.EnumLookup.GetInt(13192)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' One row per qualifying entry, as in the previous branch.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf childKey = AppHelpers.ManifestDataHolder.GetString2(13307) Then
                        ' Like the check above, this tests only whether the whole table is
                        ' empty. The key slot gets the same fixed value as the branch that
                        ' follows.
                        If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13338)))) = 0 Then
                            ' Reached only when the named table has no rows at all.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13200) - 1) {}
                            ' Shared message wrapper around childKey.
                            rowValues(AppHelpers.EnumLookup.GetInt(13204)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' The kind slot takes the same string that names the table checked for
                            ' emptiness above.
                            rowValues(AppHelpers.EnumLookup.GetInt(13208)) = AppHelpers.ManifestDataHolder.GetString2(13338)
                            ' The key slot gets a fixed string rather than anything read from the
                            ' entry. The next branch writes the same string.
                            rowValues(AppHelpers.EnumLookup.GetInt(13212)) = AppHelpers.ManifestDataHolder.GetString2(4552)
                            ' Fixed level from its own lookup.
                            rowValues(AppHelpers.EnumLookup.GetInt(13216)) = AppHelpers.EnumLookup.GetInt(13220)
                            rowValues(AppHelpers.EnumLookup.GetInt(13224)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' Every entry whose childKey reaches this branch adds a row while that
                            ' table stays empty.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf childKey = AppHelpers.ManifestDataHolder.GetString2(13367) Then
                        ' This tests a different table for emptiness. As in the earlier emptiness
                        ' checks, the entry's own values do not change the outcome.
                        If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13402)))) = 0 Then
                            ' Same Connection rows as every other add.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13232) - 1) {}
                            ' Shared message wrapper around childKey.
                            rowValues(AppHelpers.EnumLookup.GetInt(13236)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' This kind string is written only by this branch within the method.
                            rowValues(AppHelpers.EnumLookup.GetInt(13240)) = AppHelpers.ManifestDataHolder.GetString2(13435)
                            ' Same fixed key string as the branch above.
                            rowValues(AppHelpers.EnumLookup.GetInt(13244)) = AppHelpers.ManifestDataHolder.GetString2(4552)
                            ' Fixed level from its own lookup.
                            rowValues(AppHelpers.EnumLookup.GetInt(13248)) = AppHelpers.EnumLookup.GetInt(13252)
                            rowValues(AppHelpers.EnumLookup.GetInt(13256)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' One row per qualifying entry while the table is empty.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf childKey = AppHelpers.ManifestDataHolder.GetString2(13468) Then
                        ' The filter value here passes through ToFilterText, not ToStr as in
                        ' the earlier lookups. The value is therefore prepared differently
                        ' from this branch onward.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToFilterText(AppHelpers.ManifestDataHolder.GetString2(13548)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' Reached only when no entry-table row matches the fixed text under
                            ' this filter column.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13264) - 1) {}
                            ' Shared message wrapper around childKey.
                            rowValues(AppHelpers.EnumLookup.GetInt(13268)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' This branch returns to the kind string shared with the parentKey
                            ' branch and the label-pair issues.
                            rowValues(AppHelpers.EnumLookup.GetInt(13272)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            ' The key slot takes the same entry field the parentKey branch writes,
                            ' not the field childKey came from.
                            rowValues(AppHelpers.EnumLookup.GetInt(13276)) = AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12887))
                            ' Fixed level from its own lookup.
                            rowValues(AppHelpers.EnumLookup.GetInt(13280)) = AppHelpers.EnumLookup.GetInt(13284)
                            rowValues(AppHelpers.EnumLookup.GetInt(13288)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' One row per qualifying entry.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf childKey = AppHelpers.ManifestDataHolder.GetString2(13912) Then
                        ' This branch and the next run the identical query for two different
                        ' keys. Each records its issue under its own childKey.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToFilterText(AppHelpers.ManifestDataHolder.GetString2(13935)), AppHelpers.ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            ' This query's filter suffix differs from the one used in the
                            ' neighbouring lookups, while its column and conversion match the
                            ' branch above.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13296) - 1) {}
                            rowValues(AppHelpers.EnumLookup.GetInt(13300)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' Shared kind string, as in the branch above.
                            rowValues(AppHelpers.EnumLookup.GetInt(13304)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            ' The key slot gets the same entry field as the branch above.
                            rowValues(AppHelpers.EnumLookup.GetInt(13308)) = AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12887))
                            rowValues(AppHelpers.EnumLookup.GetInt(13312)) = AppHelpers.EnumLookup.GetInt(13316)
                            rowValues(AppHelpers.EnumLookup.GetInt(13320)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' One row per qualifying entry.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf childKey = AppHelpers.ManifestDataHolder.GetString2(14670) Then
                        ' This is the same query as in the previous branch. On the same data both
                        ' branches reach the same answer, and only the childKey that led here
                        ' differs.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToFilterText(AppHelpers.ManifestDataHolder.GetString2(13935)), AppHelpers.ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            ' Same Connection rows as every other add.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13328) - 1) {}
                            rowValues(AppHelpers.EnumLookup.GetInt(13332)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' Shared kind string and entry field, as in the two branches above.
                            rowValues(AppHelpers.EnumLookup.GetInt(13336)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            rowValues(AppHelpers.EnumLookup.GetInt(13340)) = AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12887))
                            rowValues(AppHelpers.EnumLookup.GetInt(13344)) = AppHelpers.EnumLookup.GetInt(13348)
                            rowValues(AppHelpers.EnumLookup.GetInt(13352)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' One row per qualifying entry.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf childKey = AppHelpers.ManifestDataHolder.GetString2(14705) Then
                        ' VB's And does not short-circuit, so both selects always run, even
                        ' when the first count already fails. An issue is written only when
                        ' both counts equal their lookup values exactly. A count above or
                        ' below either value records nothing for this key.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToFilterText(AppHelpers.ManifestDataHolder.GetString2(14766)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = AppHelpers.EnumLookup.GetInt(13360) And AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToFilterText(AppHelpers.ManifestDataHolder.GetString2(15286)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = AppHelpers.EnumLookup.GetInt(13364) Then
                            ' Reached only after both counts have been taken and both matched
                            ' their lookups.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13368) - 1) {}
                            ' Shared message wrapper around childKey.
                            rowValues(AppHelpers.EnumLookup.GetInt(13372)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            rowValues(AppHelpers.EnumLookup.GetInt(13376)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            ' The key slot takes the same entry field as the other ToFilterText
                            ' branches.
                            rowValues(AppHelpers.EnumLookup.GetInt(13380)) = AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12887))
                            rowValues(AppHelpers.EnumLookup.GetInt(13384)) = AppHelpers.EnumLookup.GetInt(13388)
                            rowValues(AppHelpers.EnumLookup.GetInt(13392)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' One row per qualifying entry.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf childKey = AppHelpers.ManifestDataHolder.GetString2(15786) Then
                        ' Same two-count test as the previous branch, applied to another key.
                        ' Both counts must match exactly.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToFilterText(AppHelpers.ManifestDataHolder.GetString2(14766)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = AppHelpers.EnumLookup.GetInt(13400) And AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToFilterText(AppHelpers.ManifestDataHolder.GetString2(15286)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = AppHelpers.EnumLookup.GetInt(13404) Then
                            ' The required counts are read from separate lookups than in the
                            ' previous branch. The two keys can therefore demand different counts
                            ' from the same pair of queries.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13408) - 1) {}
                            rowValues(AppHelpers.EnumLookup.GetInt(13412)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), childKey, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' Shared kind string.
                            rowValues(AppHelpers.EnumLookup.GetInt(13416)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            ' The key slot takes the same entry field as the other ToFilterText
                            ' branches.
                            rowValues(AppHelpers.EnumLookup.GetInt(13420)) = AppHelpers.RowFieldReader.GetColumnValue(entryRow, AppHelpers.ManifestDataHolder.GetString2(12887))
                            rowValues(AppHelpers.EnumLookup.GetInt(13424)) = AppHelpers.EnumLookup.GetInt(13428)
                            rowValues(AppHelpers.EnumLookup.GetInt(13432)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' After this add the loop moves on to the next entry. Nothing after
                            ' the chain runs for the same entry.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    End If
                End If
            Next

            ' Each label comparison sits in its own Try, so a failure inside one BuildLabel
            ' call skips only that pair. The other three comparisons still run. The outer Try
            ' only catches what happens between the inner blocks.
            Try
                ' First pair's block. Locals declared with Dim inside a Try are scoped to that
                ' block, so the next three blocks can reuse the same names without clashing.
                Try
                    ' Keys are plain strings from the string table, passed unchanged to
                    ' BuildLabel.
                    Dim firstKey As String = AppHelpers.ManifestDataHolder.GetString2(15837)
                    ' The second key of this pair comes from a different string-table entry than
                    ' the first.
                    Dim secondKey As String = AppHelpers.ManifestDataHolder.GetString2(16421)
                    ' BuildLabel is called for each key under both the Original and the
                    ' Current settings. An issue is written when the pair disagrees in either
                    ' version. VB's string <> treats Nothing as an empty string, so a missing
                    ' label and an empty label count as equal here.
                    Dim firstOriginal As String = BuildLabel(firstKey, AppHelpers.AppSettings.Original)
                    ' The four BuildLabel calls run in the order written, before any comparison. A
                    ' throw from any of them skips this pair's comparison and its add, but not the
                    ' other pairs.
                    Dim firstCurrent As String = BuildLabel(firstKey, AppHelpers.AppSettings.Current)
                    ' Second key under Original.
                    Dim secondOriginal As String = BuildLabel(secondKey, AppHelpers.AppSettings.Original)
                    ' Second key under Current.
                    Dim secondCurrent As String = BuildLabel(secondKey, AppHelpers.AppSettings.Current)
                    ' VB's Or evaluates both comparisons, but the labels are already in locals, so
                    ' no extra BuildLabel call is made. For example, if the Original labels match
                    ' and the Current labels differ, the second test is True and one row is added.
                    If firstOriginal <> secondOriginal Or firstCurrent <> secondCurrent Then
                        ' Same Connection rows as every other add.
                        targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        ' Array length from this pair's own lookup.
                        rowValues = New Object(AppHelpers.EnumLookup.GetInt(13456) - 1) {}
                        ' The message is a fixed string for this pair and is not built from the
                        ' labels. It does not show which version differed or what the labels were.
                        rowValues(AppHelpers.EnumLookup.GetInt(13460)) = AppHelpers.ManifestDataHolder.GetString2(16641)
                        rowValues(AppHelpers.EnumLookup.GetInt(13464)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                        ' The key slot here takes the second key of the pair. The two blocks
                        ' after it take the first key.
                        rowValues(AppHelpers.EnumLookup.GetInt(13468)) = AppHelpers.ManifestDataHolder.GetString2(16421)
                        ' Fixed level from a lookup.
                        rowValues(AppHelpers.EnumLookup.GetInt(13472)) = AppHelpers.EnumLookup.GetInt(13476)
                        ' Same status string as the rest of the method.
                        rowValues(AppHelpers.EnumLookup.GetInt(13480)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        ' At most one row per pair, even when both versions differ.
                        addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                    End If
                Catch ex As Exception
                End Try
                ' Second pair's block, independent of the first.
                Try
                    ' First key of the second pair.
                    Dim firstKey As String = AppHelpers.ManifestDataHolder.GetString2(16827)
                    ' Second key of the second pair, from its own string-table entry.
                    Dim secondKey As String = AppHelpers.ManifestDataHolder.GetString2(17227)
                    ' Same four-call order as the first pair: first key under Original, first key
                    ' under Current, then the second key under both.
                    Dim firstOriginal As String = BuildLabel(firstKey, AppHelpers.AppSettings.Original)
                    Dim firstCurrent As String = BuildLabel(firstKey, AppHelpers.AppSettings.Current)
                    Dim secondOriginal As String = BuildLabel(secondKey, AppHelpers.AppSettings.Original)
                    Dim secondCurrent As String = BuildLabel(secondKey, AppHelpers.AppSettings.Current)
                    ' Same either-version test as the first pair.
                    If firstOriginal <> secondOriginal Or firstCurrent <> secondCurrent Then
                        ' Same Connection rows.
                        targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        ' Array length from this pair's own lookup.
                        rowValues = New Object(AppHelpers.EnumLookup.GetInt(13500) - 1) {}
                        ' Fixed message string for this pair.
                        rowValues(AppHelpers.EnumLookup.GetInt(13504)) = AppHelpers.ManifestDataHolder.GetString2(17541)
                        rowValues(AppHelpers.EnumLookup.GetInt(13508)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                        ' The key slot takes the first key of the pair.
                        rowValues(AppHelpers.EnumLookup.GetInt(13512)) = AppHelpers.ManifestDataHolder.GetString2(16827)
                        ' Fixed level from its own lookup.
                        rowValues(AppHelpers.EnumLookup.GetInt(13516)) = AppHelpers.EnumLookup.GetInt(13520)
                        rowValues(AppHelpers.EnumLookup.GetInt(13524)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        ' At most one row for this pair.
                        addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                    End If
                Catch ex As Exception
                End Try
                ' Third pair's block.
                Try
                    ' The key for this block.
                    Dim firstKey As String = AppHelpers.ManifestDataHolder.GetString2(17883)
                    ' Reads the same string-table entry as the line above, so both keys of this
                    ' pair are the same string. For each setting the two BuildLabel calls receive
                    ' identical arguments.
                    Dim secondKey As String = AppHelpers.ManifestDataHolder.GetString2(17883)
                    ' Same four-call order as the other pairs.
                    Dim firstOriginal As String = BuildLabel(firstKey, AppHelpers.AppSettings.Original)
                    Dim firstCurrent As String = BuildLabel(firstKey, AppHelpers.AppSettings.Current)
                    Dim secondOriginal As String = BuildLabel(secondKey, AppHelpers.AppSettings.Original)
                    Dim secondCurrent As String = BuildLabel(secondKey, AppHelpers.AppSettings.Current)
                    ' Same either-version test as the other pairs.
                    If firstOriginal <> secondOriginal Or firstCurrent <> secondCurrent Then
                        ' Same Connection rows.
                        targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        ' Array length from this pair's own lookup.
                        rowValues = New Object(AppHelpers.EnumLookup.GetInt(13544) - 1) {}
                        ' Fixed message string for this pair.
                        rowValues(AppHelpers.EnumLookup.GetInt(13548)) = AppHelpers.ManifestDataHolder.GetString2(18283)
                        rowValues(AppHelpers.EnumLookup.GetInt(13552)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                        ' The key slot gets the key that both calls of this pair share.
                        rowValues(AppHelpers.EnumLookup.GetInt(13556)) = AppHelpers.ManifestDataHolder.GetString2(17883)
                        ' Fixed level from its own lookup.
                        rowValues(AppHelpers.EnumLookup.GetInt(13560)) = AppHelpers.EnumLookup.GetInt(13564)
                        rowValues(AppHelpers.EnumLookup.GetInt(13568)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        ' At most one row for this pair.
                        addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                    End If
                Catch ex As Exception
                End Try
                ' Fourth and last pair's block.
                Try
                    ' First key of the fourth pair.
                    Dim firstKey As String = AppHelpers.ManifestDataHolder.GetString2(18625)
                    ' Second key of the fourth pair, from its own string-table entry.
                    Dim secondKey As String = AppHelpers.ManifestDataHolder.GetString2(19025)
                    ' Same four-call order as the other pairs.
                    Dim firstOriginal As String = BuildLabel(firstKey, AppHelpers.AppSettings.Original)
                    Dim firstCurrent As String = BuildLabel(firstKey, AppHelpers.AppSettings.Current)
                    Dim secondOriginal As String = BuildLabel(secondKey, AppHelpers.AppSettings.Original)
                    Dim secondCurrent As String = BuildLabel(secondKey, AppHelpers.AppSettings.Current)
                    ' Same either-version test as the other pairs.
                    If firstOriginal <> secondOriginal Or firstCurrent <> secondCurrent Then
                        ' Same Connection rows.
                        targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        ' Array length from this pair's own lookup.
                        rowValues = New Object(AppHelpers.EnumLookup.GetInt(13588) - 1) {}
                        ' Fixed message string for this pair.
                        rowValues(AppHelpers.EnumLookup.GetInt(13592)) = AppHelpers.ManifestDataHolder.GetString2(19339)
                        rowValues(AppHelpers.EnumLookup.GetInt(13596)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                        ' The key slot takes the first key of the pair.
                        rowValues(AppHelpers.EnumLookup.GetInt(13600)) = AppHelpers.ManifestDataHolder.GetString2(18625)
                        ' Fixed level from its own lookup.
                        rowValues(AppHelpers.EnumLookup.GetInt(13604)) = AppHelpers.EnumLookup.GetInt(13608)
                        rowValues(AppHelpers.EnumLookup.GetInt(13612)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        ' At most one row for this pair.
                        addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try

            ' Flow rows come back in the order set by the sort text. Issue rows from this loop
            ' are written in the same order.
            Dim flowRows As DataRow() = AppHelpers.RowSelector.SelectRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19681)), "", AppHelpers.ManifestDataHolder.GetString2(19700))
            ' Loop counter for the flow pass, separate from the entry pass counter.
            Dim flowIndex As Integer
            ' Holds the current flow. It is replaced at the top of each iteration before any field
            ' is read.
            Dim flowRow As DataRow
            ' These arrays are reused for every flow. Each one is assigned before it is read
            ' in the same branch, so nothing carries over from the previous flow.
            Dim originalRows, originalCheckRows, currentRows, originalLinkRows, originalLinkCheckRows, currentLinkRows, originalNodeRows, originalNodeCheckRows, currentNodeRows As DataRow()
            ' Start and step come from lookups separate from the entry loop's, so the two loops
            ' can visit their arrays differently. The upper bound is fixed when the loop starts.
            For flowIndex = AppHelpers.EnumLookup.GetInt(13616) To flowRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(14232)
                ' The footer test and the field formatting after this line sit outside the
                ' per-flow Try. An exception from them ends the whole build through the outer
                ' Catch, not just this flow.
                flowRow = flowRows(flowIndex)
                ' Which flows are skipped depends on the footer text. When it differs from the
                ' fixed value, flows whose field formats to one constant are skipped. When it
                ' matches, flows whose field formats to another constant are skipped. Each
                ' flow faces exactly one of these two tests before any check runs.
                If AppHelpers.TextNormalizer.Normalize(AppHelpers.AppSettings.FooterText) <> AppHelpers.ManifestDataHolder.GetString2(12435) Then
                    ' The value is cleaned and formatted before the comparison, so the test is
                    ' against the formatted text, not the raw value.
                    If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19725)))) = AppHelpers.EnumLookup.GetConstant(13624) Then
                        ' Continue For jumps to the next flow before the per-flow Try, so a
                        ' skipped flow adds no rows.
                        Continue For
                    End If
                Else
                    ' The same field is cleaned and formatted as in the other branch, but compared
                    ' with a different constant.
                    If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19725)))) = AppHelpers.EnumLookup.GetConstant(13632) Then
                        ' Skips this flow entirely, before the per-flow Try.
                        Continue For
                    End If
                End If
                ' Each flow has its own Try. An exception ends that flow's remaining checks
                ' and the loop moves on to the next flow. Issue rows already added for the
                ' flow stay in the table.
                Try
                    ' Flows with a non-blank field go through a two-step check: find the
                    ' reference row, then look up the target only if the reference row is in
                    ' the given state. Flows with a blank field skip the reference row and
                    ' have their target checked directly in the ElseIf branches further down.
                    If AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)))) <> "" Then
                        ' The stored kind goes through Normalize and the constant through
                        ' NormalizeKey. The kind match depends on both producing the same
                        ' form.
                        If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557))))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(19789)) Then
                            ' The Original-only path runs when the flag field equals the
                            ' constant or when _isInitialized is set. Otherwise the Original
                            ' check is repeated and a Current check follows it. So while
                            ' _isInitialized is True, no Current check runs in this loop or in
                            ' the connector loop below, whatever the flag field holds.
                            If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19812)))) = AppHelpers.EnumLookup.GetConstant(13648) Or _isInitialized Then
                                ' The reference row is looked up in the Original version by
                                ' the flow's reference field. If no reference row is found,
                                ' nothing is recorded. A missing reference row is not an issue
                                ' on its own.
                                originalRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19889)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                ' Only the count is tested here. The next line reads the row at a
                                ' looked-up index, which must be below this count, or the read
                                ' throws and the flow's Catch ends its checks. For example, with
                                ' one matching row only index 0 is valid.
                                If originalRows.Length <> 0 Then
                                    ' Only one row of the match is read, the one at the
                                    ' looked-up index; any further matching rows are ignored.
                                    ' The target is checked only when that row's state field
                                    ' equals the fixed value. Any other state skips the target
                                    ' check, and no issue is recorded.
                                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalRows(AppHelpers.EnumLookup.GetInt(13656)), AppHelpers.ManifestDataHolder.GetString2(19943))))) = AppHelpers.ManifestDataHolder.GetString2(19952) Then
                                        ' originalRows is reused for the target lookup, so
                                        ' after this line it no longer holds the reference
                                        ' rows.
                                        originalRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                        ' An issue is recorded only when the reference row is in
                                        ' the given state and the target lookup finds nothing.
                                        If originalRows.Length = 0 Then
                                            ' Same Connection rows as every other add.
                                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                            ' Array length from this branch's own lookup.
                                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13664) - 1) {}
                                            ' The message is a prefix, the flow's field, a
                                            ' middle text, the target key and a suffix. The
                                            ' Original and Current messages differ only in the
                                            ' suffix.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13668)) = AppHelpers.ManifestDataHolder.GetString2(19999) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)) & AppHelpers.ManifestDataHolder.GetString2(20006) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20041)
                                            ' The kind slot comes from the flow's own kind field
                                            ' through ToKey, so the issue carries the flow's
                                            ' kind rather than a fixed one.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13672)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                            ' The key slot stores the flow's raw target field. The
                                            ' filter above used the same field after cleaning and
                                            ' conversion.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13676)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                            ' The level is parsed from the flow row. If parsing
                                            ' throws, the per-flow Catch drops this issue and
                                            ' the rest of this flow's checks.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13680)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                            ' Same status string as the rest of the method.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13684)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                            ' At most one row per flow on this path.
                                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                                        End If
                                    End If
                                End If
                            Else
                                ' This repeats the Original check from the branch above, under
                                ' its own variable, and is then followed by the Current check.
                                ' If one of the two Original checks changes, the other must
                                ' change with it.
                                originalCheckRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19889))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                ' This repeated select wraps the value in AsString after ToStr,
                                ' while the Original-only path uses ToStr alone. The two must
                                ' produce the same text for the repeated checks to agree.
                                If originalCheckRows.Length <> 0 Then
                                    ' Reads the row at its own index lookup, separate from the one
                                    ' the Original-only path uses.
                                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalCheckRows(AppHelpers.EnumLookup.GetInt(13688)), AppHelpers.ManifestDataHolder.GetString2(19943))))) = AppHelpers.ManifestDataHolder.GetString2(19952) Then
                                        ' The target lookup in the entry table under Original
                                        ' settings, as on the Original-only path.
                                        originalCheckRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                        ' An empty result means the target is missing from the
                                        ' Original version.
                                        If originalCheckRows.Length = 0 Then
                                            ' Same Connection rows.
                                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                            ' Array length from this branch's own lookup.
                                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13696) - 1) {}
                                            ' Same message layout and Original suffix as the
                                            ' Original-only path.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13700)) = AppHelpers.ManifestDataHolder.GetString2(19999) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)) & AppHelpers.ManifestDataHolder.GetString2(20006) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20041)
                                            ' The kind is taken from the flow's own kind field
                                            ' through ToKey.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13704)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                            ' The key slot takes the flow's raw target field.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13708)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                            ' The parsed level. If parsing throws, the per-flow
                                            ' Catch drops this row and also the Current check that
                                            ' follows.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13712)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                            ' Same status string as the rest of the method.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13716)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                            ' The Current check below runs whether or not this row
                                            ' was added.
                                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                                        End If
                                    End If
                                End If
                                ' The reference row is looked up again with the same filter,
                                ' this time under the Current settings.
                                currentRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19889)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                                ' Only the count is tested. The next line reads the row at its own
                                ' index lookup, which must be below this count.
                                If currentRows.Length <> 0 Then
                                    ' The Current reference row is tested on a different state
                                    ' field than the Original one, but against the same fixed
                                    ' value. Both checks need the Current row to carry that
                                    ' field.
                                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(currentRows(AppHelpers.EnumLookup.GetInt(13720)), AppHelpers.ManifestDataHolder.GetString2(20119))))) = AppHelpers.ManifestDataHolder.GetString2(19952) Then
                                        ' The target is looked up in the entry table under Current
                                        ' settings, with the same filter column and value as the
                                        ' Original lookup.
                                        currentRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                                        ' An empty result means the target is missing from the
                                        ' Current version.
                                        If currentRows.Length = 0 Then
                                            ' Same Connection rows.
                                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                            ' Array length from this branch's own lookup.
                                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13728) - 1) {}
                                            ' The suffix marks this as a Current issue.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13732)) = AppHelpers.ManifestDataHolder.GetString2(19999) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)) & AppHelpers.ManifestDataHolder.GetString2(20006) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20128)
                                            ' The kind comes from the flow's kind field through
                                            ' ToKey.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13736)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                            ' The key slot takes the flow's raw target field.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13740)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                            ' The parsed level. A failure here ends the flow's
                                            ' checks through the per-flow Catch.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13744)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                            ' Same status string.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13748)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                            ' A flow on this path can therefore add two rows, one
                                            ' for Original and one for Current.
                                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557))))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(20197)) Then
                            ' Link-flow path. VB's Or evaluates both operands, so the flag field
                            ' is cleaned and formatted even when _isInitialized is True. If that
                            ' formatting throws, the per-flow Catch ends this flow's checks.
                            If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19812)))) = AppHelpers.EnumLookup.GetConstant(13756) Or _isInitialized Then
                                ' Link flows follow the same two steps, but the target is
                                ' looked up by the link field in the same table the reference
                                ' rows come from. The key slot takes the flow's link field
                                ' instead of the target key.
                                originalLinkRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19889)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                ' Only the count is tested. The state read that follows uses its
                                ' own index lookup, which must be below this count.
                                If originalLinkRows.Length <> 0 Then
                                    ' The state test is the same as for entry flows: the Original
                                    ' state field is compared with the same fixed value.
                                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalLinkRows(AppHelpers.EnumLookup.GetInt(13764)), AppHelpers.ManifestDataHolder.GetString2(19943))))) = AppHelpers.ManifestDataHolder.GetString2(19952) Then
                                        ' The link value passes through ToFilterText, with its own
                                        ' filter column and suffix. The reference lookup above
                                        ' uses ToStr instead.
                                        originalLinkRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToFilterText(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20214))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Original))
                                        ' An empty result means the link target is missing from
                                        ' the Original version.
                                        If originalLinkRows.Length = 0 Then
                                            ' Same Connection rows.
                                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                            ' Array length from this branch's own lookup.
                                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13772) - 1) {}
                                            ' The message still shows the flow's target field, not
                                            ' the link field that was looked up.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13776)) = AppHelpers.ManifestDataHolder.GetString2(19999) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)) & AppHelpers.ManifestDataHolder.GetString2(20006) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20041)
                                            ' The kind comes from the flow's kind field through
                                            ' ToKey.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13780)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                            ' The key slot stores the link field, which matches
                                            ' the value searched for above.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13784)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20214))
                                            ' Link issues get a fixed level lookup instead of a
                                            ' value parsed from the row.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13788)) = AppHelpers.EnumLookup.GetInt(13792)
                                            ' Same status string.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13796)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                            ' At most one row per link flow on this path.
                                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                                        End If
                                    End If
                                End If
                            Else
                                ' The Original check is repeated before the Current link
                                ' check, as in the entry branch.
                                originalLinkCheckRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19889)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                ' Only the count is tested. The state read that follows uses its
                                ' own index lookup.
                                If originalLinkCheckRows.Length <> 0 Then
                                    ' Same Original state test as on the Original-only path.
                                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalLinkCheckRows(AppHelpers.EnumLookup.GetInt(13800)), AppHelpers.ManifestDataHolder.GetString2(19943))))) = AppHelpers.ManifestDataHolder.GetString2(19952) Then
                                        ' On this path the Original link lookup uses a different
                                        ' filter column string and ToStr, while the Original-only
                                        ' path uses another column string and ToFilterText. A
                                        ' change to one does not reach the other.
                                        originalLinkCheckRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(20266), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20214))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Original))
                                        ' An empty result means the link target is missing from
                                        ' the Original version.
                                        If originalLinkCheckRows.Length = 0 Then
                                            ' Same Connection rows.
                                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                            ' Array length from this branch's own lookup.
                                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13808) - 1) {}
                                            ' Same message layout and Original suffix as the other
                                            ' reference-based checks.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13812)) = AppHelpers.ManifestDataHolder.GetString2(19999) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)) & AppHelpers.ManifestDataHolder.GetString2(20006) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20041)
                                            ' The kind comes from the flow's kind field through
                                            ' ToKey.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13816)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                            ' The key slot stores the link field.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13820)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20214))
                                            ' Fixed level, as for the other link issues found
                                            ' through a reference row.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13824)) = AppHelpers.EnumLookup.GetInt(13828)
                                            ' Same status string.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13832)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                            ' The Current link check below runs whether or not
                                            ' this row was added.
                                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                                        End If
                                    End If
                                End If
                                ' Current link check. It runs only on the path where
                                ' Original-only was not selected.
                                currentLinkRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19889)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                                ' Only the count is tested. The state read that follows uses its
                                ' own index lookup.
                                If currentLinkRows.Length <> 0 Then
                                    ' Tests the Current state field, as the entry flow's Current
                                    ' check does.
                                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(currentLinkRows(AppHelpers.EnumLookup.GetInt(13836)), AppHelpers.ManifestDataHolder.GetString2(20119))))) = AppHelpers.ManifestDataHolder.GetString2(19952) Then
                                        ' The Current link lookup uses the same filter column
                                        ' string as the Original-only path, but with ToStr instead
                                        ' of ToFilterText.
                                        currentLinkRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20214))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Current))
                                        ' An empty result means the link target is missing from
                                        ' the Current version.
                                        If currentLinkRows.Length = 0 Then
                                            ' Same Connection rows.
                                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                            ' Array length from this branch's own lookup.
                                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13844) - 1) {}
                                            ' The suffix marks this as a Current issue. Link and
                                            ' node flows share this suffix; entry flows use a
                                            ' different one.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13848)) = AppHelpers.ManifestDataHolder.GetString2(19999) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)) & AppHelpers.ManifestDataHolder.GetString2(20006) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20313)
                                            ' The kind comes from the flow's kind field through
                                            ' ToKey.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13852)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                            ' The key slot stores the link field.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13856)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20214))
                                            ' Fixed level from its own lookup.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13860)) = AppHelpers.EnumLookup.GetInt(13864)
                                            ' Same status string.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13868)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                            ' A link flow on this path can add up to two rows.
                                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557))))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(13180)) Then
                            ' Node-flow path. It uses the same Or test as the link path, so the
                            ' flag field is formatted even when _isInitialized is True.
                            If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19812)))) = AppHelpers.EnumLookup.GetConstant(13876) Or _isInitialized Then
                                ' Node flows look up the target in the node table. The key and
                                ' the parsed level are filled the same way as for entry flows.
                                originalNodeRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19889)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                ' Only the count is tested. The state read that follows uses its
                                ' own index lookup.
                                If originalNodeRows.Length <> 0 Then
                                    ' The same Original state field and fixed value as the entry
                                    ' and link paths.
                                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalNodeRows(AppHelpers.EnumLookup.GetInt(13884)), AppHelpers.ManifestDataHolder.GetString2(19943))))) = AppHelpers.ManifestDataHolder.GetString2(19952) Then
                                        ' The node target filter uses its own column string on the
                                        ' node table, with the same suffix as the entry-table
                                        ' lookups.
                                        originalNodeRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                        ' An empty result means the node target is missing from
                                        ' the Original version.
                                        If originalNodeRows.Length = 0 Then
                                            ' Same Connection rows.
                                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                            ' Array length from this branch's own lookup.
                                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13892) - 1) {}
                                            ' Same message layout and Original suffix as the entry
                                            ' flows.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13896)) = AppHelpers.ManifestDataHolder.GetString2(19999) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)) & AppHelpers.ManifestDataHolder.GetString2(20006) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20041)
                                            ' The kind comes from the flow's kind field through
                                            ' ToKey.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13900)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                            ' The key slot stores the flow's raw target field.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13904)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                            ' The parsed level. If parsing fails, the per-flow
                                            ' Catch drops this row.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13908)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                            ' Same status string.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13912)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                            ' At most one row per node flow on this path.
                                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                                        End If
                                    End If
                                End If
                            Else
                                ' The Original check is repeated before the Current node
                                ' check.
                                originalNodeCheckRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19889)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                ' Only the count is tested. The state read that follows uses its
                                ' own index lookup.
                                If originalNodeCheckRows.Length <> 0 Then
                                    ' Same Original state test as on the Original-only path.
                                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalNodeCheckRows(AppHelpers.EnumLookup.GetInt(13916)), AppHelpers.ManifestDataHolder.GetString2(19943))))) = AppHelpers.ManifestDataHolder.GetString2(19952) Then
                                        ' Same node-table filter as on the Original-only path.
                                        originalNodeCheckRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                        ' An empty result means the node target is missing from
                                        ' the Original version.
                                        If originalNodeCheckRows.Length = 0 Then
                                            ' Same Connection rows.
                                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                            ' Array length from this branch's own lookup.
                                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13924) - 1) {}
                                            ' Same message layout and Original suffix.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13928)) = AppHelpers.ManifestDataHolder.GetString2(19999) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)) & AppHelpers.ManifestDataHolder.GetString2(20006) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20041)
                                            ' The kind comes from the flow's kind field through
                                            ' ToKey.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13932)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                            ' The key slot stores the flow's raw target field.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13936)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                            ' The parsed level. A failure here also skips the
                                            ' Current node check below.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13940)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                            ' Same status string.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13944)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                            ' The Current node check below runs whether or not
                                            ' this row was added.
                                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                                        End If
                                    End If
                                End If
                                ' Current node check. It runs only on the path where
                                ' Original-only was not selected.
                                currentNodeRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19889)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                                ' Only the count is tested. The state read that follows uses its
                                ' own index lookup.
                                If currentNodeRows.Length <> 0 Then
                                    ' Tests the Current state field against the same fixed value.
                                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(currentNodeRows(AppHelpers.EnumLookup.GetInt(13948)), AppHelpers.ManifestDataHolder.GetString2(20119))))) = AppHelpers.ManifestDataHolder.GetString2(19952) Then
                                        ' The node-table filter is the same as in the Original
                                        ' checks, but under Current settings.
                                        currentNodeRows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                                        ' An empty result means the node target is missing from
                                        ' the Current version.
                                        If currentNodeRows.Length = 0 Then
                                            ' Same Connection rows.
                                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                            ' Array length from this branch's own lookup.
                                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(13956) - 1) {}
                                            ' Uses the same Current suffix as the link flows.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13960)) = AppHelpers.ManifestDataHolder.GetString2(19999) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19758)) & AppHelpers.ManifestDataHolder.GetString2(20006) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20313)
                                            ' The kind comes from the flow's kind field through
                                            ' ToKey.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13964)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                            ' The key slot stores the flow's raw target field.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13968)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                            ' The parsed level. A failure here ends this flow's
                                            ' checks.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13972)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                            ' Same status string.
                                            rowValues(AppHelpers.EnumLookup.GetInt(13976)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                            ' A node flow on this path can add up to two rows.
                                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557))))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(19789)) Then
                        ' Blank-field entry flows are checked against the entry table
                        ' directly, with no reference row. On the Original-only path one issue
                        ' at most is written. On the other path the Original and Current
                        ' checks are independent, so one flow can produce two issue rows.
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19812)))) = AppHelpers.EnumLookup.GetConstant(13984) Or _isInitialized Then
                            ' No state field is read on this path. A blank-field entry flow that
                            ' reaches this line always gets the Original target check, unlike the
                            ' reference-based flows, whose target check depends on a state value.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                                ' Same Connection rows.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(13992) - 1) {}
                                ' Blank-field flows have no field of their own to show, so the
                                ' message holds only the target key between a fixed prefix and
                                ' suffix.
                                rowValues(AppHelpers.EnumLookup.GetInt(13996)) = AppHelpers.ManifestDataHolder.GetString2(20405) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20440)
                                ' The kind comes from the flow's kind field through ToKey.
                                rowValues(AppHelpers.EnumLookup.GetInt(14000)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The key slot stores the flow's raw target field.
                                rowValues(AppHelpers.EnumLookup.GetInt(14004)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' The parsed level. If parsing throws, the per-flow Catch drops
                                ' the row.
                                rowValues(AppHelpers.EnumLookup.GetInt(14008)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14012)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' At most one row per flow on this path.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                        Else
                            ' The Original check runs first and the Current check second. Each
                            ' can add its own row, even when the other already did.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                                ' Same Connection rows.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(14016) - 1) {}
                                ' Same wrapper and Original suffix as the Original-only path
                                ' above.
                                rowValues(AppHelpers.EnumLookup.GetInt(14020)) = AppHelpers.ManifestDataHolder.GetString2(20405) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20440)
                                ' The kind comes from the flow's kind field through ToKey.
                                rowValues(AppHelpers.EnumLookup.GetInt(14024)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The key slot stores the flow's raw target field.
                                rowValues(AppHelpers.EnumLookup.GetInt(14028)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' The parsed level. A failure here also skips the Current check
                                ' below.
                                rowValues(AppHelpers.EnumLookup.GetInt(14032)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14036)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' The Current check below runs whether or not this row was added.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                            ' Current entry check. Its message suffix differs from the
                            ' Original one.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current)).Length = 0 Then
                                ' Same filter column, value and suffix as the Original check,
                                ' under Current settings.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(14040) - 1) {}
                                ' This suffix differs from the Current suffixes used by the
                                ' reference-based checks, so blank-field issues can be told apart
                                ' by message.
                                rowValues(AppHelpers.EnumLookup.GetInt(14044)) = AppHelpers.ManifestDataHolder.GetString2(20405) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20479)
                                ' The kind comes from the flow's kind field through ToKey.
                                rowValues(AppHelpers.EnumLookup.GetInt(14048)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The key slot stores the flow's raw target field.
                                rowValues(AppHelpers.EnumLookup.GetInt(14052)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' The parsed level. A failure here ends the flow's checks.
                                rowValues(AppHelpers.EnumLookup.GetInt(14056)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14060)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' Together with the Original check above, a flow on this path can
                                ' add up to two rows.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                        End If
                    ElseIf AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557))))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(20197)) Then
                        ' Blank-field link flows are checked directly in the same table the
                        ' reference rows come from.
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19812)))) = AppHelpers.EnumLookup.GetConstant(14068) Or _isInitialized Then
                            ' The Original-only link lookup uses a third filter column string,
                            ' different from both link lookups on the other path, and the link
                            ' suffix.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(20520), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Original)).Length = 0 Then
                                ' Same Connection rows.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(14076) - 1) {}
                                ' Blank-field wrapper with the Original suffix.
                                rowValues(AppHelpers.EnumLookup.GetInt(14080)) = AppHelpers.ManifestDataHolder.GetString2(20405) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20440)
                                ' The kind comes from the flow's kind field through ToKey.
                                rowValues(AppHelpers.EnumLookup.GetInt(14084)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The key slot stores the target field, not the link field stored
                                ' by the reference-based link checks.
                                rowValues(AppHelpers.EnumLookup.GetInt(14088)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' Blank-field link issues parse their level from the flow row,
                                ' unlike link issues found through a reference row, which use a
                                ' fixed level.
                                rowValues(AppHelpers.EnumLookup.GetInt(14092)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14096)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' At most one row per flow on this path.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                        Else
                            ' The Original and Current link checks below are independent, so a
                            ' link missing from both versions yields two rows.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(20266), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Original)).Length = 0 Then
                                ' Same Connection rows.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(14100) - 1) {}
                                ' Blank-field wrapper with the Original suffix.
                                rowValues(AppHelpers.EnumLookup.GetInt(14104)) = AppHelpers.ManifestDataHolder.GetString2(20405) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20440)
                                ' The kind comes from the flow's kind field through ToKey.
                                rowValues(AppHelpers.EnumLookup.GetInt(14108)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The key slot stores the flow's raw target field.
                                rowValues(AppHelpers.EnumLookup.GetInt(14112)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' The parsed level. A failure here also skips the Current check
                                ' below.
                                rowValues(AppHelpers.EnumLookup.GetInt(14116)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14120)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' The Current check below runs whether or not this row was added.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                            ' The Current lookup uses a different filter column string from the
                            ' Original lookup just above. A change to one does not carry over to
                            ' the other.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Current)).Length = 0 Then
                                ' Same Connection rows.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(14124) - 1) {}
                                ' Blank-field wrapper with the Current suffix.
                                rowValues(AppHelpers.EnumLookup.GetInt(14128)) = AppHelpers.ManifestDataHolder.GetString2(20405) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20479)
                                ' The kind comes from the flow's kind field through ToKey.
                                rowValues(AppHelpers.EnumLookup.GetInt(14132)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The key slot stores the flow's raw target field.
                                rowValues(AppHelpers.EnumLookup.GetInt(14136)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' The parsed level.
                                rowValues(AppHelpers.EnumLookup.GetInt(14140)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14144)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' Last possible add for a blank-field link flow.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                        End If
                    ElseIf AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557))))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(13180)) Then
                        ' Blank-field node flows are checked directly in the node table.
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19812)))) = AppHelpers.EnumLookup.GetConstant(14152) Or _isInitialized Then
                            ' The node table is queried with the same column string and suffix as
                            ' the reference-based node lookups, under Original settings.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                                ' Same Connection rows.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(14160) - 1) {}
                                ' Blank-field wrapper with the Original suffix.
                                rowValues(AppHelpers.EnumLookup.GetInt(14164)) = AppHelpers.ManifestDataHolder.GetString2(20405) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20440)
                                ' The kind comes from the flow's kind field through ToKey.
                                rowValues(AppHelpers.EnumLookup.GetInt(14168)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The key slot stores the flow's raw target field.
                                rowValues(AppHelpers.EnumLookup.GetInt(14172)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' The parsed level. A failure here drops the row through the
                                ' per-flow Catch.
                                rowValues(AppHelpers.EnumLookup.GetInt(14176)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14180)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' At most one row per flow on this path.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                        Else
                            ' The Original and Current node checks below are independent, so a
                            ' node missing from both versions yields two rows.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                                ' Same Connection rows.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(14184) - 1) {}
                                ' Blank-field wrapper with the Original suffix.
                                rowValues(AppHelpers.EnumLookup.GetInt(14188)) = AppHelpers.ManifestDataHolder.GetString2(20405) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20440)
                                ' The kind comes from the flow's kind field through ToKey.
                                rowValues(AppHelpers.EnumLookup.GetInt(14192)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The key slot stores the flow's raw target field.
                                rowValues(AppHelpers.EnumLookup.GetInt(14196)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' The parsed level. A failure here also skips the Current node
                                ' check below.
                                rowValues(AppHelpers.EnumLookup.GetInt(14200)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14204)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' The Current node check below runs whether or not this row was
                                ' added.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                            ' Same node-table filter as the Original check, under Current
                            ' settings.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current)).Length = 0 Then
                                ' Same Connection rows.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(14208) - 1) {}
                                ' Blank-field wrapper with the Current suffix.
                                rowValues(AppHelpers.EnumLookup.GetInt(14212)) = AppHelpers.ManifestDataHolder.GetString2(20405) & AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982)) & AppHelpers.ManifestDataHolder.GetString2(20479)
                                ' The kind comes from the flow's kind field through ToKey.
                                rowValues(AppHelpers.EnumLookup.GetInt(14216)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The key slot stores the flow's raw target field.
                                rowValues(AppHelpers.EnumLookup.GetInt(14220)) = AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' The parsed level.
                                rowValues(AppHelpers.EnumLookup.GetInt(14224)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(flowRow, AppHelpers.ManifestDataHolder.GetString2(20106)))
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14228)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' Last possible add for a blank-field node flow.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

            ' Connectors are selected by a fixed filter with no sort text, so their issue rows
            ' follow the order the select returns.
            Dim connectorRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.ManifestDataHolder.GetString2(20584))
            ' Start and step come from their own lookups. As in the other loops, the upper bound
            ' is fixed when the loop starts.
            For connectorIndex As Integer = AppHelpers.EnumLookup.GetInt(14236) To connectorRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(14344)
                ' Declared inside the loop body, so each iteration gets its own variable scoped to
                ' that iteration.
                Dim connectorRow As DataRow = connectorRows(connectorIndex)
                ' This skip rule has no opposite case, unlike the one in the flow loop. When
                ' the footer text matches the fixed value, no connector is skipped here.
                If AppHelpers.TextNormalizer.Normalize(AppHelpers.AppSettings.FooterText) <> AppHelpers.ManifestDataHolder.GetString2(12435) Then
                    ' The field tested here differs from the one the flow loop formats for its
                    ' skip rule. Only the constant lookup pattern is shared.
                    If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21098)))) = AppHelpers.EnumLookup.GetConstant(14244) Then
                        ' There is no per-connector Try in this loop. An exception while checking
                        ' any connector goes to the outer Catch, which ends the build, and the
                        ' remaining connectors are not checked.
                        Continue For
                    End If
                End If
                ' On the flag or _isInitialized path, connectors get only the Original
                ' existence check.
                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(19812)))) = AppHelpers.EnumLookup.GetConstant(14252) Or _isInitialized Then
                    ' A connector issue needs the key to be missing from both the entry table
                    ' and the reference table. A match in either table is enough to pass. The
                    ' two Ifs are nested, so the second select runs only when the first finds
                    ' nothing.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21113)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                        ' Runs only when the entry-table select above found no row. It applies the
                        ' same filter column and suffix to the reference table.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21113)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                            ' Same Connection rows.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(14260) - 1) {}
                            ' The message is the connector's own field followed by fixed text.
                            ' The kind is the same value the flow loop uses to recognise link
                            ' flows, so connector issues are grouped with link issues by kind.
                            rowValues(AppHelpers.EnumLookup.GetInt(14264)) = AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21130)) & AppHelpers.ManifestDataHolder.GetString2(21153)
                            ' A fixed kind string for every connector issue.
                            rowValues(AppHelpers.EnumLookup.GetInt(14268)) = AppHelpers.ManifestDataHolder.GetString2(20197)
                            ' The key slot stores the connector's raw key field, the same field
                            ' both selects filtered on.
                            rowValues(AppHelpers.EnumLookup.GetInt(14272)) = AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21113))
                            ' Connector issues get a fixed level, not a value read from the
                            ' row.
                            rowValues(AppHelpers.EnumLookup.GetInt(14276)) = AppHelpers.EnumLookup.GetInt(14280)
                            ' Same status string as the rest of the method.
                            rowValues(AppHelpers.EnumLookup.GetInt(14284)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' At most one row per connector on this path.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    End If
                Else
                    ' On this path the Original check always runs. The Current check below is
                    ' added only for connectors that pass the text test.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21113)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                        ' Same reference-table fallback as on the other path. It runs only when
                        ' the entry table has no match.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21113)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                            ' Same Connection rows.
                            targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Array length from this branch's own lookup.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(14288) - 1) {}
                            ' Same message layout and suffix as the other path's Original issue.
                            rowValues(AppHelpers.EnumLookup.GetInt(14292)) = AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21130)) & AppHelpers.ManifestDataHolder.GetString2(21153)
                            ' Same fixed kind string as the other connector issues.
                            rowValues(AppHelpers.EnumLookup.GetInt(14296)) = AppHelpers.ManifestDataHolder.GetString2(20197)
                            ' The key slot stores the connector's raw key field.
                            rowValues(AppHelpers.EnumLookup.GetInt(14300)) = AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21113))
                            ' Fixed level from its own lookup.
                            rowValues(AppHelpers.EnumLookup.GetInt(14304)) = AppHelpers.EnumLookup.GetInt(14308)
                            ' Same status string.
                            rowValues(AppHelpers.EnumLookup.GetInt(14312)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' The text test below runs whether or not this row was added.
                            addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                        End If
                    End If
                    ' The Current check runs only for connectors whose field, after
                    ' normalizing, contains the given text. Contains is a substring test, so a
                    ' longer value that includes the text also qualifies. All other connectors
                    ' on this path get the Original check only.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21216))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(21233))) Then
                        ' Same filter as the Original check, under Current settings. The reference
                        ' table is consulted only if this finds nothing.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21113)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current)).Length = 0 Then
                            ' Second half of the both-tables-missing test, under Current settings.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataStore), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21113)))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current)).Length = 0 Then
                                ' Same Connection rows.
                                targetRows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                ' Array length from this branch's own lookup.
                                rowValues = New Object(AppHelpers.EnumLookup.GetInt(14316) - 1) {}
                                ' The suffix marks this as a Current issue. Otherwise the
                                ' message matches the Original one.
                                rowValues(AppHelpers.EnumLookup.GetInt(14320)) = AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21130)) & AppHelpers.ManifestDataHolder.GetString2(21264)
                                ' Same fixed kind string as the Original connector issues.
                                rowValues(AppHelpers.EnumLookup.GetInt(14324)) = AppHelpers.ManifestDataHolder.GetString2(20197)
                                ' The key slot stores the connector's raw key field.
                                rowValues(AppHelpers.EnumLookup.GetInt(14328)) = AppHelpers.RowFieldReader.GetColumnValue(connectorRow, AppHelpers.ManifestDataHolder.GetString2(21113))
                                ' Fixed level from its own lookup.
                                rowValues(AppHelpers.EnumLookup.GetInt(14332)) = AppHelpers.EnumLookup.GetInt(14336)
                                ' Same status string.
                                rowValues(AppHelpers.EnumLookup.GetInt(14340)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' A connector on this path can add up to two rows, one per
                                ' version.
                                addedRow = AppHelpers.RowAdder.AddRow(targetRows, rowValues)
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Only the message text is shown. The exception type and stack are dropped, and the
            ' method then returns normally, so a caller cannot tell from the call itself that the
            ' build stopped early.
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
