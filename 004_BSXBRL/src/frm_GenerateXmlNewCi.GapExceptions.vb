Partial Public Class frm_GenerateXmlNewCi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills App.ReportStateOne.ReportPublicTable with one exception entry for each gap it
    ''' finds, in four passes: source label rows, paired totals, period rows and member rows.
    ''' Entries are written only to that table, which none of the lookups here read. Adding an
    ''' entry therefore never stops a later entry for the same key, and two source rows that
    ''' give the same key produce two entries.
    ''' </summary>
    Private Sub ProcessXmlRecords()

        ' An exception that escapes the inner Try blocks ends the whole method, and its
        ' message is shown. Rows already added to ReportPublicTable stay there, and every later
        ' pass is skipped.
        Try
            ' A new table replaces the previous one on each call, so the exception list always
            ' starts empty and entries from an earlier run are not carried over.
            App.ReportStateOne.ReportPublicTable = App.DataTableFactory.CreateTable()
            ' Five columns are created, and every entry added below fills exactly five slots
            ' of its values array. The slot indexes come from the key holder, so the column
            ' order here and those indexes must stay in step.
            Dim Msg As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12515), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
            ' NoU gets the same type name at 12530 as Msg. Each column's type is resolved by its
            ' own ResolveType call, so changing the string at 12530 retypes Msg, NoU, Pwd and Uid
            ' together, while Tan keeps the type named at 12600.
            Dim NoU As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12557), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
            ' Pwd, like the other four columns, is added before any entry exists. The schema is
            ' therefore complete before the first AddRow below, and no entry is ever written into
            ' a table that is missing a column.
            Dim Pwd As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12574), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
            ' This column is typed from a different type name than the other four, so the
            ' value written to its slot must match that type rather than the shared one.
            Dim Tan As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12589), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12600)))
            ' Uid is the last column created. Entries below are added by position through object
            ' arrays and never through these DataColumn locals. Renaming a local therefore changes
            ' nothing, but reordering the AddColumn calls moves every entry's values into
            ' different columns.
            Dim Uid As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12625), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))

            ' filterValue is read once, when the filter for the first source selection is built,
            ' and nothing assigns it again.
            Dim filterValue As String = ""
            ' memberType is read and written only in the member pass at the end. The source,
            ' paired-total and period passes leave it alone.
            Dim memberType As String
            ' filterValue is still empty when the filter is built, so this selection depends
            ' only on the two fixed parts passed around it.
            Dim sourceRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(613567)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12669), filterValue, App.ManifestDataHolder.GetString2(12688)))
            ' rowIndex and sourceRow are method-level locals used only by the source-row loop. The
            ' period and member passes declare their own index and row variables.
            Dim rowIndex As Integer
            Dim sourceRow As DataRow
            ' labelText is filled only on the non-empty path and labelKey only on the empty path.
            ' Each is assigned before it is read for the current row, so a message never picks up
            ' text cut from an earlier row.
            Dim labelText, labelKey As String

            ' The start index, end bound and step are evaluated once when the loop starts.
            ' With a positive step, an empty selection runs no iterations.
            For rowIndex = App.ManifestKeyHolder.GetInt(567492) To sourceRows.Length - 1 Step App.ManifestKeyHolder.GetInt(567888)
                ' sourceRows was captured before the loop, so rows added to ReportPublicTable
                ' inside the loop cannot change which source rows are visited or in what order.
                sourceRow = sourceRows(rowIndex)
                ' The Try opened here covers all of the row's work, including the label cutting
                ' below. An exception in any lookup, cut or AddRow for this row goes to the
                ' matching Catch, which logs it and calls Recover, and the loop then continues
                ' with the next row.
                Try
                ' The third argument of every CompareString call is a Boolean made from a
                ' keyed int, and any non-zero value passes True. A non-empty field takes the
                ' first path, and an empty one falls to the label-key dispatch below.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12691))))), "", App.ManifestKeyHolder.GetInt(567496) <> 0) <> 0 Then
                    ' The field at 12743 of the source row becomes the filter value for the table
                    ' at 12130. The match count must exceed one keyed bound here and must not
                    ' exceed a second keyed bound on the next line. For example, if those keys
                    ' held 0 and 1, only a source row matching exactly one row would be reported.
                    If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12743)))), App.ManifestDataHolder.GetString2(12766))).Length > App.ManifestKeyHolder.GetInt(567500) Then
                        ' This runs the whole selection again instead of reusing the first count,
                        ' so the table is queried twice per row on this path. Both queries see the
                        ' same rows, because nothing between them writes to ExportData.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12743)))), App.ManifestDataHolder.GetString2(12766))).Length <= App.ManifestKeyHolder.GetInt(567504) Then
                            ' The label is cut from a keyed start position, and then
                            ' everything from a keyed index up to the first occurrence of the
                            ' marker string is removed. A failure in these string calls is
                            ' caught only by the outermost Catch, so it ends every later pass,
                            ' not just this row.
                            labelText = App.StringSlicer.Substring(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12743))), App.ManifestKeyHolder.GetInt(567508))
                            ' Remove takes its count from the marker's position inside the
                            ' already-cut labelText. How much is removed therefore depends on
                            ' where the marker sits after the first cut, not on its position in
                            ' the original field.
                            labelText = App.SubstringExtractor.Remove(labelText, App.ManifestKeyHolder.GetInt(567512), App.IndexFinder.IndexOf(labelText, App.ManifestDataHolder.GetString2(12799)))
                            ' rows1 is the row collection of the table created at the start of
                            ' this call, so the entry goes into the current run's exception list
                            ' and into no other.
                            Dim rows1 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            ' New Object(n - 1) declares n elements because VB array bounds
                            ' are inclusive. For a length of 5 this gives indexes 0 through 4,
                            ' and every slot index used below must fall inside that range.
                            Dim values1 As Object() = New Object(App.ManifestKeyHolder.GetInt(567516) - 1) {}
                            ' The message slot passes labelText between the fixed strings at 12804
                            ' and 12841, through the same three-argument builder that builds row
                            ' filters. The wording of the message comes entirely from those two
                            ' strings and the cut label.
                            values1(App.ManifestKeyHolder.GetInt(567520)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelText, App.ManifestDataHolder.GetString2(12841))
                            ' The string at 12868 goes into this slot for the first path, the five
                            ' lookup-based label branches and every paired-total entry. Filtering
                            ' the exception list on it groups all those entries together. The
                            ' table-emptiness branches and the two 13055 lookups store other
                            ' strings.
                            values1(App.ManifestKeyHolder.GetInt(567524)) = App.ManifestDataHolder.GetString2(12868)
                            ' This slot keeps the raw value of field 12887, while the label was
                            ' cut from field 12743. The entry therefore records a different field
                            ' from the one its message names.
                            values1(App.ManifestKeyHolder.GetInt(567528)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12887))
                            ' Slot values and slot indexes come from separate keys, so each of
                            ' these assignments reads two keyed ints. The number stored here is
                            ' fixed for this kind of entry and does not come from the row.
                            values1(App.ManifestKeyHolder.GetInt(567532)) = App.ManifestKeyHolder.GetInt(567536)
                            ' Every entry records the value selected in WebCombo1 when the
                            ' check runs, so changing the combo between runs changes the
                            ' recorded value but not which entries are raised.
                            values1(App.ManifestKeyHolder.GetInt(567540)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            ' AddRow receives the row collection fetched above and the filled
                            ' array. Any slot left unset would be passed as Nothing, so all five
                            ' assignments must stay even when one of them seems unimportant.
                            Dim newRow1 As DataRow = App.RowAdder.AddRow(rows1, values1)
                        End If
                    End If
                ElseIf App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12743)))), App.ManifestDataHolder.GetString2(12766))).Length <> 0 Then
                    ' An empty source field reaches this path, and only if the taxonomy lookup
                    ' returns at least one row. The key is cut the same way as labelText
                    ' above, but from its own keyed positions.
                    labelKey = App.StringSlicer.Substring(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12743))), App.ManifestKeyHolder.GetInt(567544))
                    ' As with labelText, the count passed to Remove is measured inside the text
                    ' after the first cut. The keyed start here is independent of the one used for
                    ' labelText, so the two cuts can differ.
                    labelKey = App.SubstringExtractor.Remove(labelKey, App.ManifestKeyHolder.GetInt(567548), App.IndexFinder.IndexOf(labelKey, App.ManifestDataHolder.GetString2(12799)))
                    ' Only the first matching comparison in this ElseIf chain runs. A key that
                    ' matches none of the fixed strings produces no entry.
                    If App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(12913), App.ManifestKeyHolder.GetInt(567552) <> 0) = 0 Then
                        ' The entry depends only on whether the whole table is empty, not on
                        ' any value of this source row. Each source row that reaches this
                        ' branch while the table is empty adds another entry.
                        If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12940)))) = 0 Then
                            ' This branch writes its entry with the same five-slot pattern as the
                            ' first path. Only the type string at 12983 and the stored field 12743
                            ' set it apart from the others.
                            Dim rows2 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values2 As Object() = New Object(App.ManifestKeyHolder.GetInt(567556) - 1) {}
                            ' labelKey, not labelText, is wrapped here, because this branch is
                            ' reached only on the empty-field path, where labelText is not cut for
                            ' the current row.
                            values2(App.ManifestKeyHolder.GetInt(567560)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            ' The type string at 12983 appears only in this branch, so entries
                            ' raised by the table-emptiness check on 12940 can be picked out by
                            ' this slot alone.
                            values2(App.ManifestKeyHolder.GetInt(567564)) = App.ManifestDataHolder.GetString2(12983)
                            ' The stored field here is 12743, the same field the key was cut from,
                            ' while the first path stores field 12887.
                            values2(App.ManifestKeyHolder.GetInt(567568)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12743))
                            ' The stored number comes from its own key, separate from the one used
                            ' on the first path, so each kind of entry can carry a different fixed
                            ' number.
                            values2(App.ManifestKeyHolder.GetInt(567572)) = App.ManifestKeyHolder.GetInt(567576)
                            values2(App.ManifestKeyHolder.GetInt(567580)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow2 As DataRow = App.RowAdder.AddRow(rows2, values2)
                        End If
                    ElseIf App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(13008), App.ManifestKeyHolder.GetInt(567584) <> 0) = 0 Then
                        ' This lookup uses fixed strings only, so its result is the same for
                        ' every source row. Every row that reaches this branch adds an entry
                        ' as long as the lookup stays empty.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13074), App.SessionState.ToStr(App.ManifestDataHolder.GetString2(13095)), App.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' The lookup above uses fixed strings only, so for a given ExportData
                            ' either every source row whose key matches the string at 13008
                            ' reaches this point, or none does.
                            Dim rows3 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values3 As Object() = New Object(App.ManifestKeyHolder.GetInt(567588) - 1) {}
                            values3(App.ManifestKeyHolder.GetInt(567592)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            ' The string at 13180 stored here is also the string that the period
                            ' pass normalises with NormalizeKey to pick its third type branch.
                            values3(App.ManifestKeyHolder.GetInt(567596)) = App.ManifestDataHolder.GetString2(13180)
                            ' The third slot stores the lookup value at 13095 itself, so the entry
                            ' names the value that had no match in the table at 13055.
                            values3(App.ManifestKeyHolder.GetInt(567600)) = App.ManifestDataHolder.GetString2(13095)
                            values3(App.ManifestKeyHolder.GetInt(567604)) = App.ManifestKeyHolder.GetInt(567608)
                            ' Like every other label entry, this one takes the combo value from
                            ' this form instance at the moment the entry is built.
                            values3(App.ManifestKeyHolder.GetInt(567612)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow3 As DataRow = App.RowAdder.AddRow(rows3, values3)
                        End If
                    ElseIf App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(13191), App.ManifestKeyHolder.GetInt(567616) <> 0) = 0 Then
                        ' This branch is built like the one above, but with a different lookup
                        ' value. The message slot still carries this branch's own label key.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13074), App.SessionState.ToStr(App.ManifestDataHolder.GetString2(13230)), App.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            Dim rows4 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values4 As Object() = New Object(App.ManifestKeyHolder.GetInt(567620) - 1) {}
                            values4(App.ManifestKeyHolder.GetInt(567624)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            ' This branch shares the type string at 13180 with the branch above,
                            ' so entries from the two are told apart only by the label key in
                            ' their message.
                            values4(App.ManifestKeyHolder.GetInt(567628)) = App.ManifestDataHolder.GetString2(13180)
                            ' The third slot holds the string at 13095, the value that the branch
                            ' above looks up, while this branch's own lookup uses 13230. Entries
                            ' from both branches therefore carry the same third value.
                            values4(App.ManifestKeyHolder.GetInt(567632)) = App.ManifestDataHolder.GetString2(13095)
                            ' The stored number comes from a key separate from the one in the
                            ' branch above, so the two entries can still differ in this slot.
                            values4(App.ManifestKeyHolder.GetInt(567636)) = App.ManifestKeyHolder.GetInt(567640)
                            values4(App.ManifestKeyHolder.GetInt(567644)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow4 As DataRow = App.RowAdder.AddRow(rows4, values4)
                        End If
                    ElseIf App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(13307), App.ManifestKeyHolder.GetInt(567648) <> 0) = 0 Then
                        ' As at the first label branch, this entry depends only on the table
                        ' having no rows.
                        If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13338)))) = 0 Then
                            ' The row counter counts the table at 13338 as a whole. A single row
                            ' of any kind in that table removes this entry for every source row
                            ' whose key matches 13307.
                            Dim rows5 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values5 As Object() = New Object(App.ManifestKeyHolder.GetInt(567652) - 1) {}
                            values5(App.ManifestKeyHolder.GetInt(567656)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            ' The second slot receives the name of the table that was checked,
                            ' rather than a fixed label type.
                            values5(App.ManifestKeyHolder.GetInt(567660)) = App.ManifestDataHolder.GetString2(13338)
                            ' The string at 4552 is also stored by the next branch, so both
                            ' entries that depend on table emptiness share this third value.
                            values5(App.ManifestKeyHolder.GetInt(567664)) = App.ManifestDataHolder.GetString2(4552)
                            ' The number stored here and the slot it goes into are both keyed, so
                            ' the entry carries no value taken from the source row apart from its
                            ' label key.
                            values5(App.ManifestKeyHolder.GetInt(567668)) = App.ManifestKeyHolder.GetInt(567672)
                            values5(App.ManifestKeyHolder.GetInt(567676)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow5 As DataRow = App.RowAdder.AddRow(rows5, values5)
                        End If
                    ElseIf App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(13367), App.ManifestKeyHolder.GetInt(567680) <> 0) = 0 Then
                        ' This checks a different table, but stores a label type string that
                        ' differs from the table name, unlike the branch above.
                        If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13402)))) = 0 Then
                            ' This branch tests the table at 13402 for rows but stores the type
                            ' string at 13435. Searching the list by that table's name therefore
                            ' does not find these entries.
                            Dim rows6 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values6 As Object() = New Object(App.ManifestKeyHolder.GetInt(567684) - 1) {}
                            values6(App.ManifestKeyHolder.GetInt(567688)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            values6(App.ManifestKeyHolder.GetInt(567692)) = App.ManifestDataHolder.GetString2(13435)
                            ' Sharing the string at 4552 with the branch above means the third
                            ' slot cannot tell the two table-emptiness entries apart; their type
                            ' strings and messages do.
                            values6(App.ManifestKeyHolder.GetInt(567696)) = App.ManifestDataHolder.GetString2(4552)
                            values6(App.ManifestKeyHolder.GetInt(567700)) = App.ManifestKeyHolder.GetInt(567704)
                            values6(App.ManifestKeyHolder.GetInt(567708)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow6 As DataRow = App.RowAdder.AddRow(rows6, values6)
                        End If
                    ElseIf App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(13468), App.ManifestKeyHolder.GetInt(567712) <> 0) = 0 Then
                        ' The lookup converts its value with ToText rather than ToStr, which
                        ' is used by the lookups above. Keep this conversion if the filter is
                        ' changed.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(13548)), App.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' This branch looks up the table at 12130, like the first path, but
                            ' filters on the column at 13509 with a fixed value instead of a row
                            ' field. Its outcome is therefore the same for every source row with
                            ' this key.
                            Dim rows7 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values7 As Object() = New Object(App.ManifestKeyHolder.GetInt(567716) - 1) {}
                            values7(App.ManifestKeyHolder.GetInt(567720)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            ' It reuses the type string at 12868, so its entries group with those
                            ' of the first path when the list is filtered by type.
                            values7(App.ManifestKeyHolder.GetInt(567724)) = App.ManifestDataHolder.GetString2(12868)
                            ' This branch stores the field read at index 12887 from the source
                            ' row, like the non-empty path at the top of the loop, rather than
                            ' the field used in the key.
                            values7(App.ManifestKeyHolder.GetInt(567728)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12887))
                            ' The stored number comes from its own key, so entries from this
                            ' branch can be told apart from the first path's by this slot even
                            ' though both use type 12868.
                            values7(App.ManifestKeyHolder.GetInt(567732)) = App.ManifestKeyHolder.GetInt(567736)
                            values7(App.ManifestKeyHolder.GetInt(567740)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow7 As DataRow = App.RowAdder.AddRow(rows7, values7)
                        End If
                    ElseIf App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(13912), App.ManifestKeyHolder.GetInt(567744) <> 0) = 0 Then
                        ' This filter ends with the string at 14665 instead of 12688, so it
                        ' differs from the lookups above in its closing part as well as in its
                        ' value.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(13935)), App.ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            Dim rows8 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values8 As Object() = New Object(App.ManifestKeyHolder.GetInt(567748) - 1) {}
                            values8(App.ManifestKeyHolder.GetInt(567752)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            values8(App.ManifestKeyHolder.GetInt(567756)) = App.ManifestDataHolder.GetString2(12868)
                            values8(App.ManifestKeyHolder.GetInt(567760)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12887))
                            values8(App.ManifestKeyHolder.GetInt(567764)) = App.ManifestKeyHolder.GetInt(567768)
                            values8(App.ManifestKeyHolder.GetInt(567772)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow8 As DataRow = App.RowAdder.AddRow(rows8, values8)
                        End If
                    ElseIf App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(14670), App.ManifestKeyHolder.GetInt(567776) <> 0) = 0 Then
                        ' This lookup is the same one the previous branch makes. The label keys at
                        ' 13912 and 14670 are therefore raised under the same condition and differ
                        ' only in the key written into the message.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(13935)), App.ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            Dim rows9 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values9 As Object() = New Object(App.ManifestKeyHolder.GetInt(567780) - 1) {}
                            ' The message wraps this branch's own labelKey, which is what
                            ' separates its entries from those of the previous branch.
                            values9(App.ManifestKeyHolder.GetInt(567784)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            values9(App.ManifestKeyHolder.GetInt(567788)) = App.ManifestDataHolder.GetString2(12868)
                            values9(App.ManifestKeyHolder.GetInt(567792)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12887))
                            values9(App.ManifestKeyHolder.GetInt(567796)) = App.ManifestKeyHolder.GetInt(567800)
                            values9(App.ManifestKeyHolder.GetInt(567804)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow9 As DataRow = App.RowAdder.AddRow(rows9, values9)
                        End If
                    ElseIf App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(14705), App.ManifestKeyHolder.GetInt(567808) <> 0) = 0 Then
                        ' And does not short-circuit, so both selects always run. The entry is
                        ' added only when each match count equals its own keyed value.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(14766)), App.ManifestDataHolder.GetString2(12688))).Length = App.ManifestKeyHolder.GetInt(567812) And App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(15286)), App.ManifestDataHolder.GetString2(12688))).Length = App.ManifestKeyHolder.GetInt(567816) Then
                            ' Both counts are tested for equality, not for emptiness. A keyed
                            ' value other than 0 therefore makes this branch require matches
                            ' instead of their absence.
                            Dim rows10 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values10 As Object() = New Object(App.ManifestKeyHolder.GetInt(567820) - 1) {}
                            ' The message wraps labelKey, so an entry raised here names the key at
                            ' 14705, while the next branch's entries name 15786, even when the
                            ' same counts decide both.
                            values10(App.ManifestKeyHolder.GetInt(567824)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            values10(App.ManifestKeyHolder.GetInt(567828)) = App.ManifestDataHolder.GetString2(12868)
                            values10(App.ManifestKeyHolder.GetInt(567832)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12887))
                            ' The number stored here comes from a key separate from the next
                            ' branch's, so the two entries can be distinguished by this slot too.
                            values10(App.ManifestKeyHolder.GetInt(567836)) = App.ManifestKeyHolder.GetInt(567840)
                            values10(App.ManifestKeyHolder.GetInt(567844)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow10 As DataRow = App.RowAdder.AddRow(rows10, values10)
                        End If
                    ElseIf App.StringComparer.CompareString(labelKey, App.ManifestDataHolder.GetString2(15786), App.ManifestKeyHolder.GetInt(567848) <> 0) = 0 Then
                        ' This condition repeats the one in the branch above, with its own
                        ' keyed counts. Changing one of these branches does not change the
                        ' other.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(14766)), App.ManifestDataHolder.GetString2(12688))).Length = App.ManifestKeyHolder.GetInt(567852) And App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(15286)), App.ManifestDataHolder.GetString2(12688))).Length = App.ManifestKeyHolder.GetInt(567856) Then
                            ' This branch reads its own keys for the two counts and for every
                            ' slot, so it can be retuned without touching the branch above, even
                            ' though both run the same two selections.
                            Dim rows11 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values11 As Object() = New Object(App.ManifestKeyHolder.GetInt(567860) - 1) {}
                            values11(App.ManifestKeyHolder.GetInt(567864)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), labelKey, App.ManifestDataHolder.GetString2(12841))
                            values11(App.ManifestKeyHolder.GetInt(567868)) = App.ManifestDataHolder.GetString2(12868)
                            values11(App.ManifestKeyHolder.GetInt(567872)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(12887))
                            values11(App.ManifestKeyHolder.GetInt(567876)) = App.ManifestKeyHolder.GetInt(567880)
                            values11(App.ManifestKeyHolder.GetInt(567884)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow11 As DataRow = App.RowAdder.AddRow(rows11, values11)
                        End If
                    End If
                End If
                Catch ex As Exception
                    ' The exception is logged and Recover is called, but no message is shown, so a
                    ' failing source row leaves no entry and nothing on screen. The period pass,
                    ' in contrast, shows a message box for its failures.
                    App.ErrorLogger.LogException(ex)
                    ' After Recover returns, the loop carries on with the next index. Entries
                    ' already added for earlier rows stay in the table.
                    App.ErrorHandler.Recover()
                End Try
            Next

            ' The paired-total checks run inside their own Try. A failure in any of them skips
            ' only that comparison, and the period and member passes still run.
            Try
                ' This inner Try holds only the first pair. A failure there does not stop the
                ' RowCount branches below, which sit directly under the outer Try.
                Try
                    ' keyA and keyB are fixed strings, so this comparison does not depend on any
                    ' source row and adds at most one entry per call.
                    Dim keyA As String = App.ManifestDataHolder.GetString2(15837)
                    Dim keyB As String = App.ManifestDataHolder.GetString2(16421)
                    ' Each key is totalled twice, once per default format. The date totals of
                    ' the two keys are compared with each other, and so are the number totals.
                    Dim totalA1 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultDateFormat)
                    ' Totalling with DefaultNumberFormat gives the second value for the same key.
                    ' Date totals are compared only with date totals and number totals only with
                    ' number totals; a key's date total is never compared with its own number
                    ' total.
                    Dim totalA2 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultNumberFormat)
                    Dim totalB1 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultDateFormat)
                    ' All four totals are computed before the comparison. A failure in any of them
                    ' skips the comparison entirely and adds no entry, because the empty Catch
                    ' below receives it.
                    Dim totalB2 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultNumberFormat)
                    ' The And &HFFFFFFFFL mask turns each Integer into its unsigned value
                    ' before the comparison, so a comparison result of -1 becomes
                    ' 4,294,967,295 and exceeds any small bound. An ordering in either
                    ' direction can therefore raise the entry, not only a positive one. Or
                    ' does not short-circuit, so both the date-context and the number-context
                    ' comparisons are always evaluated.
                    If CUInt(App.StringComparer.CompareString(totalA1, totalB1, App.ManifestKeyHolder.GetInt(567892) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(567896) And &HFFFFFFFFL) Or CUInt(App.StringComparer.CompareString(totalA2, totalB2, App.ManifestKeyHolder.GetInt(567900) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(567904) And &HFFFFFFFFL) Then
                        ' The entry is written only when at least one masked comparison exceeds
                        ' its bound. A result of 0, meaning the totals compare equal, masks to 0,
                        ' and 0 is never greater than any unsigned bound, so totals that match in
                        ' both contexts never raise this entry.
                        Dim rows12 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                        Dim values12 As Object() = New Object(App.ManifestKeyHolder.GetInt(567908) - 1) {}
                        ' This entry carries fixed strings and the second key, with no value
                        ' from a data row. It is raised at most once per call.
                        values12(App.ManifestKeyHolder.GetInt(567912)) = App.ManifestDataHolder.GetString2(16641)
                        ' The type string at 12868 groups this entry with the label-path entries.
                        values12(App.ManifestKeyHolder.GetInt(567916)) = App.ManifestDataHolder.GetString2(12868)
                        ' The third slot stores the second key at 16421, not either total, so the
                        ' entry names the key but not the values that differed.
                        values12(App.ManifestKeyHolder.GetInt(567920)) = App.ManifestDataHolder.GetString2(16421)
                        values12(App.ManifestKeyHolder.GetInt(567924)) = App.ManifestKeyHolder.GetInt(567928)
                        values12(App.ManifestKeyHolder.GetInt(567932)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                        ' If AddRow throws, the empty Catch below swallows the exception and the
                        ' method moves on to the RowCount check without showing a message.
                        Dim newRow12 As DataRow = App.RowAdder.AddRow(rows12, values12)
                    End If
                Catch ex As Exception
                End Try

                ' Both branches run the same three comparisons with the same keys and the same
                ' header-dependent choice of second key. Only the keyed comparison modes and
                ' bounds differ.
                If App.AppSettings.RowCount = App.ManifestKeyHolder.GetInt(567936) Then
                    ' Each of the three pairs below has its own Try, so a failure in one pair
                    ' skips only that pair.
                    Try
                        ' Each comparison sits in its own Try. A failure in ComputeNodeTotal
                        ' or in adding the row skips only this pair and leaves the next pair
                        ' to run.
                        Dim keyA As String = App.ManifestDataHolder.GetString2(16827)
                        Dim keyB As String = ""
                        ' The header text picks which of two second keys the first key is
                        ' compared against. The header is normalised before the comparison, so
                        ' a difference that normalisation removes does not change the choice.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(567940) <> 0) = 0 Then
                            ' This second key is chosen only when the normalised header compares
                            ' equal to the string at 616514 under the keyed comparison mode.
                            keyB = App.ManifestDataHolder.GetString2(616527)
                        Else
                            ' Any header that does not compare equal selects this key, so an
                            ' unrecognised header falls back to it without any message.
                            keyB = App.ManifestDataHolder.GetString2(616841)
                        End If
                        ' Each key's totals are computed afresh here. The Else branch computes the
                        ' same totals, but only one of the two branches runs per call.
                        Dim totalA1 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultDateFormat)
                        Dim totalA2 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultNumberFormat)
                        Dim totalB1 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultDateFormat)
                        Dim totalB2 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultNumberFormat)
                        ' The mask and Or rules are the same as in the first comparison, so an
                        ' ordering in either direction can raise this entry.
                        If CUInt(App.StringComparer.CompareString(totalA1, totalB1, App.ManifestKeyHolder.GetInt(567944) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(567948) And &HFFFFFFFFL) Or CUInt(App.StringComparer.CompareString(totalA2, totalB2, App.ManifestKeyHolder.GetInt(567952) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(567956) And &HFFFFFFFFL) Then
                            ' The entry carries the message at 17541 and, in its third slot, keyA
                            ' rather than the chosen keyB. Both header cases therefore produce the
                            ' same third value.
                            Dim rows13 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values13 As Object() = New Object(App.ManifestKeyHolder.GetInt(567960) - 1) {}
                            values13(App.ManifestKeyHolder.GetInt(567964)) = App.ManifestDataHolder.GetString2(17541)
                            values13(App.ManifestKeyHolder.GetInt(567968)) = App.ManifestDataHolder.GetString2(12868)
                            values13(App.ManifestKeyHolder.GetInt(567972)) = App.ManifestDataHolder.GetString2(16827)
                            ' As with the other paired-total entries, the stored number is keyed
                            ' and does not depend on the totals that were compared.
                            values13(App.ManifestKeyHolder.GetInt(567976)) = App.ManifestKeyHolder.GetInt(567980)
                            values13(App.ManifestKeyHolder.GetInt(567984)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow13 As DataRow = App.RowAdder.AddRow(rows13, values13)
                        End If
                    Catch ex As Exception
                    End Try

                    ' This pair runs its own header test and reads HeaderText again. It picks the
                    ' same header case as the first pair only because nothing between the two
                    ' reads changes HeaderText.
                    Try
                        ' keyA at 17883 is compared against either 617159 or 617473, depending on
                        ' the header test below.
                        Dim keyA As String = App.ManifestDataHolder.GetString2(17883)
                        Dim keyB As String = ""
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(567988) <> 0) = 0 Then
                            keyB = App.ManifestDataHolder.GetString2(617159)
                        Else
                            keyB = App.ManifestDataHolder.GetString2(617473)
                        End If
                        Dim totalA1 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultDateFormat)
                        Dim totalA2 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultNumberFormat)
                        Dim totalB1 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultDateFormat)
                        Dim totalB2 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultNumberFormat)
                        ' This condition reads its own four keyed values for comparison modes and
                        ' bounds, so its settings can differ from the first pair's even though the
                        ' structure is the same.
                        If CUInt(App.StringComparer.CompareString(totalA1, totalB1, App.ManifestKeyHolder.GetInt(567992) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(567996) And &HFFFFFFFFL) Or CUInt(App.StringComparer.CompareString(totalA2, totalB2, App.ManifestKeyHolder.GetInt(568000) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(568004) And &HFFFFFFFFL) Then
                            Dim rows14 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values14 As Object() = New Object(App.ManifestKeyHolder.GetInt(568008) - 1) {}
                            ' The message at 18283 is shared with the matching pair in the Else
                            ' branch, so the list does not show which RowCount branch produced the
                            ' entry.
                            values14(App.ManifestKeyHolder.GetInt(568012)) = App.ManifestDataHolder.GetString2(18283)
                            values14(App.ManifestKeyHolder.GetInt(568016)) = App.ManifestDataHolder.GetString2(12868)
                            values14(App.ManifestKeyHolder.GetInt(568020)) = App.ManifestDataHolder.GetString2(17883)
                            values14(App.ManifestKeyHolder.GetInt(568024)) = App.ManifestKeyHolder.GetInt(568028)
                            values14(App.ManifestKeyHolder.GetInt(568032)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow14 As DataRow = App.RowAdder.AddRow(rows14, values14)
                        End If
                    Catch ex As Exception
                    End Try

                    ' The third pair follows the same pattern, with keyA at 18625 and second keys
                    ' 617791 or 618105.
                    Try
                        Dim keyA As String = App.ManifestDataHolder.GetString2(18625)
                        Dim keyB As String = ""
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(568036) <> 0) = 0 Then
                            keyB = App.ManifestDataHolder.GetString2(617791)
                        Else
                            keyB = App.ManifestDataHolder.GetString2(618105)
                        End If
                        Dim totalA1 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultDateFormat)
                        Dim totalA2 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultNumberFormat)
                        Dim totalB1 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultDateFormat)
                        Dim totalB2 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultNumberFormat)
                        If CUInt(App.StringComparer.CompareString(totalA1, totalB1, App.ManifestKeyHolder.GetInt(568040) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(568044) And &HFFFFFFFFL) Or CUInt(App.StringComparer.CompareString(totalA2, totalB2, App.ManifestKeyHolder.GetInt(568048) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(568052) And &HFFFFFFFFL) Then
                            Dim rows15 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values15 As Object() = New Object(App.ManifestKeyHolder.GetInt(568056) - 1) {}
                            ' The message string at 19339 marks entries from this pair in both
                            ' RowCount branches.
                            values15(App.ManifestKeyHolder.GetInt(568060)) = App.ManifestDataHolder.GetString2(19339)
                            values15(App.ManifestKeyHolder.GetInt(568064)) = App.ManifestDataHolder.GetString2(12868)
                            values15(App.ManifestKeyHolder.GetInt(568068)) = App.ManifestDataHolder.GetString2(18625)
                            values15(App.ManifestKeyHolder.GetInt(568072)) = App.ManifestKeyHolder.GetInt(568076)
                            values15(App.ManifestKeyHolder.GetInt(568080)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow15 As DataRow = App.RowAdder.AddRow(rows15, values15)
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    ' The Else branch repeats the three pairs with the same keys, messages and
                    ' third values. An entry from either branch looks the same; only the keyed
                    ' bounds that decided it differ.
                    Try
                        Dim keyA As String = App.ManifestDataHolder.GetString2(16827)
                        Dim keyB As String = ""
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(568084) <> 0) = 0 Then
                            keyB = App.ManifestDataHolder.GetString2(616527)
                        Else
                            keyB = App.ManifestDataHolder.GetString2(616841)
                        End If
                        Dim totalA1 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultDateFormat)
                        Dim totalA2 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultNumberFormat)
                        Dim totalB1 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultDateFormat)
                        Dim totalB2 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultNumberFormat)
                        ' These keyed modes and bounds are what separate this branch from the
                        ' first one. Changing only these keys changes behaviour for this RowCount
                        ' case alone.
                        If CUInt(App.StringComparer.CompareString(totalA1, totalB1, App.ManifestKeyHolder.GetInt(568096) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(568100) And &HFFFFFFFFL) Or CUInt(App.StringComparer.CompareString(totalA2, totalB2, App.ManifestKeyHolder.GetInt(568104) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(568108) And &HFFFFFFFFL) Then
                            Dim rows16 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values16 As Object() = New Object(App.ManifestKeyHolder.GetInt(568112) - 1) {}
                            values16(App.ManifestKeyHolder.GetInt(568116)) = App.ManifestDataHolder.GetString2(17541)
                            values16(App.ManifestKeyHolder.GetInt(568120)) = App.ManifestDataHolder.GetString2(12868)
                            values16(App.ManifestKeyHolder.GetInt(568124)) = App.ManifestDataHolder.GetString2(16827)
                            ' The stored number uses its own key, so it can differ from the first
                            ' branch's entry for the same pair even though the messages match.
                            values16(App.ManifestKeyHolder.GetInt(568128)) = App.ManifestKeyHolder.GetInt(568132)
                            values16(App.ManifestKeyHolder.GetInt(568136)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow16 As DataRow = App.RowAdder.AddRow(rows16, values16)
                        End If
                    Catch ex As Exception
                    End Try

                    Try
                        Dim keyA As String = App.ManifestDataHolder.GetString2(17883)
                        Dim keyB As String = ""
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(568140) <> 0) = 0 Then
                            keyB = App.ManifestDataHolder.GetString2(617159)
                        Else
                            keyB = App.ManifestDataHolder.GetString2(617473)
                        End If
                        Dim totalA1 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultDateFormat)
                        Dim totalA2 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultNumberFormat)
                        Dim totalB1 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultDateFormat)
                        Dim totalB2 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultNumberFormat)
                        ' The header test and the totals for this pair are computed again,
                        ' independently of the pair above, so a failure there does not affect this
                        ' comparison.
                        If CUInt(App.StringComparer.CompareString(totalA1, totalB1, App.ManifestKeyHolder.GetInt(568144) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(568148) And &HFFFFFFFFL) Or CUInt(App.StringComparer.CompareString(totalA2, totalB2, App.ManifestKeyHolder.GetInt(568152) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(568156) And &HFFFFFFFFL) Then
                            Dim rows17 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values17 As Object() = New Object(App.ManifestKeyHolder.GetInt(568160) - 1) {}
                            values17(App.ManifestKeyHolder.GetInt(568164)) = App.ManifestDataHolder.GetString2(18283)
                            values17(App.ManifestKeyHolder.GetInt(568168)) = App.ManifestDataHolder.GetString2(12868)
                            values17(App.ManifestKeyHolder.GetInt(568172)) = App.ManifestDataHolder.GetString2(17883)
                            values17(App.ManifestKeyHolder.GetInt(568176)) = App.ManifestKeyHolder.GetInt(568180)
                            values17(App.ManifestKeyHolder.GetInt(568184)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow17 As DataRow = App.RowAdder.AddRow(rows17, values17)
                        End If
                    Catch ex As Exception
                    End Try

                    Try
                        Dim keyA As String = App.ManifestDataHolder.GetString2(18625)
                        Dim keyB As String = ""
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(568188) <> 0) = 0 Then
                            keyB = App.ManifestDataHolder.GetString2(617791)
                        Else
                            keyB = App.ManifestDataHolder.GetString2(618105)
                        End If
                        Dim totalA1 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultDateFormat)
                        Dim totalA2 As String = ComputeNodeTotal(keyA, App.AppSettings.DefaultNumberFormat)
                        Dim totalB1 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultDateFormat)
                        Dim totalB2 As String = ComputeNodeTotal(keyB, App.AppSettings.DefaultNumberFormat)
                        ' As in each pair, the two comparisons are joined with Or and both always
                        ' run, so a throw from either comparison call skips this pair's entry.
                        If CUInt(App.StringComparer.CompareString(totalA1, totalB1, App.ManifestKeyHolder.GetInt(568192) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(568196) And &HFFFFFFFFL) Or CUInt(App.StringComparer.CompareString(totalA2, totalB2, App.ManifestKeyHolder.GetInt(568200) <> 0) And &HFFFFFFFFL) > CUInt(App.ManifestKeyHolder.GetInt(568204) And &HFFFFFFFFL) Then
                            Dim rows18 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                            Dim values18 As Object() = New Object(App.ManifestKeyHolder.GetInt(568208) - 1) {}
                            values18(App.ManifestKeyHolder.GetInt(568212)) = App.ManifestDataHolder.GetString2(19339)
                            values18(App.ManifestKeyHolder.GetInt(568216)) = App.ManifestDataHolder.GetString2(12868)
                            values18(App.ManifestKeyHolder.GetInt(568220)) = App.ManifestDataHolder.GetString2(18625)
                            values18(App.ManifestKeyHolder.GetInt(568224)) = App.ManifestKeyHolder.GetInt(568228)
                            values18(App.ManifestKeyHolder.GetInt(568232)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                            Dim newRow18 As DataRow = App.RowAdder.AddRow(rows18, values18)
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
            End Try

            ' This selection has an empty filter argument, so no condition narrows it here.
            Dim periodRows As DataRow() = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19681)), "", App.ManifestDataHolder.GetString2(19700))
            ' periodIndex and periodRow are declared before the loop and reused for each period.
            ' Every period reassigns periodRow before it is read.
            Dim periodIndex As Integer
            Dim periodRow As DataRow
            ' The start index and step come from the key holder. All period rows are visited,
            ' subject to the skip test below.
            For periodIndex = App.ManifestKeyHolder.GetInt(568236) To periodRows.Length - 1 Step App.ManifestKeyHolder.GetInt(568856)
                ' The row is taken from the array selected once before the loop, so entries added
                ' during the pass do not change which periods are visited.
                periodRow = periodRows(periodIndex)
                ' Both arms skip a period whose formatted field equals a keyed constant. The
                ' footer text decides which of the two constants is used.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.AppSettings.FooterText), App.ManifestDataHolder.GetString2(12435), App.ManifestKeyHolder.GetInt(568240) <> 0) <> 0 Then
                    ' Both skip tests read the field at 19725. A period is dropped before any
                    ' lookup when that one field's formatted value equals the constant, whatever
                    ' its other fields hold.
                    If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19725))))) = App.ManifestKeyHolder.GetConstant(568244) Then
                        ' This Continue For and the footer tests run before the period's Try is
                        ' entered. A failure inside Format or Clean here is not caught by the
                        ' per-period handler; it reaches the outer Catch and ends both the period
                        ' and the member passes.
                        Continue For
                    End If
                ElseIf App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19725))))) = App.ManifestKeyHolder.GetConstant(568252) Then
                    ' In the Else arm the footer compares equal to the string at 12435, and a
                    ' different keyed constant decides the skip.
                    Continue For
                End If

                ' Each period is checked inside its own Try. An exception, or any Exit Try
                ' below, abandons only the current period, and the loop carries on with the
                ' next one.
                Try
                    ' A non-empty field at 19758 sends the period through the three typed
                    ' checks. Otherwise the period is checked against dt_taxonomy.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))))), "", App.ManifestKeyHolder.GetInt(568260) <> 0) <> 0 Then
                        ' The row's type is normalised, and the fixed key is normalised with
                        ' NormalizeKey. Both sides must keep their own normalisation, or no
                        ' row will match.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(19789)), App.ManifestKeyHolder.GetInt(568264) <> 0) = 0 Then
                            ' Or does not short-circuit, so IsChecked is always called. The
                            ' box, when checked, sends every period down this branch whatever
                            ' its own field holds.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(568268) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXmlNewCiForm.Chk_YrOfOp) Then
                                ' The box is read through
                                ' App.FormRegistry.GenerateXmlNewCiForm, not through this
                                ' instance. Both must refer to the same form for the setting
                                ' to apply.
                                Dim foundRows1 As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                ' OrElse keeps the right-hand side from running when nothing
                                ' was found, so foundRows1 is only indexed once at least one
                                ' row matched. With Or in its place, an empty result would be
                                ' indexed and the exception would end this period's checks.
                                If foundRows1.Length = 0 OrElse App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(foundRows1(App.ManifestKeyHolder.GetInt(568276)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(568280) <> 0) <> 0 Then
                                    ' Exit Try leaves this period's Try block and goes
                                    ' straight to Next. In this branch, a date-context
                                    ' mismatch therefore also skips the number-context check
                                    ' further down.
                                    Exit Try
                                End If
                                ' Any match in this table means the period is already present,
                                ' so no entry is added.
                                foundRows1 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                ' In this date-only branch a period gets at most one entry, the
                                ' date-context one. The number-context checks exist only in the
                                ' Else arm below, so nothing else is skipped here.
                                If foundRows1.Length <> 0 Then
                                    Exit Try
                                End If
                                ' The entry list is fetched only after both lookups pass, so a
                                ' period that leaves early does not touch ReportPublicTable.
                                Dim rows19 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values19 As Object() = New Object(App.ManifestKeyHolder.GetInt(568284) - 1) {}
                                ' The message is five parts joined in order: a fixed prefix,
                                ' field 19758, a fixed separator, field 19982 and a fixed
                                ' suffix. The suffix at 20041 marks date-context entries, and
                                ' the one at 20128 marks number-context entries.
                                values19(App.ManifestKeyHolder.GetInt(568288)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                ' The second slot stores field 12557 through ToKey. It is the raw
                                ' form of the same field whose normalised value chose this type
                                ' branch.
                                values19(App.ManifestKeyHolder.GetInt(568292)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                ' The third slot keeps field 19982, which is also the value used
                                ' to filter the existence check above.
                                values19(App.ManifestKeyHolder.GetInt(568296)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                ' This slot holds the integer parsed from field 20106. A value
                                ' that cannot be parsed fails inside this period's Try, and
                                ' the rest of the period is skipped.
                                values19(App.ManifestKeyHolder.GetInt(568300)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                ' Entries in this pass read WebCombo1 on this form instance, while
                                ' the member pass reads it through
                                ' App.FormRegistry.GenerateXmlNewCiForm. Both must refer to the
                                ' same form for the values to agree.
                                values19(App.ManifestKeyHolder.GetInt(568304)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow19 As DataRow = App.RowAdder.AddRow(rows19, values19)
                            Else
                                ' Unlike the branch above, the date-context check here uses
                                ' nested Ifs without Exit Try. Whatever it finds, the
                                ' number-context check below still runs for this period.
                                Dim foundRows2 As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19889)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                ' foundRows2 is indexed only inside this Length check, so an empty
                                ' lookup produces no date-context entry instead of failing.
                                If foundRows2.Length <> 0 Then
                                    ' The row picked by the keyed index is tested on field 19943
                                    ' against the string at 19952. Only a match there lets the
                                    ' existence check run.
                                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(foundRows2(App.ManifestKeyHolder.GetInt(568308)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(568312) <> 0) = 0 Then
                                        ' The same variable holds the existence-check result, so
                                        ' the first lookup's rows are no longer available after
                                        ' this assignment.
                                        foundRows2 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                        ' A date-context entry is added only when nothing in the
                                        ' table at 12130 matches field 19982. Any match suppresses
                                        ' it, and control still falls through to the
                                        ' number-context check.
                                        If foundRows2.Length = 0 Then
                                            Dim rows20 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                            Dim values20 As Object() = New Object(App.ManifestKeyHolder.GetInt(568316) - 1) {}
                                            ' The message joins the same five parts as in the
                                            ' date-only branch, with the date suffix at 20041.
                                            values20(App.ManifestKeyHolder.GetInt(568320)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                            values20(App.ManifestKeyHolder.GetInt(568324)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                            values20(App.ManifestKeyHolder.GetInt(568328)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                            values20(App.ManifestKeyHolder.GetInt(568332)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                            values20(App.ManifestKeyHolder.GetInt(568336)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                            Dim newRow20 As DataRow = App.RowAdder.AddRow(rows20, values20)
                                        End If
                                    End If
                                End If
                                ' This is the number-context check. The found row is tested on
                                ' the column at 20119 here, while the date context tests the
                                ' column at 19943.
                                Dim foundRows3 As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat))
                                ' OrElse guards the row access in the same way as in the date
                                ' check above.
                                If foundRows3.Length = 0 OrElse App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(foundRows3(App.ManifestKeyHolder.GetInt(568340)), App.ManifestDataHolder.GetString2(20119)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(568344) <> 0) <> 0 Then
                                    ' The date-context entry, if any, has already been added by
                                    ' this point. Leaving here skips only this period's
                                    ' number-context entry.
                                    Exit Try
                                End If
                                ' The existence lookup repeats the date-context filter with
                                ' DefaultNumberFormat as its fourth argument, so the two contexts
                                ' are checked separately against the same table at 12130.
                                foundRows3 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat))
                                If foundRows3.Length <> 0 Then
                                    Exit Try
                                End If
                                ' A period can reach this point after a date-context entry was
                                ' added above, so one period may produce two entries, one for each
                                ' suffix.
                                Dim rows21 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values21 As Object() = New Object(App.ManifestKeyHolder.GetInt(568348) - 1) {}
                                ' The number-context message for this type uses the suffix at
                                ' 20128.
                                values21(App.ManifestKeyHolder.GetInt(568352)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20128))
                                values21(App.ManifestKeyHolder.GetInt(568356)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                values21(App.ManifestKeyHolder.GetInt(568360)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                values21(App.ManifestKeyHolder.GetInt(568364)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                values21(App.ManifestKeyHolder.GetInt(568368)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow21 As DataRow = App.RowAdder.AddRow(rows21, values21)
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(20197)), App.ManifestKeyHolder.GetInt(568372) <> 0) = 0 Then
                            ' The same field 19812 and the checkbox decide the date-only path for
                            ' this type, but the constant comes from its own key at 568376.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(568376) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXmlNewCiForm.Chk_YrOfOp) Then
                                ' The first lookup is the same as the first type's: it filters the
                                ' table at 19827 by field 19889. Only the existence check that
                                ' follows differs by type.
                                Dim foundRows4 As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                If foundRows4.Length = 0 OrElse App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(foundRows4(App.ManifestKeyHolder.GetInt(568384)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(568388) <> 0) <> 0 Then
                                    Exit Try
                                End If
                                ' For this type, the existence check reads the same table as
                                ' the lookup above, and it converts the value with ToText.
                                foundRows4 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.StringConverter2.AsString(App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20214)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.DefaultDateFormat))
                                ' For this type the value checked is field 20214 rather than
                                ' 19982, and the column at 13509 is searched in the table at
                                ' 19827.
                                If foundRows4.Length <> 0 Then
                                    Exit Try
                                End If
                                Dim rows22 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values22 As Object() = New Object(App.ManifestKeyHolder.GetInt(568392) - 1) {}
                                ' Every type shares the message prefix at 19999 and the separator
                                ' at 20006, so only the suffix and the stored fields tell entries
                                ' of different types apart.
                                values22(App.ManifestKeyHolder.GetInt(568396)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                ' The stored type is the row's own field 12557. Entries from this
                                ' branch therefore carry the row's raw spelling, even though the
                                ' branch was chosen by the normalised form.
                                values22(App.ManifestKeyHolder.GetInt(568400)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                ' This branch stores field 20214 and a keyed number, while the
                                ' first type branch stores field 19982 and the parsed field
                                ' 20106.
                                values22(App.ManifestKeyHolder.GetInt(568404)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20214))
                                ' A keyed number is stored here instead of parsing field 20106, so
                                ' this entry does not depend on field 20106 parsing.
                                values22(App.ManifestKeyHolder.GetInt(568408)) = App.ManifestKeyHolder.GetInt(568412)
                                values22(App.ManifestKeyHolder.GetInt(568416)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow22 As DataRow = App.RowAdder.AddRow(rows22, values22)
                            Else
                                ' In this arm the date-context lookup still uses the column at
                                ' 19858 and field 19943 of the found row. Only the existence check
                                ' that follows is specific to the type.
                                Dim foundRows5 As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                If foundRows5.Length <> 0 Then
                                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(foundRows5(App.ManifestKeyHolder.GetInt(568420)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(568424) <> 0) = 0 Then
                                        ' The second lookup here filters on the column named
                                        ' at 20266, while the branch above uses the one named
                                        ' at 13509. Each branch keeps its own column.
                                        foundRows5 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20266), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20214)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.DefaultDateFormat))
                                        ' A missing match adds the date-context entry and a
                                        ' present one adds nothing. Either way, the number-context
                                        ' check below runs.
                                        If foundRows5.Length = 0 Then
                                            Dim rows23 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                            Dim values23 As Object() = New Object(App.ManifestKeyHolder.GetInt(568428) - 1) {}
                                            values23(App.ManifestKeyHolder.GetInt(568432)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                            values23(App.ManifestKeyHolder.GetInt(568436)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                            ' Field 20214 is stored in the third slot, matching
                                            ' the value this type looked up.
                                            values23(App.ManifestKeyHolder.GetInt(568440)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20214))
                                            ' As in the date-only arm, this entry stores a keyed
                                            ' number, not field 20106.
                                            values23(App.ManifestKeyHolder.GetInt(568444)) = App.ManifestKeyHolder.GetInt(568448)
                                            values23(App.ManifestKeyHolder.GetInt(568452)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                            Dim newRow23 As DataRow = App.RowAdder.AddRow(rows23, values23)
                                        End If
                                    End If
                                End If
                                ' The number-context lookup reads field 20119 of the found row, as
                                ' for the first type.
                                Dim foundRows6 As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat))
                                If foundRows6.Length = 0 OrElse App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(foundRows6(App.ManifestKeyHolder.GetInt(568456)), App.ManifestDataHolder.GetString2(20119)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(568460) <> 0) <> 0 Then
                                    Exit Try
                                End If
                                ' The number-context existence check for this type uses the
                                ' column at 13509 with ToStr, while the date check at 408 uses
                                ' ToText.
                                foundRows6 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20214)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.DefaultNumberFormat))
                                If foundRows6.Length <> 0 Then
                                    Exit Try
                                End If
                                ' A period of this type can therefore end with up to two entries,
                                ' using the suffixes at 20041 and 20313.
                                Dim rows24 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values24 As Object() = New Object(App.ManifestKeyHolder.GetInt(568464) - 1) {}
                                ' The suffix at 20313 marks number-context entries for this
                                ' type, and it differs from the one used for the first type.
                                values24(App.ManifestKeyHolder.GetInt(568468)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20313))
                                values24(App.ManifestKeyHolder.GetInt(568472)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                values24(App.ManifestKeyHolder.GetInt(568476)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20214))
                                values24(App.ManifestKeyHolder.GetInt(568480)) = App.ManifestKeyHolder.GetInt(568484)
                                values24(App.ManifestKeyHolder.GetInt(568488)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow24 As DataRow = App.RowAdder.AddRow(rows24, values24)
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(13180)), App.ManifestKeyHolder.GetInt(568492) <> 0) = 0 Then
                            ' The third type's date-only condition uses its own constant key at
                            ' 568496, and the checkbox still overrides it.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(568496) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXmlNewCiForm.Chk_YrOfOp) Then
                                Dim foundRows7 As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                If foundRows7.Length = 0 OrElse App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(foundRows7(App.ManifestKeyHolder.GetInt(568504)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(568508) <> 0) <> 0 Then
                                    Exit Try
                                End If
                                ' For this type, the existence check reads the table at 13055
                                ' instead of the one at 12130.
                                foundRows7 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                ' Any row in the table at 13055 whose column 20380 matches field
                                ' 19982 counts as present for this type.
                                If foundRows7.Length <> 0 Then
                                    Exit Try
                                End If
                                Dim rows25 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values25 As Object() = New Object(App.ManifestKeyHolder.GetInt(568512) - 1) {}
                                values25(App.ManifestKeyHolder.GetInt(568516)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                values25(App.ManifestKeyHolder.GetInt(568520)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                values25(App.ManifestKeyHolder.GetInt(568524)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                ' This type stores the parsed field 20106, as the first type does.
                                ' An unparsable value ends the period here, after the lookups,
                                ' with no entry added for this context.
                                values25(App.ManifestKeyHolder.GetInt(568528)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                values25(App.ManifestKeyHolder.GetInt(568532)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow25 As DataRow = App.RowAdder.AddRow(rows25, values25)
                            Else
                                ' This arm starts with the same date-context lookup on the table
                                ' at 19827 as the other types.
                                Dim foundRows8 As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                If foundRows8.Length <> 0 Then
                                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(foundRows8(App.ManifestKeyHolder.GetInt(568536)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(568540) <> 0) = 0 Then
                                        ' The existence check goes to the table at 13055 and
                                        ' column 20380, the same as in this type's date-only arm.
                                        foundRows8 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat))
                                        If foundRows8.Length = 0 Then
                                            Dim rows26 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                            Dim values26 As Object() = New Object(App.ManifestKeyHolder.GetInt(568544) - 1) {}
                                            values26(App.ManifestKeyHolder.GetInt(568548)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                            values26(App.ManifestKeyHolder.GetInt(568552)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                            values26(App.ManifestKeyHolder.GetInt(568556)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                            values26(App.ManifestKeyHolder.GetInt(568560)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                            values26(App.ManifestKeyHolder.GetInt(568564)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                            Dim newRow26 As DataRow = App.RowAdder.AddRow(rows26, values26)
                                        End If
                                    End If
                                End If
                                ' This is the number-context check for the third type. It
                                ' follows the same Exit Try pattern as the first type, so any
                                ' mismatch ends this period.
                                Dim foundRows9 As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat))
                                If foundRows9.Length = 0 OrElse App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(foundRows9(App.ManifestKeyHolder.GetInt(568568)), App.ManifestDataHolder.GetString2(20119)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(568572) <> 0) <> 0 Then
                                    Exit Try
                                End If
                                ' Only the format argument differs from the date existence check,
                                ' so a period can be present in one context and missing in the
                                ' other.
                                foundRows9 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat))
                                If foundRows9.Length <> 0 Then
                                    Exit Try
                                End If
                                Dim rows27 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values27 As Object() = New Object(App.ManifestKeyHolder.GetInt(568576) - 1) {}
                                ' The suffix at 20313 is shared with the second type's
                                ' number-context entries, so number messages for these two types
                                ' differ only in their other parts.
                                values27(App.ManifestKeyHolder.GetInt(568580)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20313))
                                values27(App.ManifestKeyHolder.GetInt(568584)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                values27(App.ManifestKeyHolder.GetInt(568588)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                values27(App.ManifestKeyHolder.GetInt(568592)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                values27(App.ManifestKeyHolder.GetInt(568596)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow27 As DataRow = App.RowAdder.AddRow(rows27, values27)
                            End If
                        End If
                    ElseIf App.RowSelector2.Select(dt_taxonomy, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.StringConverter2.AsString(App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))))))), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(568600) Then
                        ' On the dt_taxonomy path the type is tested again with the same three
                        ' normalised keys, but the first lookup in the table at 19827 is not made.
                        ' No test on field 19943 or 20119 gates these entries.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(19789)), App.ManifestKeyHolder.GetInt(568604) <> 0) = 0 Then
                            ' Field 19812 decides the date-only arm here too, with its own
                            ' constant key at 568608.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(568608) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXmlNewCiForm.Chk_YrOfOp) Then
                                ' If the date context is already present, Exit Try skips this
                                ' period's remaining checks, including any number-context
                                ' entry.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length <> 0 Then
                                    ' This date-only arm has no number-context check, so this Exit
                                    ' Try skips only the entry below.
                                    Exit Try
                                End If
                                Dim rows28 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values28 As Object() = New Object(App.ManifestKeyHolder.GetInt(568616) - 1) {}
                                ' These messages use a shorter form: a fixed prefix, field
                                ' 19982 and a suffix. The suffix at 20440 marks the date
                                ' context, and the one at 20479 marks the number context.
                                values28(App.ManifestKeyHolder.GetInt(568620)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                values28(App.ManifestKeyHolder.GetInt(568624)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                values28(App.ManifestKeyHolder.GetInt(568628)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                ' The parsed value of field 20106 goes into the fourth slot. An
                                ' unparsable value ends the period at this point, and no entry is
                                ' added for this context.
                                values28(App.ManifestKeyHolder.GetInt(568632)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                values28(App.ManifestKeyHolder.GetInt(568636)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow28 As DataRow = App.RowAdder.AddRow(rows28, values28)
                            Else
                                ' In this arm a date-context entry is added only when missing.
                                ' The number-context check below runs either way.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                                    ' When the date context is missing its entry is added here,
                                    ' and the period then still reaches the number-context test.
                                    Dim rows29 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                    Dim values29 As Object() = New Object(App.ManifestKeyHolder.GetInt(568640) - 1) {}
                                    ' The short message uses the same prefix at 20405 for both
                                    ' contexts, and the suffix decides which context it names.
                                    values29(App.ManifestKeyHolder.GetInt(568644)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                    values29(App.ManifestKeyHolder.GetInt(568648)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                    values29(App.ManifestKeyHolder.GetInt(568652)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                    values29(App.ManifestKeyHolder.GetInt(568656)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                    values29(App.ManifestKeyHolder.GetInt(568660)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                    Dim newRow29 As DataRow = App.RowAdder.AddRow(rows29, values29)
                                End If
                                ' The number-context check comes last in this arm, so Exit Try
                                ' here skips nothing else.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat)).Length <> 0 Then
                                    Exit Try
                                End If
                                ' Reaching this point means the number context is missing.
                                ' Together with the date entry above, a period can add two entries
                                ' on this path.
                                Dim rows30 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values30 As Object() = New Object(App.ManifestKeyHolder.GetInt(568664) - 1) {}
                                values30(App.ManifestKeyHolder.GetInt(568668)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20479))
                                values30(App.ManifestKeyHolder.GetInt(568672)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                values30(App.ManifestKeyHolder.GetInt(568676)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                values30(App.ManifestKeyHolder.GetInt(568680)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                values30(App.ManifestKeyHolder.GetInt(568684)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow30 As DataRow = App.RowAdder.AddRow(rows30, values30)
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(20197)), App.ManifestKeyHolder.GetInt(568688) <> 0) = 0 Then
                            ' On this path the second type's arms search the table at 19827 by
                            ' field 19982, while on the typed path they search by field 20214.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(568692) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXmlNewCiForm.Chk_YrOfOp) Then
                                ' For this type, existence is checked in the table at 19827,
                                ' with the column at 20520 and the second key part at 20239.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20520), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.DefaultDateFormat)).Length <> 0 Then
                                    Exit Try
                                End If
                                Dim rows31 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values31 As Object() = New Object(App.ManifestKeyHolder.GetInt(568700) - 1) {}
                                values31(App.ManifestKeyHolder.GetInt(568704)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                values31(App.ManifestKeyHolder.GetInt(568708)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                ' The third slot stores field 19982 here, while the typed path
                                ' stores field 20214 for this type.
                                values31(App.ManifestKeyHolder.GetInt(568712)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                ' On this path the parsed field 20106 is stored for this type,
                                ' while the typed path stores a keyed number.
                                values31(App.ManifestKeyHolder.GetInt(568716)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                values31(App.ManifestKeyHolder.GetInt(568720)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow31 As DataRow = App.RowAdder.AddRow(rows31, values31)
                            Else
                                ' The date existence check here uses the column at 20266, as the
                                ' typed path's Else arm does for this type.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20266), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                                    Dim rows32 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                    Dim values32 As Object() = New Object(App.ManifestKeyHolder.GetInt(568724) - 1) {}
                                    values32(App.ManifestKeyHolder.GetInt(568728)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                    values32(App.ManifestKeyHolder.GetInt(568732)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                    values32(App.ManifestKeyHolder.GetInt(568736)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                    values32(App.ManifestKeyHolder.GetInt(568740)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                    values32(App.ManifestKeyHolder.GetInt(568744)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                    Dim newRow32 As DataRow = App.RowAdder.AddRow(rows32, values32)
                                End If
                                ' The number-context check uses the column at 13509, while the
                                ' date check just above uses the one at 20266.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.DefaultNumberFormat)).Length <> 0 Then
                                    Exit Try
                                End If
                                Dim rows33 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values33 As Object() = New Object(App.ManifestKeyHolder.GetInt(568748) - 1) {}
                                ' On this path the number message for this type uses the suffix at
                                ' 20479, not the one at 20313 used on the typed path.
                                values33(App.ManifestKeyHolder.GetInt(568752)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20479))
                                values33(App.ManifestKeyHolder.GetInt(568756)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                values33(App.ManifestKeyHolder.GetInt(568760)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                values33(App.ManifestKeyHolder.GetInt(568764)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                values33(App.ManifestKeyHolder.GetInt(568768)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow33 As DataRow = App.RowAdder.AddRow(rows33, values33)
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(13180)), App.ManifestKeyHolder.GetInt(568772) <> 0) = 0 Then
                            ' On this path the third type's arms search the table at 13055 through
                            ' column 20380 by field 19982, as on the typed path.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(568776) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXmlNewCiForm.Chk_YrOfOp) Then
                                ' For the third type, existence is checked in the table at
                                ' 13055 through the column at 20380.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length <> 0 Then
                                    Exit Try
                                End If
                                Dim rows34 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values34 As Object() = New Object(App.ManifestKeyHolder.GetInt(568784) - 1) {}
                                values34(App.ManifestKeyHolder.GetInt(568788)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                values34(App.ManifestKeyHolder.GetInt(568792)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                values34(App.ManifestKeyHolder.GetInt(568796)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                values34(App.ManifestKeyHolder.GetInt(568800)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                values34(App.ManifestKeyHolder.GetInt(568804)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                Dim newRow34 As DataRow = App.RowAdder.AddRow(rows34, values34)
                            Else
                                ' This arm adds the date entry only when the lookup is empty. It
                                ' then tests the number context with the same filter and
                                ' DefaultNumberFormat.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                                    Dim rows35 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                    Dim values35 As Object() = New Object(App.ManifestKeyHolder.GetInt(568808) - 1) {}
                                    values35(App.ManifestKeyHolder.GetInt(568812)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                    values35(App.ManifestKeyHolder.GetInt(568816)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                    values35(App.ManifestKeyHolder.GetInt(568820)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                    values35(App.ManifestKeyHolder.GetInt(568824)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                    values35(App.ManifestKeyHolder.GetInt(568828)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                    Dim newRow35 As DataRow = App.RowAdder.AddRow(rows35, values35)
                                End If
                                ' A nested If is used here instead of Exit Try. Because this
                                ' is the last check for the period, the effect is the same.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat)).Length = 0 Then
                                    ' Both entries in this arm carry the same stored fields; only
                                    ' the suffixes at 20440 and 20479 tell them apart.
                                    Dim rows36 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                    Dim values36 As Object() = New Object(App.ManifestKeyHolder.GetInt(568832) - 1) {}
                                    values36(App.ManifestKeyHolder.GetInt(568836)) = App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20479))
                                    values36(App.ManifestKeyHolder.GetInt(568840)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(12557)))
                                    values36(App.ManifestKeyHolder.GetInt(568844)) = App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(19982))
                                    values36(App.ManifestKeyHolder.GetInt(568848)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(periodRow, App.ManifestDataHolder.GetString2(20106))))
                                    values36(App.ManifestKeyHolder.GetInt(568852)) = App.ComboSelection.GetSelectedValue(WebCombo1)
                                    Dim newRow36 As DataRow = App.RowAdder.AddRow(rows36, values36)
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' A failing period shows its message in a box and the loop continues. Each
                    ' failure raises its own box, so many failing periods show many boxes.
                    System.Windows.Forms.MessageBox.Show(ex.Message)
                End Try
            Next

            ' memberType is reset before the member pass and is then set again for every
            ' member, so no value carries over from one member to the next.
            memberType = ""
            ' Members are selected with a fixed filter and the fixed string at 618861.
            Dim memberRows As DataRow() = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(626675), App.ManifestDataHolder.GetString2(618861))
            ' Each member is checked inside its own Try. A member that throws is logged, and
            ' the pass carries on with the next member.
            For memberIndex As Integer = App.ManifestKeyHolder.GetInt(568860) To memberRows.Length - 1 Step App.ManifestKeyHolder.GetInt(569044)
                ' memberRow is declared inside the loop, so each member starts with a fresh
                ' variable. The index bounds come from the array selected before the loop.
                Dim memberRow As DataRow = memberRows(memberIndex)
                ' This Try covers the type choice, the footer skip and all lookups. Unlike in the
                ' period pass, a failure in the footer test is caught per member.
                Try
                Dim isMatch As Boolean = App.ConditionalEqualityChecker.Check(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(627111), App.ManifestKeyHolder.GetInt(568864) <> 0)
                ' A member whose normalised field contains the marker string gets an empty
                ' type. Every other member gets the fixed type key at 20197, so memberType can
                ' only hold one of these two values.
                If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(79502))))), App.ManifestDataHolder.GetString2(618886)) Then
                    ' An empty type routes the member to the lookups by field 21130 in the tables
                    ' at 13055 and 12130.
                    memberType = ""
                Else
                    ' The type string at 20197 is the one the period pass uses to pick its second
                    ' type branch. Every member entry stores it in the second slot, whatever
                    ' memberType holds.
                    memberType = App.ManifestDataHolder.GetString2(20197)
                End If
                ' A member is skipped only when the footer differs from the fixed text and the
                ' member's formatted field equals the keyed constant. Unlike the period pass,
                ' there is no skip in the other case.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.AppSettings.FooterText), App.ManifestDataHolder.GetString2(12435), App.ManifestKeyHolder.GetInt(568868) <> 0) <> 0 Then
                    ' Members are tested on field 21098 here, while periods are tested on field
                    ' 19725.
                    If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21098))))) = App.ManifestKeyHolder.GetConstant(568872) Then
                        ' Continue For inside the Try leaves the member with no entry and nothing
                        ' logged.
                        Continue For
                    End If
                End If
                ' A member whose key appears in dt_taxonomy no more often than the keyed bound
                ' gets no entry at all, because this If has no Else.
                If App.RowSelector2.Select(dt_taxonomy, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(359951), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(568880) Then
                    ' Or does not short-circuit, and the checked box sends every member down
                    ' the date-only path.
                    If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(568884) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXmlNewCiForm.Chk_YrOfOp) Then
                        ' A member with an empty type is looked up by field 21130 in two
                        ' tables. An entry is added only when both lookups come back empty.
                        If App.StringComparer.CompareString(memberType, "", App.ManifestKeyHolder.GetInt(568892) <> 0) = 0 Then
                            ' Field 21130 is converted with ToText for the table at 13055 and
                            ' column 618905. An entry is possible only when this lookup finds
                            ' nothing.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618905), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                                ' The table at 12130 is searched by column 618936 with the same
                                ' value, so a member found in either table gets no entry.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618936), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                                    Dim rows37 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                    Dim values37 As Object() = New Object(App.ManifestKeyHolder.GetInt(568896) - 1) {}
                                    ' The member name is joined with the suffix at 21153,
                                    ' which marks date-context member entries. The suffix at
                                    ' 21264 marks number-context ones.
                                    values37(App.ManifestKeyHolder.GetInt(568900)) = App.StringJoiner.Concat(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21153))
                                    ' The second slot holds the fixed string at 20197, even for a
                                    ' member whose memberType is empty.
                                    values37(App.ManifestKeyHolder.GetInt(568904)) = App.ManifestDataHolder.GetString2(20197)
                                    ' The third slot stores field 21113, the value that was
                                    ' counted in dt_taxonomy to admit the member.
                                    values37(App.ManifestKeyHolder.GetInt(568908)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))
                                    ' This slot holds the member's raw field 26016, while the
                                    ' period entries store a parsed or keyed number.
                                    values37(App.ManifestKeyHolder.GetInt(568912)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(26016))
                                    ' WebCombo1 is read through
                                    ' App.FormRegistry.GenerateXmlNewCiForm here, while the label
                                    ' and period passes read this instance's WebCombo1.
                                    values37(App.ManifestKeyHolder.GetInt(568916)) = App.ComboSelection.GetSelectedValue(App.FormRegistry.GenerateXmlNewCiForm.WebCombo1)
                                    Dim newRow37 As DataRow = App.RowAdder.AddRow(rows37, values37)
                                End If
                            End If
                        ElseIf App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                            ' A typed member is looked up by field 21113 in the tables at 12130
                            ' and 19827, through the column at 19858. An entry is added only when
                            ' both lookups are empty.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                                Dim rows38 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values38 As Object() = New Object(App.ManifestKeyHolder.GetInt(568920) - 1) {}
                                ' The message is field 21130 followed by the date suffix at 21153,
                                ' with no prefix.
                                values38(App.ManifestKeyHolder.GetInt(568924)) = App.StringJoiner.Concat(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21153))
                                values38(App.ManifestKeyHolder.GetInt(568928)) = App.ManifestDataHolder.GetString2(20197)
                                values38(App.ManifestKeyHolder.GetInt(568932)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))
                                values38(App.ManifestKeyHolder.GetInt(568936)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(26016))
                                values38(App.ManifestKeyHolder.GetInt(568940)) = App.ComboSelection.GetSelectedValue(App.FormRegistry.GenerateXmlNewCiForm.WebCombo1)
                                Dim newRow38 As DataRow = App.RowAdder.AddRow(rows38, values38)
                            End If
                        End If
                    ElseIf App.StringComparer.CompareString(memberType, "", App.ManifestKeyHolder.GetInt(568944) <> 0) = 0 Then
                        ' Outside the date-only path, an untyped member gets the same two-table
                        ' date check as on that path, and then a number-context check.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618905), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618936), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                                Dim rows39 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values39 As Object() = New Object(App.ManifestKeyHolder.GetInt(568948) - 1) {}
                                values39(App.ManifestKeyHolder.GetInt(568952)) = App.StringJoiner.Concat(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21153))
                                values39(App.ManifestKeyHolder.GetInt(568956)) = App.ManifestDataHolder.GetString2(20197)
                                values39(App.ManifestKeyHolder.GetInt(568960)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))
                                values39(App.ManifestKeyHolder.GetInt(568964)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(26016))
                                values39(App.ManifestKeyHolder.GetInt(568968)) = App.ComboSelection.GetSelectedValue(App.FormRegistry.GenerateXmlNewCiForm.WebCombo1)
                                Dim newRow39 As DataRow = App.RowAdder.AddRow(rows39, values39)
                            End If
                        End If
                        ' This is the number-context lookup for a member with an empty type.
                        ' It uses the same two tables and the same name field as the date
                        ' lookup above.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618905), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat)).Length = 0 Then
                            ' Both number-context lookups must come back empty before ResultList
                            ' is consulted, so a member found in either table never reaches that
                            ' test.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618936), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat)).Length = 0 Then
                                ' Only number-context member entries consult
                                ' App.SessionState.ResultList. A member found there is never
                                ' logged for the number context, but it can still get a
                                ' date-context entry.
                                If Not App.ListContainsChecker.Contains(App.SessionState.ResultList, App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130))))) Then
                                    Dim rows40 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                    Dim values40 As Object() = New Object(App.ManifestKeyHolder.GetInt(568972) - 1) {}
                                    ' The number suffix at 21264 replaces 21153, so the same
                                    ' member can appear twice, once for each context.
                                    values40(App.ManifestKeyHolder.GetInt(568976)) = App.StringJoiner.Concat(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21264))
                                    values40(App.ManifestKeyHolder.GetInt(568980)) = App.ManifestDataHolder.GetString2(20197)
                                    values40(App.ManifestKeyHolder.GetInt(568984)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))
                                    values40(App.ManifestKeyHolder.GetInt(568988)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(26016))
                                    values40(App.ManifestKeyHolder.GetInt(568992)) = App.ComboSelection.GetSelectedValue(App.FormRegistry.GenerateXmlNewCiForm.WebCombo1)
                                    Dim newRow40 As DataRow = App.RowAdder.AddRow(rows40, values40)
                                End If
                            End If
                        End If
                    Else
                        ' For typed members outside the date-only path, the date-context entry
                        ' follows the same two-table rule as at 651.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                            ' The entry is written only when neither the table at 12130 nor the
                            ' one at 19827 matches field 21113 in the date context.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultDateFormat)).Length = 0 Then
                                Dim rows41 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                Dim values41 As Object() = New Object(App.ManifestKeyHolder.GetInt(568996) - 1) {}
                                values41(App.ManifestKeyHolder.GetInt(569000)) = App.StringJoiner.Concat(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21153))
                                values41(App.ManifestKeyHolder.GetInt(569004)) = App.ManifestDataHolder.GetString2(20197)
                                values41(App.ManifestKeyHolder.GetInt(569008)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))
                                values41(App.ManifestKeyHolder.GetInt(569012)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(26016))
                                values41(App.ManifestKeyHolder.GetInt(569016)) = App.ComboSelection.GetSelectedValue(App.FormRegistry.GenerateXmlNewCiForm.WebCombo1)
                                Dim newRow41 As DataRow = App.RowAdder.AddRow(rows41, values41)
                            End If
                        End If
                        ' The number-context check for typed members repeats the date check
                        ' with DefaultNumberFormat, and it adds the same ResultList gate.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat)).Length = 0 Then
                            ' The number-context lookups use the same tables and column as the
                            ' date ones above and differ only in DefaultNumberFormat.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.DefaultNumberFormat)).Length = 0 Then
                                ' The value checked against ResultList is field 21130 after ToKey
                                ' and Normalize. The list is compared with that form, not with the
                                ' raw field.
                                If Not App.ListContainsChecker.Contains(App.SessionState.ResultList, App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130))))) Then
                                    Dim rows42 As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.ReportPublicTable)
                                    Dim values42 As Object() = New Object(App.ManifestKeyHolder.GetInt(569020) - 1) {}
                                    values42(App.ManifestKeyHolder.GetInt(569024)) = App.StringJoiner.Concat(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21264))
                                    values42(App.ManifestKeyHolder.GetInt(569028)) = App.ManifestDataHolder.GetString2(20197)
                                    values42(App.ManifestKeyHolder.GetInt(569032)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(21113))
                                    values42(App.ManifestKeyHolder.GetInt(569036)) = App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(26016))
                                    values42(App.ManifestKeyHolder.GetInt(569040)) = App.ComboSelection.GetSelectedValue(App.FormRegistry.GenerateXmlNewCiForm.WebCombo1)
                                    Dim newRow42 As DataRow = App.RowAdder.AddRow(rows42, values42)
                                End If
                            End If
                        End If
                    End If
                End If
                Catch ex As Exception
                    ' As in the source pass, a failing member is logged and Recover is called
                    ' without a message box. Entries already added for that member stay in the
                    ' list.
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try
            Next
        Catch ex As Exception
            ' An exception outside the per-row, per-period and per-member Try blocks ends the
            ' method here. The period and member row selections and the period skip tests are such
            ' places, as is the table setup at the start.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
