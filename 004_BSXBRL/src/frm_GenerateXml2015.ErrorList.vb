Imports App

Partial Public Class frm_GenerateXml2015
    Inherits Form

    ''' <summary>
    ''' This builds the error list for the filing in four passes: form rows, total comparisons,
    ''' data rows and node rows. Every pass appends to ReportPublicTable, and nothing is removed
    ''' once added, so the same problem can appear more than once if several passes catch it.
    ''' </summary>
    Private Sub GenerateXml()
        ' The outer Try holds everything that no narrower Try covers: building the error table and
        ' its columns, the form-row Select, the row fetch in each loop, the data-row skip tests
        ' and the node-row Select. A throw from any of these lands in the final Catch, and the
        ' later passes never run. For example, a failure while reading FooterText in the data-row
        ' loop also skips the whole node-row pass.
        Try
            ' Assigning a fresh table here replaces whatever ReportPublicTable held before.
            ' Every call therefore starts with an empty error list instead of adding to the
            ' rows of an earlier run. Any code that keeps a reference to the old table will
            ' not see the new errors.
            ReportStateOne.ReportPublicTable = DataTableFactory.CreateTable()
            ' Five columns are added in a fixed order: message, category, element, severity and
            ' selection. None of the values arrays below names a column, so each value goes in by
            ' slot index alone. Reordering these calls has to be matched by the slot keys at every
            ' AddRow site, or values end up under the wrong column. Each call reads the column set
            ' again through SchemaReader.GetColumns on the same table.
            Dim messageColumn As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12515), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12530)))
            ' The category column receives several kinds of text. The form-row and total checks
            ' write the fixed 12868, 12983, 13180, 13338 and 13435 strings. Data rows write
            ' KeyConverter.ToKey of their 12557 field, and node rows write the fixed 20197 string.
            Dim categoryColumn As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12557), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12530)))
            ' The element column is filled with raw field objects as often as with strings. A form
            ' row's 12887 or 12743 field, a data row's 19982 or 20214 field and a node row's 21113
            ' field are stored as RowFieldReader returns them. The form-row table rules and the
            ' totals put fixed strings here instead.
            Dim elementColumn As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12574), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12530)))
            ' severityColumn gets its type from a different type name than the other four
            ' columns. Every values array puts an Integer into one slot, either from
            ' ManifestKeyHolder.GetInt or from DoubleConverter.ToDouble. That slot has to stay
            ' compatible with this column's type, or AddRow may fail on the first error.
            Dim severityColumn As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12589), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12600)))
            ' Every values array below assigns five slots, and the last one assigned comes from
            ' ComboSelection.GetText. Each error row therefore carries combo text alongside its
            ' message, category, element and severity.
            Dim selectionColumn As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12625), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12530)))
            ' filterValue is passed only as the middle piece of the form-row filter on the next
            ' line and is never reassigned, so that filter is the same on every call.
            Dim filterValue As String = ""
            ' Form rows come from table 12650 with no sort argument, so they are visited, and
            ' their errors added, in the order RowSelector2.Select returns them. This call sits
            ' outside the per-row Try. A missing table or a bad filter reaches the outer Catch
            ' before any error row is added, and the total, data and node passes are skipped as
            ' well.
            Dim formRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12650)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12669), filterValue, ManifestDataHolder.GetString2(12688)))

            ' Each form row is checked inside its own Try. A row that throws is logged, and
            ' the loop carries on with the next row. The error rows added before the
            ' failure stay in ReportPublicTable.
            For formIndex As Integer = ManifestKeyHolder.GetInt(580960) To formRows.Length - 1 Step ManifestKeyHolder.GetInt(581356)
                ' formRow is fetched before the per-row Try opens, so a bad index here goes to the
                ' outer Catch instead of being logged per row. The upper bound formRows.Length - 1
                ' is inclusive: with four form rows the last index visited is 3, and with none the
                ' body never runs. Start and step come from ManifestKeyHolder.
                Dim formRow As DataRow = formRows(formIndex)
                ' Each form row takes exactly one of two paths. A non-empty 12691 field leads to
                ' the range check on the row's 12743 key in table 12130. An empty one leads to the
                ' code dispatch, which runs only when that same key has at least one match in
                ' table 12130. A row with an empty 12691 field and no match adds nothing.
                Try
                ' The field is cleaned and turned into a string before it is compared with the
                ' empty string, so a missing value and an empty value both send the row to the
                ' ElseIf.
                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12691))))), "", ManifestKeyHolder.GetInt(580964) <> 0) <> 0 Then
                    ' The same Select runs twice, once here and once on the next line. A form
                    ' row is flagged only when the match count is above the first bound and at
                    ' or below the second. Changing the filter in one place and not in the
                    ' other breaks that range check.
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12743)))), ManifestDataHolder.GetString2(12766))).Length > ManifestKeyHolder.GetInt(580968) Then
                        ' When the count falls outside the range, this form row adds nothing. The
                        ' code dispatch in the ElseIf is not tried, because the outer If has
                        ' already chosen this path on the 12691 field.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12743)))), ManifestDataHolder.GetString2(12766))).Length <= ManifestKeyHolder.GetInt(580972) Then
                            ' elementCode is the column-12743 key with a fixed number of
                            ' leading characters dropped. The next line then cuts it at the
                            ' first position of the 12799 marker. If the key is shorter than
                            ' the offset, or the marker is missing, Substring or Cut may
                            ' throw. That exception skips the rest of this form row through
                            ' the per-row Catch.
                            Dim elementCode As String = StringSlicer.Substring(KeyConverter.ToKey(RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12743))), ManifestKeyHolder.GetInt(580976))
                            ' IndexOf searches the already shortened string, so the position it
                            ' returns is counted from the cut made on the previous line, not from
                            ' the start of the 12743 key. On this path elementCode appears only
                            ' inside the message text. It is never compared with the fixed codes
                            ' of the dispatch below.
                            elementCode = SubstringExtractor.Cut(elementCode, ManifestKeyHolder.GetInt(580980), IndexFinder.IndexOf(elementCode, ManifestDataHolder.GetString2(12799)))
                            ' errorRows is read again from ReportStateOne.ReportPublicTable at
                            ' every error site rather than held once. Each site writes into
                            ' whatever table that property refers to at that moment. Within this
                            ' call that is the table assigned at the top, unless other code
                            ' replaces it.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            ' In Visual Basic, New Object(n - 1) declares an upper bound of n - 1,
                            ' so the array holds n slots. For example, an n of 5 gives slots 0 to
                            ' 4, one for each of the five columns added above.
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(580984) - 1) {}
                            ' The message slot is built with FilterBuilder3.BuildFilter, the same
                            ' helper that builds query filters, and it places elementCode between
                            ' the 12804 and 12841 pieces. Every form-row error uses this shape, so
                            ' two errors from different form rows with the same derived code carry
                            ' identical messages.
                            values(ManifestKeyHolder.GetInt(580988)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            ' Category 12868 is shared by the range check, by the 13468, 13912,
                            ' 14670, 14705 and 15786 codes, and by every total comparison.
                            ' Grouping by category alone therefore does not separate form-row
                            ' errors from total errors.
                            values(ManifestKeyHolder.GetInt(580992)) = ManifestDataHolder.GetString2(12868)
                            ' The element slot takes the 12887 field exactly as RowFieldReader
                            ' returns it, without the Clean or ToStr steps that the tests apply.
                            ' The list shows the field as stored, not as converted for the
                            ' lookups.
                            values(ManifestKeyHolder.GetInt(580996)) = RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12887))
                            ' Severity here is a fixed keyed Integer and is not read from the form
                            ' row, so all range-check errors share one severity whatever the row
                            ' holds.
                            values(ManifestKeyHolder.GetInt(581000)) = ManifestKeyHolder.GetInt(581004)
                            ' The combo text is captured as each error is added, not once at
                            ' the start. If the selection changes while the checks are
                            ' running, later rows can record a different value.
                            values(ManifestKeyHolder.GetInt(581008)) = ComboSelection.GetText(WebCombo1)
                            ' Each AddRow writes straight into ReportPublicTable. Rows added
                            ' here are not rolled back if a later step throws.
                            RowAdder.AddRow(errorRows, values)
                        End If
                    End If
                ElseIf RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12743)))), ManifestDataHolder.GetString2(12766))).Length <> 0 Then
                    ' This path slices the 12743 key with its own offset and cut keys, read
                    ' separately from those on the range path. The two derivations give the same
                    ' code only while ManifestKeyHolder returns equal numbers for both pairs. A
                    ' short key or a missing 12799 marker fails the row here, before any code is
                    ' compared.
                    Dim elementCode As String = StringSlicer.Substring(KeyConverter.ToKey(RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12743))), ManifestKeyHolder.GetInt(581012))
                    ' The derived code is compared with ten fixed codes in turn. A code that
                    ' matches none of them adds nothing, even though the key was found in table
                    ' 12130.
                    elementCode = SubstringExtractor.Cut(elementCode, ManifestKeyHolder.GetInt(581016), IndexFinder.IndexOf(elementCode, ManifestDataHolder.GetString2(12799)))
                    ' Each ElseIf compares elementCode against one fixed code. The order
                    ' matters only if two codes could compare equal under the same comparison
                    ' flag, because only the first matching branch runs.
                    If App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(12913), ManifestKeyHolder.GetInt(581020) <> 0) = 0 Then
                        ' The rule for this code needs no filter: table 12940 must contain at
                        ' least one row. An empty table adds a single error, whatever the
                        ' other rows hold.
                        If RowCounter.Count(RowCollectionProvider.GetRows(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12940)))) = 0 Then
                            ' The 12940 rule reads the form row only for the message and the
                            ' element. Every form row whose code matches 12913 repeats the same
                            ' count, and while the table is empty each one adds another error. Two
                            ' matching form rows give two errors that differ only in their element
                            ' slot.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            ' Every error site sizes its array from its own ManifestKeyHolder key
                            ' instead of a shared constant. Each of those keys must stay above the
                            ' highest slot key used at that site, or the first out-of-range
                            ' assignment throws IndexOutOfRangeException and fails the whole form
                            ' row.
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581024) - 1) {}
                            values(ManifestKeyHolder.GetInt(581028)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            ' This check differs from the others in two ways. Its category
                            ' comes from 12983 instead of 12868, and its element slot holds
                            ' the raw 12743 value, not the 12887 field. Anything that groups
                            ' or filters errors by category or element must allow for this.
                            values(ManifestKeyHolder.GetInt(581032)) = ManifestDataHolder.GetString2(12983)
                            values(ManifestKeyHolder.GetInt(581036)) = RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12743))
                            values(ManifestKeyHolder.GetInt(581040)) = ManifestKeyHolder.GetInt(581044)
                            values(ManifestKeyHolder.GetInt(581048)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(13008), ManifestKeyHolder.GetInt(581052) <> 0) = 0 Then
                        ' This rule needs at least one row in table 13055 that matches the
                        ' fixed 13095 value, converted with SessionState.ToStr. The error row
                        ' records that same fixed value as its element, not a field of the
                        ' form row.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13074), SessionState.ToStr(ManifestDataHolder.GetString2(13095)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' The 13074 filter is built from a fixed value and the 12688 trailing
                            ' piece, the same piece the form-row Select uses. The query never
                            ' depends on the form row, so it returns the same count for every form
                            ' row whose code matches 13008.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581056) - 1) {}
                            values(ManifestKeyHolder.GetInt(581060)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            ' 13180 is also one of the category names the data-row pass compares
                            ' against, so these form-row errors can share category text with
                            ' data-row errors of that category.
                            values(ManifestKeyHolder.GetInt(581064)) = ManifestDataHolder.GetString2(13180)
                            values(ManifestKeyHolder.GetInt(581068)) = ManifestDataHolder.GetString2(13095)
                            values(ManifestKeyHolder.GetInt(581072)) = ManifestKeyHolder.GetInt(581076)
                            values(ManifestKeyHolder.GetInt(581080)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(13191), ManifestKeyHolder.GetInt(581084) <> 0) = 0 Then
                        ' This check uses the same table and filter shape as the branch above
                        ' but tests the fixed 13230 value. Its error row still writes 13095
                        ' into the element slot, so the two codes show the same element text
                        ' in the list.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13074), SessionState.ToStr(ManifestDataHolder.GetString2(13230)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' Only the queried value differs from the 13008 branch. Because
                            ' category and element are the same, the errors of the two codes can
                            ' be told apart only by the message, which carries elementCode.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581088) - 1) {}
                            values(ManifestKeyHolder.GetInt(581092)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            values(ManifestKeyHolder.GetInt(581096)) = ManifestDataHolder.GetString2(13180)
                            values(ManifestKeyHolder.GetInt(581100)) = ManifestDataHolder.GetString2(13095)
                            values(ManifestKeyHolder.GetInt(581104)) = ManifestKeyHolder.GetInt(581108)
                            values(ManifestKeyHolder.GetInt(581112)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(13307), ManifestKeyHolder.GetInt(581116) <> 0) = 0 Then
                        ' This is a table-level rule: table 13338 must not be empty. The error
                        ' row reuses that table's name string as its category and puts the
                        ' fixed 4552 string in the element slot.
                        If RowCounter.Count(RowCollectionProvider.GetRows(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13338)))) = 0 Then
                            ' For the 13338 rule the element slot gets the fixed 4552 string, so
                            ' no field of the form row appears in this error apart from the code
                            ' inside the message.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581120) - 1) {}
                            values(ManifestKeyHolder.GetInt(581124)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            values(ManifestKeyHolder.GetInt(581128)) = ManifestDataHolder.GetString2(13338)
                            values(ManifestKeyHolder.GetInt(581132)) = ManifestDataHolder.GetString2(4552)
                            values(ManifestKeyHolder.GetInt(581136)) = ManifestKeyHolder.GetInt(581140)
                            values(ManifestKeyHolder.GetInt(581144)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(13367), ManifestKeyHolder.GetInt(581148) <> 0) = 0 Then
                        ' This is the same kind of table-level rule for table 13402. It uses
                        ' its own category, 13435, and the same 4552 element text as the rule
                        ' above.
                        If RowCounter.Count(RowCollectionProvider.GetRows(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13402)))) = 0 Then
                            ' Table 13402 is counted again for each form row whose code matches
                            ' 13367. While it stays empty, every such row adds another copy of
                            ' this error.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581152) - 1) {}
                            values(ManifestKeyHolder.GetInt(581156)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            values(ManifestKeyHolder.GetInt(581160)) = ManifestDataHolder.GetString2(13435)
                            values(ManifestKeyHolder.GetInt(581164)) = ManifestDataHolder.GetString2(4552)
                            values(ManifestKeyHolder.GetInt(581168)) = ManifestKeyHolder.GetInt(581172)
                            values(ManifestKeyHolder.GetInt(581176)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(13468), ManifestKeyHolder.GetInt(581180) <> 0) = 0 Then
                        ' This filter converts its fixed value with SessionState.ToText,
                        ' whereas the form-row checks above use SessionState.ToStr. Swapping
                        ' one for the other can change which rows in table 12130 match.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToText(ManifestDataHolder.GetString2(13548)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' This branch and the four after it fill category and element exactly
                            ' as the range path does, with 12868 and the raw 12887 field. In the
                            ' list, their errors differ from range errors only by message and
                            ' severity.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581184) - 1) {}
                            values(ManifestKeyHolder.GetInt(581188)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            values(ManifestKeyHolder.GetInt(581192)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581196)) = RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12887))
                            values(ManifestKeyHolder.GetInt(581200)) = ManifestKeyHolder.GetInt(581204)
                            values(ManifestKeyHolder.GetInt(581208)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(13912), ManifestKeyHolder.GetInt(581212) <> 0) = 0 Then
                        ' The codes 13912 and 14670 share the same condition: no row in table
                        ' 12130 for the 13935 value under the 14665 filter suffix. Either code
                        ' produces an identical error shape, apart from the message text built
                        ' from elementCode.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToText(ManifestDataHolder.GetString2(13935)), ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            ' Suffix 14665 replaces the 12688 suffix used by the 13468 branch,
                            ' while the 13509 column and the ToText conversion stay the same. A
                            ' change to either suffix affects only its own codes.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581216) - 1) {}
                            values(ManifestKeyHolder.GetInt(581220)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            values(ManifestKeyHolder.GetInt(581224)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581228)) = RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12887))
                            values(ManifestKeyHolder.GetInt(581232)) = ManifestKeyHolder.GetInt(581236)
                            values(ManifestKeyHolder.GetInt(581240)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(14670), ManifestKeyHolder.GetInt(581244) <> 0) = 0 Then
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToText(ManifestDataHolder.GetString2(13935)), ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581248) - 1) {}
                            values(ManifestKeyHolder.GetInt(581252)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            values(ManifestKeyHolder.GetInt(581256)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581260)) = RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12887))
                            values(ManifestKeyHolder.GetInt(581264)) = ManifestKeyHolder.GetInt(581268)
                            values(ManifestKeyHolder.GetInt(581272)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(14705), ManifestKeyHolder.GetInt(581276) <> 0) = 0 Then
                        ' The two Select counts are joined with And, not AndAlso, so both
                        ' queries always run. The error is added only when both counts equal
                        ' their bounds at the same time. The 14705 and 15786 codes use exactly
                        ' this same pair of tests.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToText(ManifestDataHolder.GetString2(14766)), ManifestDataHolder.GetString2(12688))).Length = ManifestKeyHolder.GetInt(581280) And RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToText(ManifestDataHolder.GetString2(15286)), ManifestDataHolder.GetString2(12688))).Length = ManifestKeyHolder.GetInt(581284) Then
                            ' Because And evaluates both Selects, an exception from the 15286
                            ' query fails this form row even when the 14766 count has already
                            ' ruled the error out.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581288) - 1) {}
                            values(ManifestKeyHolder.GetInt(581292)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            values(ManifestKeyHolder.GetInt(581296)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581300)) = RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12887))
                            values(ManifestKeyHolder.GetInt(581304)) = ManifestKeyHolder.GetInt(581308)
                            values(ManifestKeyHolder.GetInt(581312)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementCode, ManifestDataHolder.GetString2(15786), ManifestKeyHolder.GetInt(581316) <> 0) = 0 Then
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToText(ManifestDataHolder.GetString2(14766)), ManifestDataHolder.GetString2(12688))).Length = ManifestKeyHolder.GetInt(581320) And RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToText(ManifestDataHolder.GetString2(15286)), ManifestDataHolder.GetString2(12688))).Length = ManifestKeyHolder.GetInt(581324) Then
                            ' The 15786 branch reads its bounds through its own ManifestKeyHolder
                            ' keys. It agrees with the 14705 branch only while those keys return
                            ' the same numbers as the 14705 ones.
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581328) - 1) {}
                            values(ManifestKeyHolder.GetInt(581332)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), elementCode, ManifestDataHolder.GetString2(12841))
                            values(ManifestKeyHolder.GetInt(581336)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581340)) = RowFieldReader.GetColumnValue(formRow, ManifestDataHolder.GetString2(12887))
                            values(ManifestKeyHolder.GetInt(581344)) = ManifestKeyHolder.GetInt(581348)
                            values(ManifestKeyHolder.GetInt(581352)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    End If
                End If
                Catch ex As Exception
                    ' A failure before RowAdder.AddRow drops only the values array being built. As
                    ' in every Catch of this method, LogException runs before
                    ' ErrorHandler.Recover, and the loop then moves on to the next form row.
                    ErrorLogger.LogException(ex)
                    ErrorHandler.Recover()
                End Try
            Next

            ' Each total comparison has its own inner Try. A failure in one key pair, for
            ' example in SumMatchingValues, skips only that pair. The outer Try on this line
            ' catches what falls outside them, such as reading AppSettings.RowCount. After
            ' that Catch, the data-row and node-row checks still run.
            Try
                ' The first pair uses fixed keys only and does not look at HeaderText or RowCount.
                ' It runs on every call that gets this far, before the blocks that depend on
                ' RowCount.
                Try
                    Dim firstKey As String = ManifestDataHolder.GetString2(15837)
                    Dim secondKey As String = ManifestDataHolder.GetString2(16421)
                    ' Each key is summed twice, once with AppSettings.DefaultDateFormat and
                    ' once with DefaultNumberFormat. The first key's two sums must match the
                    ' second key's two sums, pair by pair.
                    Dim firstDateTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultDateFormat)
                    Dim firstNumberTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultNumberFormat)
                    Dim comparison As Integer = App.StringComparer.CompareString(firstDateTotal, ManifestDataHolder.GetString2(632811), ManifestKeyHolder.GetInt(581360) <> 0)
                    ' All four SumMatchingValues calls for the pair finish before either
                    ' comparison. An exception from any one of them abandons the pair without
                    ' adding an error, even if the totals already computed disagree.
                    Dim secondDateTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultDateFormat)
                    Dim secondNumberTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultNumberFormat)
                    ' The totals are compared as the strings that SumMatchingValues returns,
                    ' not as numbers, so both sides must come back in the same text form to
                    ' count as equal. The two comparisons are joined with Or rather than
                    ' OrElse, so both are always evaluated. A mismatch in either pair, or in
                    ' both, adds exactly one error row.
                    If App.StringComparer.CompareString(firstDateTotal, secondDateTotal, ManifestKeyHolder.GetInt(581364) <> 0) <> ManifestKeyHolder.GetInt(581368) Or App.StringComparer.CompareString(firstNumberTotal, secondNumberTotal, ManifestKeyHolder.GetInt(581372) <> 0) <> ManifestKeyHolder.GetInt(581376) Then
                        ' Each side counts as matching only when CompareString returns the keyed
                        ' value for that side, and any other result reaches this row. For example,
                        ' totals returned as the strings 10 and 10.0 name the same amount but are
                        ' different text, so they do not compare equal as strings.
                        Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                        Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581380) - 1) {}
                        ' The message is a fixed string, and neither total is written into the
                        ' error row. The list shows that this pair disagreed, but not the amounts
                        ' or which of the two formats differed.
                        values(ManifestKeyHolder.GetInt(581384)) = ManifestDataHolder.GetString2(16641)
                        values(ManifestKeyHolder.GetInt(581388)) = ManifestDataHolder.GetString2(12868)
                        ' This error records secondKey's string (16421) as its element. The
                        ' three comparisons below record their firstKey instead, so the
                        ' element column is not consistent across total errors.
                        values(ManifestKeyHolder.GetInt(581392)) = ManifestDataHolder.GetString2(16421)
                        values(ManifestKeyHolder.GetInt(581396)) = ManifestKeyHolder.GetInt(581400)
                        values(ManifestKeyHolder.GetInt(581404)) = ComboSelection.GetText(WebCombo1)
                        RowAdder.AddRow(errorRows, values)
                    End If
                Catch ex As Exception
                    ' Only this key pair is abandoned. The RowCount block below still runs
                    ' because it lies outside this inner Try.
                    ErrorLogger.LogException(ex)
                    ErrorHandler.Recover()
                End Try

                ' Both branches of this If run the same three comparisons, with the same keys,
                ' the same HeaderText switch and the same error rows. AppSettings.RowCount
                ' therefore has no effect on the result today. A change made to one branch has
                ' to be copied into the other, or the two will start to behave differently
                ' depending on RowCount.
                If AppSettings.RowCount = ManifestKeyHolder.GetInt(581408) Then
                    Try
                        Dim firstKey As String = ManifestDataHolder.GetString2(16827)
                        ' secondKey starts empty, but both paths of the header If assign it, so
                        ' SumMatchingValues never receives the empty initial value.
                        Dim secondKey As String = ""
                        ' The second key depends on the normalized HeaderText. When it equals
                        ' the 616514 value, one key is compared; for any other header,
                        ' including an empty one, the alternate key is used. The same switch
                        ' is repeated in each of the six comparison blocks, and all six must
                        ' stay in step.
                        If App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.HeaderText)), ManifestDataHolder.GetString2(616514), ManifestKeyHolder.GetInt(581412) <> 0) = 0 Then
                            ' The alternate keys come in fixed pairs per block: 616527 or 616841
                            ' here, 617159 or 617473 in the second block, and 617791 or 618105 in
                            ' the third. The Else branch of the RowCount test uses the same pairs
                            ' in the same order.
                            secondKey = ManifestDataHolder.GetString2(616527)
                        Else
                            secondKey = ManifestDataHolder.GetString2(616841)
                        End If
                        ' Only secondKey depends on the header. firstKey, the message and the
                        ' element stay the same either way, so an error from this block does not
                        ' record which alternate key was summed.
                        Dim firstDateTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultDateFormat)
                        Dim firstNumberTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultNumberFormat)
                        Dim secondDateTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultDateFormat)
                        Dim secondNumberTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultNumberFormat)
                        If App.StringComparer.CompareString(firstDateTotal, secondDateTotal, ManifestKeyHolder.GetInt(581416) <> 0) <> ManifestKeyHolder.GetInt(581420) Or App.StringComparer.CompareString(firstNumberTotal, secondNumberTotal, ManifestKeyHolder.GetInt(581424) <> 0) <> ManifestKeyHolder.GetInt(581428) Then
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581432) - 1) {}
                            ' Message 17541 belongs to the 16827 key pair and is used for it in
                            ' both RowCount branches. Each block pairs one message with one first
                            ' key.
                            values(ManifestKeyHolder.GetInt(581436)) = ManifestDataHolder.GetString2(17541)
                            values(ManifestKeyHolder.GetInt(581440)) = ManifestDataHolder.GetString2(12868)
                            ' The element slot holds firstKey's string, so the user is pointed
                            ' at the first total even when the mismatch comes from the
                            ' alternate second key.
                            values(ManifestKeyHolder.GetInt(581444)) = ManifestDataHolder.GetString2(16827)
                            values(ManifestKeyHolder.GetInt(581448)) = ManifestKeyHolder.GetInt(581452)
                            values(ManifestKeyHolder.GetInt(581456)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    Catch ex As Exception
                        ' Only this key pair is abandoned. The next comparison block runs as
                        ' usual.
                        ErrorLogger.LogException(ex)
                        ErrorHandler.Recover()
                    End Try
                    Try
                        ' The second block repeats the first with first key 17883, alternate keys
                        ' 617159 and 617473, and message 18283. Its element slot records 17883.
                        Dim firstKey As String = ManifestDataHolder.GetString2(17883)
                        Dim secondKey As String = ""
                        If App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.HeaderText)), ManifestDataHolder.GetString2(616514), ManifestKeyHolder.GetInt(581460) <> 0) = 0 Then
                            secondKey = ManifestDataHolder.GetString2(617159)
                        Else
                            secondKey = ManifestDataHolder.GetString2(617473)
                        End If
                        Dim firstDateTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultDateFormat)
                        Dim firstNumberTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultNumberFormat)
                        Dim secondDateTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultDateFormat)
                        Dim secondNumberTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultNumberFormat)
                        If App.StringComparer.CompareString(firstDateTotal, secondDateTotal, ManifestKeyHolder.GetInt(581464) <> 0) <> ManifestKeyHolder.GetInt(581468) Or App.StringComparer.CompareString(firstNumberTotal, secondNumberTotal, ManifestKeyHolder.GetInt(581472) <> 0) <> ManifestKeyHolder.GetInt(581476) Then
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581480) - 1) {}
                            values(ManifestKeyHolder.GetInt(581484)) = ManifestDataHolder.GetString2(18283)
                            values(ManifestKeyHolder.GetInt(581488)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581492)) = ManifestDataHolder.GetString2(17883)
                            values(ManifestKeyHolder.GetInt(581496)) = ManifestKeyHolder.GetInt(581500)
                            values(ManifestKeyHolder.GetInt(581504)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    Catch ex As Exception
                        ErrorLogger.LogException(ex)
                        ErrorHandler.Recover()
                    End Try
                    Try
                        ' The third block uses first key 18625, alternate keys 617791 and 618105,
                        ' and message 19339. Its error row records 18625 as the element.
                        Dim firstKey As String = ManifestDataHolder.GetString2(18625)
                        Dim secondKey As String = ""
                        If App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.HeaderText)), ManifestDataHolder.GetString2(616514), ManifestKeyHolder.GetInt(581508) <> 0) = 0 Then
                            secondKey = ManifestDataHolder.GetString2(617791)
                        Else
                            secondKey = ManifestDataHolder.GetString2(618105)
                        End If
                        Dim firstDateTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultDateFormat)
                        Dim firstNumberTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultNumberFormat)
                        Dim secondDateTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultDateFormat)
                        Dim secondNumberTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultNumberFormat)
                        If App.StringComparer.CompareString(firstDateTotal, secondDateTotal, ManifestKeyHolder.GetInt(581512) <> 0) <> ManifestKeyHolder.GetInt(581516) Or App.StringComparer.CompareString(firstNumberTotal, secondNumberTotal, ManifestKeyHolder.GetInt(581520) <> 0) <> ManifestKeyHolder.GetInt(581524) Then
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581528) - 1) {}
                            values(ManifestKeyHolder.GetInt(581532)) = ManifestDataHolder.GetString2(19339)
                            values(ManifestKeyHolder.GetInt(581536)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581540)) = ManifestDataHolder.GetString2(18625)
                            values(ManifestKeyHolder.GetInt(581544)) = ManifestKeyHolder.GetInt(581548)
                            values(ManifestKeyHolder.GetInt(581552)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    Catch ex As Exception
                        ErrorLogger.LogException(ex)
                        ErrorHandler.Recover()
                    End Try
                Else
                    ' The comparison flags, bounds and slot positions in this branch are read from
                    ' different ManifestKeyHolder keys than those in the matching blocks above.
                    ' The two RowCount branches stay alike only while both sets of keys return the
                    ' same numbers.
                    Try
                        Dim firstKey As String = ManifestDataHolder.GetString2(16827)
                        Dim secondKey As String = ""
                        If App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.HeaderText)), ManifestDataHolder.GetString2(616514), ManifestKeyHolder.GetInt(581556) <> 0) = 0 Then
                            secondKey = ManifestDataHolder.GetString2(616527)
                        Else
                            secondKey = ManifestDataHolder.GetString2(616841)
                        End If
                        Dim firstDateTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultDateFormat)
                        Dim firstNumberTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultNumberFormat)
                        Dim secondDateTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultDateFormat)
                        Dim secondNumberTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultNumberFormat)
                        If App.StringComparer.CompareString(firstDateTotal, secondDateTotal, ManifestKeyHolder.GetInt(581568) <> 0) <> ManifestKeyHolder.GetInt(581572) Or App.StringComparer.CompareString(firstNumberTotal, secondNumberTotal, ManifestKeyHolder.GetInt(581576) <> 0) <> ManifestKeyHolder.GetInt(581580) Then
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581584) - 1) {}
                            values(ManifestKeyHolder.GetInt(581588)) = ManifestDataHolder.GetString2(17541)
                            values(ManifestKeyHolder.GetInt(581592)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581596)) = ManifestDataHolder.GetString2(16827)
                            values(ManifestKeyHolder.GetInt(581600)) = ManifestKeyHolder.GetInt(581604)
                            values(ManifestKeyHolder.GetInt(581608)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    Catch ex As Exception
                        ErrorLogger.LogException(ex)
                        ErrorHandler.Recover()
                    End Try
                    Try
                        Dim firstKey As String = ManifestDataHolder.GetString2(17883)
                        Dim secondKey As String = ""
                        If App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.HeaderText)), ManifestDataHolder.GetString2(616514), ManifestKeyHolder.GetInt(581612) <> 0) = 0 Then
                            secondKey = ManifestDataHolder.GetString2(617159)
                        Else
                            secondKey = ManifestDataHolder.GetString2(617473)
                        End If
                        Dim firstDateTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultDateFormat)
                        Dim firstNumberTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultNumberFormat)
                        Dim secondDateTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultDateFormat)
                        Dim secondNumberTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultNumberFormat)
                        If App.StringComparer.CompareString(firstDateTotal, secondDateTotal, ManifestKeyHolder.GetInt(581616) <> 0) <> ManifestKeyHolder.GetInt(581620) Or App.StringComparer.CompareString(firstNumberTotal, secondNumberTotal, ManifestKeyHolder.GetInt(581624) <> 0) <> ManifestKeyHolder.GetInt(581628) Then
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581632) - 1) {}
                            values(ManifestKeyHolder.GetInt(581636)) = ManifestDataHolder.GetString2(18283)
                            values(ManifestKeyHolder.GetInt(581640)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581644)) = ManifestDataHolder.GetString2(17883)
                            values(ManifestKeyHolder.GetInt(581648)) = ManifestKeyHolder.GetInt(581652)
                            values(ManifestKeyHolder.GetInt(581656)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    Catch ex As Exception
                        ErrorLogger.LogException(ex)
                        ErrorHandler.Recover()
                    End Try
                    Try
                        Dim firstKey As String = ManifestDataHolder.GetString2(18625)
                        Dim secondKey As String = ""
                        If App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.HeaderText)), ManifestDataHolder.GetString2(616514), ManifestKeyHolder.GetInt(581660) <> 0) = 0 Then
                            secondKey = ManifestDataHolder.GetString2(617791)
                        Else
                            secondKey = ManifestDataHolder.GetString2(618105)
                        End If
                        Dim firstDateTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultDateFormat)
                        Dim firstNumberTotal As String = SumMatchingValues(firstKey, AppSettings.DefaultNumberFormat)
                        Dim secondDateTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultDateFormat)
                        Dim secondNumberTotal As String = SumMatchingValues(secondKey, AppSettings.DefaultNumberFormat)
                        If App.StringComparer.CompareString(firstDateTotal, secondDateTotal, ManifestKeyHolder.GetInt(581664) <> 0) <> ManifestKeyHolder.GetInt(581668) Or App.StringComparer.CompareString(firstNumberTotal, secondNumberTotal, ManifestKeyHolder.GetInt(581672) <> 0) <> ManifestKeyHolder.GetInt(581676) Then
                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581680) - 1) {}
                            values(ManifestKeyHolder.GetInt(581684)) = ManifestDataHolder.GetString2(19339)
                            values(ManifestKeyHolder.GetInt(581688)) = ManifestDataHolder.GetString2(12868)
                            values(ManifestKeyHolder.GetInt(581692)) = ManifestDataHolder.GetString2(18625)
                            values(ManifestKeyHolder.GetInt(581696)) = ManifestKeyHolder.GetInt(581700)
                            values(ManifestKeyHolder.GetInt(581704)) = ComboSelection.GetText(WebCombo1)
                            RowAdder.AddRow(errorRows, values)
                        End If
                    Catch ex As Exception
                        ErrorLogger.LogException(ex)
                        ErrorHandler.Recover()
                    End Try
                End If
            Catch ex As Exception
                ErrorLogger.LogException(ex)
                ErrorHandler.Recover()
            End Try

            ' Data rows come from table 19681 with no filter, sorted by 19700. Error rows are
            ' therefore added in that sort order, not in the table's stored order.
            Dim dataRows As DataRow() = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19681)), "", ManifestDataHolder.GetString2(19700))
            ' The upper bound dataRows.Length - 1 is inclusive, so with six data rows the last
            ' index visited is 5. Start and step come from their own ManifestKeyHolder keys, as in
            ' the other two loops.
            For rowIndex As Integer = ManifestKeyHolder.GetInt(581708) To dataRows.Length - 1 Step ManifestKeyHolder.GetInt(582328)
                ' The row fetch and the skip tests that follow sit before the per-row Try. An
                ' exception while reading FooterText or the 19725 field is not logged per row; it
                ' ends this loop and the node-row pass through the outer Catch.
                Dim dataRow As DataRow = dataRows(rowIndex)
                ' When the normalized FooterText differs from 12435, rows whose 19725 field
                ' formats to one constant are skipped. Otherwise rows matching a different
                ' constant are skipped. The constants come from ManifestKeyHolder.GetConstant,
                ' and each side of the footer test has its own.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(AppSettings.FooterText), ManifestDataHolder.GetString2(12435), ManifestKeyHolder.GetInt(581712) <> 0) <> 0 Then
                    ' The formatted 19725 value is compared with = against a GetConstant value. A
                    ' row is skipped only when NumberConverter.Format produces exactly that
                    ' constant, and any other result lets the row through.
                    If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19725))))) = ManifestKeyHolder.GetConstant(581716) Then
                        ' A skipped row runs none of its checks, so it adds no error in any
                        ' category, whether its 19758 field is empty or not.
                        Continue For
                    End If
                ElseIf NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19725))))) = ManifestKeyHolder.GetConstant(581724) Then
                    Continue For
                End If

                ' Each data row is checked inside its own Try. A row that throws is logged,
                ' and the loop carries on with the next row, so one bad row costs only its own
                ' checks. Error rows added for that row before the exception are kept.
                Try
                    ' Rows with a non-empty 19758 field are checked by category, 19789, 20197
                    ' or 13180, through a two-step lookup. Rows with an empty field fall to
                    ' the dt_taxonomy test at the ElseIf further down. A non-empty row whose
                    ' category matches none of the three adds nothing.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))))), "", ManifestKeyHolder.GetInt(581732) <> 0) <> 0 Then
                        ' The row's 12557 value passes through Clean, AsString and Normalize,
                        ' while the fixed 19789 name passes through NormalizeKey. The branch runs
                        ' only if both end as the same text, so a change to either normalizer can
                        ' send every row of this category to the no-match case. Categories are
                        ' tried in the order 19789, 20197, 13180, and the first match wins.
                        If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(19789)), ManifestKeyHolder.GetInt(581736) <> 0) = 0 Then
                            ' The test is Or, not OrElse, so field 19812 is always read and
                            ' passed through NumberConverter.Format, even when
                            ' YearOfOperationCheckBox is checked. When the test holds, only
                            ' the DefaultDateFormat lookup runs. Otherwise the Else part
                            ' checks DefaultDateFormat and DefaultNumberFormat separately and
                            ' can add up to two rows for one data row.
                            If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(581740) Or CheckBoxStateReader.IsChecked(FormRegistry.GenerateXml2015Form.YearOfOperationCheckBox) Then
                                ' The first step looks in table 19827 for the row's 19889
                                ' value. Only when that succeeds, and the matched row's 19943
                                ' flag equals 19952, is presence in table 12130 required. If
                                ' there is no match or the flag differs, the row is never
                                ' flagged.
                                Dim matchRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19889))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                ' AndAlso stops the indexer from running on an empty result.
                                ' Only the one matched row chosen by the fixed index is
                                ' inspected, whatever the other matches hold.
                                If matchRows.Length <> 0 AndAlso App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(matchRows(ManifestKeyHolder.GetInt(581748)), ManifestDataHolder.GetString2(19943)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(581752) <> 0) = 0 Then
                                    ' matchRows is reused, so after this line it holds the 12130
                                    ' result and no longer the 19827 rows. The second step keys on
                                    ' the row's 19982 value rather than the 19889 value used in
                                    ' the first, so the two steps test different fields of the
                                    ' same data row. FilterBuilder2.Build takes the format setting
                                    ' as its fourth argument, which lets the same filter shape
                                    ' check the DefaultDateFormat and DefaultNumberFormat entries
                                    ' separately.
                                    matchRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19961), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                    ' Any non-empty result counts as present, whatever the matched
                                    ' 12130 rows hold. Only a count of zero adds an error.
                                    If matchRows.Length = 0 Then
                                        Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                        Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581756) - 1) {}
                                        ' The message reads as follows: the 19999 prefix, the
                                        ' row's 19758 value, the 20006 separator, the row's
                                        ' 19982 value, and the 20041 suffix. The
                                        ' DefaultNumberFormat checks use suffix 20128 or 20313
                                        ' instead, so the user can tell the two passes apart.
                                        values(ManifestKeyHolder.GetInt(581760)) = StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(19999), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))), ManifestDataHolder.GetString2(20006)), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20041))
                                        ' The category slot stores KeyConverter.ToKey of the 12557
                                        ' field, not the normalized text the branch test compared.
                                        ' Two rows that both matched 19789 can therefore show
                                        ' different category text.
                                        values(ManifestKeyHolder.GetInt(581764)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                        ' The element slot holds the 19982 value that the second
                                        ' step looked for. The list points at the missing entry,
                                        ' not at the 19889 value used in the first step.
                                        values(ManifestKeyHolder.GetInt(581768)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                        ' Severity in this group is read per row from field
                                        ' 20106 through DoubleConverter.ToDouble. The form-row
                                        ' and total checks use fixed values instead. A 20106
                                        ' value that does not parse fails this row in the
                                        ' per-row Catch.
                                        values(ManifestKeyHolder.GetInt(581772)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                        values(ManifestKeyHolder.GetInt(581776)) = ComboSelection.GetText(WebCombo1)
                                        RowAdder.AddRow(errorRows, values)
                                    End If
                                End If
                            Else
                                ' When neither the 19812 constant nor the checkbox applies,
                                ' the DefaultDateFormat lookup runs first. The
                                ' DefaultNumberFormat lookup follows, whatever the first
                                ' result was, so a row can produce two errors.
                                Dim firstRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19889)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                ' Here the existence test and the flag test are nested Ifs instead
                                ' of one AndAlso. The effect is the same: the matched row's 19943
                                ' flag is read only when the first lookup found at least one row.
                                If firstRows.Length <> 0 Then
                                    ' The matched row to inspect is chosen by an index read from
                                    ' its own ManifestKeyHolder key, separate from the one on the
                                    ' checked-box path. The two paths can therefore look at
                                    ' different rows of the same result.
                                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(firstRows(ManifestKeyHolder.GetInt(581780)), ManifestDataHolder.GetString2(19943)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(581784) <> 0) = 0 Then
                                        ' firstRows is reused for the 12130 result. This query is
                                        ' the same as the checked-box path's, so for the 19789
                                        ' category both paths agree on what counts as present for
                                        ' the date format.
                                        firstRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19961), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                        If firstRows.Length = 0 Then
                                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581788) - 1) {}
                                            values(ManifestKeyHolder.GetInt(581792)) = StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(19999), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))), ManifestDataHolder.GetString2(20006)), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20041))
                                            values(ManifestKeyHolder.GetInt(581796)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                            values(ManifestKeyHolder.GetInt(581800)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                            values(ManifestKeyHolder.GetInt(581804)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                            values(ManifestKeyHolder.GetInt(581808)) = ComboSelection.GetText(WebCombo1)
                                            RowAdder.AddRow(errorRows, values)
                                        End If
                                    End If
                                End If
                                ' The number lookup sits after the date If rather than inside it.
                                ' It runs whether the first lookup found nothing, failed the flag
                                ' test or added an error.
                                Dim secondRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19889))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultNumberFormat))
                                ' The DefaultNumberFormat step reads the matched row's 20119
                                ' flag. The DefaultDateFormat step reads 19943, so the two
                                ' passes can decide differently for the same data row.
                                If secondRows.Length <> 0 AndAlso App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(secondRows(ManifestKeyHolder.GetInt(581812)), ManifestDataHolder.GetString2(20119)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(581816) <> 0) = 0 Then
                                    ' The second step of the number pass mirrors the date pass,
                                    ' querying table 12130 with the row's 19982 value. It differs
                                    ' only in the format passed to FilterBuilder2.Build.
                                    secondRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19961), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultNumberFormat))
                                    If secondRows.Length = 0 Then
                                        ' A missing DefaultNumberFormat entry is suppressed
                                        ' when the row's normalized 21130 key is excluded by
                                        ' SessionState.ResultList. The DefaultDateFormat error
                                        ' above has no such exclusion and is always reported.
                                        If Not ListContainsChecker.Contains(SessionState.ResultList, TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(21130))))) Then
                                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581820) - 1) {}
                                            values(ManifestKeyHolder.GetInt(581824)) = StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(19999), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))), ManifestDataHolder.GetString2(20006)), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20128))
                                            values(ManifestKeyHolder.GetInt(581828)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                            values(ManifestKeyHolder.GetInt(581832)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                            values(ManifestKeyHolder.GetInt(581836)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                            values(ManifestKeyHolder.GetInt(581840)) = ComboSelection.GetText(WebCombo1)
                                            RowAdder.AddRow(errorRows, values)
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(20197)), ManifestKeyHolder.GetInt(581844) <> 0) = 0 Then
                            ' Each category reads the 19812 comparison constant through its own
                            ' GetConstant key, so the shortcut can trigger on a different 19812
                            ' value in each category.
                            If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(581848) Or CheckBoxStateReader.IsChecked(FormRegistry.GenerateXml2015Form.YearOfOperationCheckBox) Then
                                ' This first lookup is the same 19827 query on 19858 with the
                                ' row's 19889 value as in the 19789 category. The categories
                                ' differ only in the second step.
                                Dim matchRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19889))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                If matchRows.Length <> 0 AndAlso App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(matchRows(ManifestKeyHolder.GetInt(581856)), ManifestDataHolder.GetString2(19943)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(581860) <> 0) = 0 Then
                                    ' For the 20197 category, the second step looks up table
                                    ' 19827 again rather than 12130. It uses the row's 20214
                                    ' value, converted with ToText, and the 20239 suffix. Its
                                    ' error row records the 20214 value as the element.
                                    matchRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(13509), StringConverter2.AsString(SessionState.ToText(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20214)))))), ManifestDataHolder.GetString2(20239), AppSettings.DefaultDateFormat))
                                    If matchRows.Length = 0 Then
                                        Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                        Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581864) - 1) {}
                                        values(ManifestKeyHolder.GetInt(581868)) = StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(19999), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))), ManifestDataHolder.GetString2(20006)), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20041))
                                        values(ManifestKeyHolder.GetInt(581872)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                        values(ManifestKeyHolder.GetInt(581876)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20214))
                                        ' Severity here is a fixed value from
                                        ' ManifestKeyHolder.GetInt, not the row's 20106 field
                                        ' as in the 19789 and 13180 categories.
                                        values(ManifestKeyHolder.GetInt(581880)) = ManifestKeyHolder.GetInt(581884)
                                        values(ManifestKeyHolder.GetInt(581888)) = ComboSelection.GetText(WebCombo1)
                                        RowAdder.AddRow(errorRows, values)
                                    End If
                                End If
                            Else
                                ' This date lookup is the same first step as on the checked-box
                                ' path. The paths diverge only in the second lookup, whose column
                                ' and conversion differ.
                                Dim firstRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19889))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                If firstRows.Length <> 0 Then
                                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(firstRows(ManifestKeyHolder.GetInt(581892)), ManifestDataHolder.GetString2(19943)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(581896) <> 0) = 0 Then
                                        ' This DefaultDateFormat lookup filters on 20266 with
                                        ' ToStr. The checked-box path at 411 filters on 13509
                                        ' with ToText. Changing one lookup does not change the
                                        ' other.
                                        firstRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(20266), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20214)))))), ManifestDataHolder.GetString2(20239), AppSettings.DefaultDateFormat))
                                        If firstRows.Length = 0 Then
                                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581900) - 1) {}
                                            values(ManifestKeyHolder.GetInt(581904)) = StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(19999), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))), ManifestDataHolder.GetString2(20006)), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20041))
                                            values(ManifestKeyHolder.GetInt(581908)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                            values(ManifestKeyHolder.GetInt(581912)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20214))
                                            ' Both errors of this category in the two-step group
                                            ' take fixed severities. A 20106 value that does not
                                            ' convert cannot fail a 20197 row here, unlike the
                                            ' 19789 and 13180 rows.
                                            values(ManifestKeyHolder.GetInt(581916)) = ManifestKeyHolder.GetInt(581920)
                                            values(ManifestKeyHolder.GetInt(581924)) = ComboSelection.GetText(WebCombo1)
                                            RowAdder.AddRow(errorRows, values)
                                        End If
                                    End If
                                End If
                                Dim secondRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19889))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultNumberFormat))
                                If secondRows.Length <> 0 AndAlso App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(secondRows(ManifestKeyHolder.GetInt(581928)), ManifestDataHolder.GetString2(20119)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(581932) <> 0) = 0 Then
                                    ' The DefaultNumberFormat lookup for this category uses
                                    ' 13509, like the checked-box path at 411, but converts
                                    ' with ToStr. It also keeps the SessionState.ResultList
                                    ' exclusion.
                                    secondRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(13509), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20214)))))), ManifestDataHolder.GetString2(20239), AppSettings.DefaultNumberFormat))
                                    If secondRows.Length = 0 Then
                                        ' The exclusion test reads the row's 21130 field, which no
                                        ' other check of a data row uses, and normalizes it before
                                        ' looking it up in SessionState.ResultList.
                                        If Not ListContainsChecker.Contains(SessionState.ResultList, TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(21130))))) Then
                                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581936) - 1) {}
                                            ' The number-pass message ends with 20313 here and in
                                            ' the 13180 category, but with 20128 in the 19789
                                            ' category. Every date-pass message of this two-step
                                            ' group ends with 20041.
                                            values(ManifestKeyHolder.GetInt(581940)) = StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(19999), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))), ManifestDataHolder.GetString2(20006)), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20313))
                                            values(ManifestKeyHolder.GetInt(581944)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                            values(ManifestKeyHolder.GetInt(581948)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20214))
                                            values(ManifestKeyHolder.GetInt(581952)) = ManifestKeyHolder.GetInt(581956)
                                            values(ManifestKeyHolder.GetInt(581960)) = ComboSelection.GetText(WebCombo1)
                                            RowAdder.AddRow(errorRows, values)
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(13180)), ManifestKeyHolder.GetInt(581964) <> 0) = 0 Then
                            If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(581968) Or CheckBoxStateReader.IsChecked(FormRegistry.GenerateXml2015Form.YearOfOperationCheckBox) Then
                                Dim matchRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19889))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                If matchRows.Length <> 0 AndAlso App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(matchRows(ManifestKeyHolder.GetInt(581976)), ManifestDataHolder.GetString2(19943)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(581980) <> 0) = 0 Then
                                    ' For the 13180 category, the second step requires a row
                                    ' in table 13055 that matches the row's 19982 value on
                                    ' 20380. Date and number use the same filter and differ
                                    ' only in the format argument.
                                    matchRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder2.Build(ManifestDataHolder.GetString2(20380), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                    If matchRows.Length = 0 Then
                                        Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                        Dim values As Object() = New Object(ManifestKeyHolder.GetInt(581984) - 1) {}
                                        values(ManifestKeyHolder.GetInt(581988)) = StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(19999), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))), ManifestDataHolder.GetString2(20006)), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20041))
                                        values(ManifestKeyHolder.GetInt(581992)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                        values(ManifestKeyHolder.GetInt(581996)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                        values(ManifestKeyHolder.GetInt(582000)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                        values(ManifestKeyHolder.GetInt(582004)) = ComboSelection.GetText(WebCombo1)
                                        RowAdder.AddRow(errorRows, values)
                                    End If
                                End If
                            Else
                                Dim firstRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19889))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                If firstRows.Length <> 0 Then
                                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(firstRows(ManifestKeyHolder.GetInt(582008)), ManifestDataHolder.GetString2(19943)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(582012) <> 0) = 0 Then
                                        ' This second date lookup is the same 13055 query on 20380
                                        ' as on the checked-box path. For the 13180 category both
                                        ' paths agree on what counts as present for the date
                                        ' format.
                                        firstRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder2.Build(ManifestDataHolder.GetString2(20380), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat))
                                        If firstRows.Length = 0 Then
                                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582016) - 1) {}
                                            values(ManifestKeyHolder.GetInt(582020)) = StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(19999), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))), ManifestDataHolder.GetString2(20006)), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20041))
                                            values(ManifestKeyHolder.GetInt(582024)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                            values(ManifestKeyHolder.GetInt(582028)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                            values(ManifestKeyHolder.GetInt(582032)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                            values(ManifestKeyHolder.GetInt(582036)) = ComboSelection.GetText(WebCombo1)
                                            RowAdder.AddRow(errorRows, values)
                                        End If
                                    End If
                                End If
                                Dim secondRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19889))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultNumberFormat))
                                If secondRows.Length <> 0 AndAlso App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(secondRows(ManifestKeyHolder.GetInt(582040)), ManifestDataHolder.GetString2(20119)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(582044) <> 0) = 0 Then
                                    secondRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder2.Build(ManifestDataHolder.GetString2(20380), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultNumberFormat))
                                    If secondRows.Length = 0 Then
                                        If Not ListContainsChecker.Contains(SessionState.ResultList, TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(21130))))) Then
                                            Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                            Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582048) - 1) {}
                                            values(ManifestKeyHolder.GetInt(582052)) = StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(19999), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19758))), ManifestDataHolder.GetString2(20006)), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20313))
                                            values(ManifestKeyHolder.GetInt(582056)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                            values(ManifestKeyHolder.GetInt(582060)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                            values(ManifestKeyHolder.GetInt(582064)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                            values(ManifestKeyHolder.GetInt(582068)) = ComboSelection.GetText(WebCombo1)
                                            RowAdder.AddRow(errorRows, values)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf RowSelector2.Select(dt_taxonomy, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), StringConverter2.AsString(StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))))))), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(582072) Then
                        ' Rows reach this group only when their 19758 field is empty and their
                        ' 19982 value appears in dt_taxonomy, which is used as it is rather than
                        ' looked up in ModelDataSet. Each category here needs one lookup per
                        ' format, because there is no 19827 flag step in front of it.
                        If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(19789)), ManifestKeyHolder.GetInt(582076) <> 0) = 0 Then
                            If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(582080) Or CheckBoxStateReader.IsChecked(FormRegistry.GenerateXml2015Form.YearOfOperationCheckBox) Then
                                ' The checked-box or constant path requires only the
                                ' DefaultDateFormat entry in table 12130.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19961), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat)).Length = 0 Then
                                    Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582088) - 1) {}
                                    ' The message wraps the row's 19982 value in the 20405
                                    ' prefix and the 20440 suffix. The DefaultNumberFormat
                                    ' errors use the 20479 suffix.
                                    values(ManifestKeyHolder.GetInt(582092)) = StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(20405), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20440))
                                    values(ManifestKeyHolder.GetInt(582096)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                    values(ManifestKeyHolder.GetInt(582100)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                    ' Every error in this single-step group parses severity from
                                    ' 20106. That includes the 20197 category, which uses fixed
                                    ' severities in the two-step group above.
                                    values(ManifestKeyHolder.GetInt(582104)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                    values(ManifestKeyHolder.GetInt(582108)) = ComboSelection.GetText(WebCombo1)
                                    RowAdder.AddRow(errorRows, values)
                                End If
                            Else
                                ' This date check runs the same query with the same message as on
                                ' the checked-box path. For the 19789 category, the checkbox or
                                ' the 19812 constant only decides whether the number check below
                                ' also runs.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19961), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat)).Length = 0 Then
                                    Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582112) - 1) {}
                                    values(ManifestKeyHolder.GetInt(582116)) = StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(20405), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20440))
                                    values(ManifestKeyHolder.GetInt(582120)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                    values(ManifestKeyHolder.GetInt(582124)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                    values(ManifestKeyHolder.GetInt(582128)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                    values(ManifestKeyHolder.GetInt(582132)) = ComboSelection.GetText(WebCombo1)
                                    RowAdder.AddRow(errorRows, values)
                                End If
                                ' Unlike the two-step group above, this DefaultNumberFormat
                                ' check has no exclusion list. Every missing entry is
                                ' reported.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19961), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultNumberFormat)).Length = 0 Then
                                    Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582136) - 1) {}
                                    ' The number message differs from the date message only in its
                                    ' 20479 suffix. Category, element and severity come from the
                                    ' same fields, so one row can add two errors that differ only
                                    ' in message.
                                    values(ManifestKeyHolder.GetInt(582140)) = StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(20405), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20479))
                                    values(ManifestKeyHolder.GetInt(582144)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                    values(ManifestKeyHolder.GetInt(582148)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                    values(ManifestKeyHolder.GetInt(582152)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                    values(ManifestKeyHolder.GetInt(582156)) = ComboSelection.GetText(WebCombo1)
                                    RowAdder.AddRow(errorRows, values)
                                End If
                            End If
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(20197)), ManifestKeyHolder.GetInt(582160) <> 0) = 0 Then
                            If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(582164) Or CheckBoxStateReader.IsChecked(FormRegistry.GenerateXml2015Form.YearOfOperationCheckBox) Then
                                ' When the box is checked, the 20197 category looks up table
                                ' 19827 on 20520. The other path uses 20266 for
                                ' DefaultDateFormat and 13509 for DefaultNumberFormat.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(20520), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(20239), AppSettings.DefaultDateFormat)).Length = 0 Then
                                    Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582172) - 1) {}
                                    values(ManifestKeyHolder.GetInt(582176)) = StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(20405), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20440))
                                    values(ManifestKeyHolder.GetInt(582180)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                    values(ManifestKeyHolder.GetInt(582184)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                    values(ManifestKeyHolder.GetInt(582188)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                    values(ManifestKeyHolder.GetInt(582192)) = ComboSelection.GetText(WebCombo1)
                                    RowAdder.AddRow(errorRows, values)
                                End If
                            Else
                                ' Here the 20197 date lookup uses column 20266, while the
                                ' checked-box path uses 20520. Whether the box is checked can
                                ' change the date result for the same row, not only whether the
                                ' number check runs.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(20266), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(20239), AppSettings.DefaultDateFormat)).Length = 0 Then
                                    Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582196) - 1) {}
                                    values(ManifestKeyHolder.GetInt(582200)) = StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(20405), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20440))
                                    values(ManifestKeyHolder.GetInt(582204)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                    values(ManifestKeyHolder.GetInt(582208)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                    values(ManifestKeyHolder.GetInt(582212)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                    values(ManifestKeyHolder.GetInt(582216)) = ComboSelection.GetText(WebCombo1)
                                    RowAdder.AddRow(errorRows, values)
                                End If
                                ' The number check for this category queries table 19827 on 13509
                                ' with suffix 20239. The 19789 category queries table 12130 and
                                ' the 13180 category queries table 13055, so each category looks
                                ' for presence in its own table.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(13509), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(20239), AppSettings.DefaultNumberFormat)).Length = 0 Then
                                    Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582220) - 1) {}
                                    values(ManifestKeyHolder.GetInt(582224)) = StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(20405), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20479))
                                    values(ManifestKeyHolder.GetInt(582228)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                    values(ManifestKeyHolder.GetInt(582232)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                    values(ManifestKeyHolder.GetInt(582236)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                    values(ManifestKeyHolder.GetInt(582240)) = ComboSelection.GetText(WebCombo1)
                                    RowAdder.AddRow(errorRows, values)
                                End If
                            End If
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(13180)), ManifestKeyHolder.GetInt(582244) <> 0) = 0 Then
                            If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(582248) Or CheckBoxStateReader.IsChecked(FormRegistry.GenerateXml2015Form.YearOfOperationCheckBox) Then
                                ' The 13180 category always looks up table 13055 on 20380,
                                ' both for the checked-box path and for the separate
                                ' DefaultDateFormat and DefaultNumberFormat checks.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder2.Build(ManifestDataHolder.GetString2(20380), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat)).Length = 0 Then
                                    Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582256) - 1) {}
                                    values(ManifestKeyHolder.GetInt(582260)) = StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(20405), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20440))
                                    values(ManifestKeyHolder.GetInt(582264)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                    values(ManifestKeyHolder.GetInt(582268)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                    values(ManifestKeyHolder.GetInt(582272)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                    values(ManifestKeyHolder.GetInt(582276)) = ComboSelection.GetText(WebCombo1)
                                    RowAdder.AddRow(errorRows, values)
                                End If
                            Else
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder2.Build(ManifestDataHolder.GetString2(20380), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat)).Length = 0 Then
                                    Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582280) - 1) {}
                                    values(ManifestKeyHolder.GetInt(582284)) = StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(20405), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20440))
                                    values(ManifestKeyHolder.GetInt(582288)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                    values(ManifestKeyHolder.GetInt(582292)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                    values(ManifestKeyHolder.GetInt(582296)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                    values(ManifestKeyHolder.GetInt(582300)) = ComboSelection.GetText(WebCombo1)
                                    RowAdder.AddRow(errorRows, values)
                                End If
                                ' As in the other categories, the number check runs after the date
                                ' check whatever its result, so a 13180 row missing both entries
                                ' adds two errors.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder2.Build(ManifestDataHolder.GetString2(20380), StringConverter2.AsString(SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982)))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultNumberFormat)).Length = 0 Then
                                    Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582304) - 1) {}
                                    values(ManifestKeyHolder.GetInt(582308)) = StringJoiner.Join(StringJoiner.Join(ManifestDataHolder.GetString2(20405), RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))), ManifestDataHolder.GetString2(20479))
                                    values(ManifestKeyHolder.GetInt(582312)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(12557)))
                                    values(ManifestKeyHolder.GetInt(582316)) = RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(19982))
                                    values(ManifestKeyHolder.GetInt(582320)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(20106))))
                                    values(ManifestKeyHolder.GetInt(582324)) = ComboSelection.GetText(WebCombo1)
                                    RowAdder.AddRow(errorRows, values)
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' The row's exception is logged and recovered here, and the For loop moves
                    ' on to the next data row.
                    ErrorLogger.LogException(ex)
                    ErrorHandler.Recover()
                End Try
            Next

            ' Node rows come from table 20559 filtered by 20584. There is no explicit sort,
            ' unlike the data rows.
            Dim nodeRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(20559)), ManifestDataHolder.GetString2(20584))
            ' Like the form-row loop, each node row is checked inside its own Try. A node
            ' row that throws is logged, and the loop carries on with the remaining nodes.
            For nodeIndex As Integer = ManifestKeyHolder.GetInt(582332) To nodeRows.Length - 1 Step ManifestKeyHolder.GetInt(582448)
                ' As in the other loops, the row is fetched before its Try opens. The upper bound
                ' nodeRows.Length - 1 is inclusive, so with three node rows the last index is 2,
                ' and an empty result skips the loop.
                Dim nodeRow As DataRow = nodeRows(nodeIndex)
                ' Unlike the data-row loop, the skip test here sits inside the per-row Try. A
                ' failure in reading FooterText or the 21098 field costs only this node instead of
                ' ending the pass.
                Try
                Dim isMatch As Boolean = ConditionalEqualityChecker.IsEqual(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21130)), ManifestDataHolder.GetString2(632826), ManifestKeyHolder.GetInt(582336) <> 0)
                ' This loop has only the FooterText skip rule. When the footer equals 12435,
                ' no node row is skipped, unlike the data-row loop, which skips on either
                ' side.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(AppSettings.FooterText), ManifestDataHolder.GetString2(12435), ManifestKeyHolder.GetInt(582340) <> 0) <> 0 Then
                    ' Nodes are skipped on their 21098 field, not the 19725 field the data rows
                    ' use, and the value is compared with a GetConstant value of their own.
                    If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21098))))) = ManifestKeyHolder.GetConstant(582344) Then
                        Continue For
                    End If
                End If
                ' A node is checked only if its 21113 value appears in dt_taxonomy on 359951
                ' above the bound. Nodes without a taxonomy entry are never reported.
                If RowSelector2.Select(dt_taxonomy, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(359951), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))))), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(582352) Then
                    ' Nodes use the same shortcut as data rows, the 19812 constant or
                    ' YearOfOperationCheckBox, but read 19812 from the node row. On this path only
                    ' the DefaultDateFormat presence is tested.
                    If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(582356) Or CheckBoxStateReader.IsChecked(FormRegistry.GenerateXml2015Form.YearOfOperationCheckBox) Then
                        ' A node counts as present if either table 12130 or table 19827 has
                        ' its 21113 value for the format. An error is added only when both
                        ' lookups come back empty.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat)).Length = 0 Then
                            ' Both lookups use the same 19858 filter, 19918 suffix and format with
                            ' the node's 21113 value, and only the table differs. The 19827 lookup
                            ' runs only after the 12130 lookup has come back empty.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat)).Length = 0 Then
                                Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582364) - 1) {}
                                ' The message is the node's 21130 value followed by the 21153
                                ' suffix. The category is always the fixed 20197 string,
                                ' whatever the node's own fields hold.
                                values(ManifestKeyHolder.GetInt(582368)) = StringJoiner.Join(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21130)), ManifestDataHolder.GetString2(21153))
                                values(ManifestKeyHolder.GetInt(582372)) = ManifestDataHolder.GetString2(20197)
                                ' The element slot is the node's raw 21113 value, the same value
                                ' the lookups searched for, so the list names the missing entry
                                ' directly.
                                values(ManifestKeyHolder.GetInt(582376)) = RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))
                                ' All node errors take fixed severities from ManifestKeyHolder. No
                                ' node field is parsed for severity, so a node cannot fail on a
                                ' severity conversion.
                                values(ManifestKeyHolder.GetInt(582380)) = ManifestKeyHolder.GetInt(582384)
                                ' The node rows read the combo through
                                ' FormRegistry.GenerateXml2015Form, while the earlier checks
                                ' read WebCombo1 on this instance. The two give the same text
                                ' only when the registry holds this form.
                                values(ManifestKeyHolder.GetInt(582388)) = ComboSelection.GetText(FormRegistry.GenerateXml2015Form.WebCombo1)
                                RowAdder.AddRow(errorRows, values)
                            End If
                        End If
                    Else
                        ' This date check and its error row are the same as on the shortcut path.
                        ' For nodes, the shortcut only decides whether the number check below can
                        ' run.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat)).Length = 0 Then
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultDateFormat)).Length = 0 Then
                                Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582392) - 1) {}
                                values(ManifestKeyHolder.GetInt(582396)) = StringJoiner.Join(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21130)), ManifestDataHolder.GetString2(21153))
                                values(ManifestKeyHolder.GetInt(582400)) = ManifestDataHolder.GetString2(20197)
                                values(ManifestKeyHolder.GetInt(582404)) = RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))
                                values(ManifestKeyHolder.GetInt(582408)) = ManifestKeyHolder.GetInt(582412)
                                values(ManifestKeyHolder.GetInt(582416)) = ComboSelection.GetText(FormRegistry.GenerateXml2015Form.WebCombo1)
                                RowAdder.AddRow(errorRows, values)
                            End If
                        End If
                        ' The DefaultNumberFormat check applies only to nodes whose normalized
                        ' 21216 field contains the normalized 21233 text. Other nodes are
                        ' checked for DefaultDateFormat only.
                        If StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21216)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(21233))) Then
                            ' Both number lookups follow the date pattern: table 12130 first, then
                            ' table 19827 only if the first is empty. A node present in either
                            ' table for the number format adds nothing.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultNumberFormat)).Length = 0 Then
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(19858), SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))))), ManifestDataHolder.GetString2(19918), AppSettings.DefaultNumberFormat)).Length = 0 Then
                                    ' Node errors are filtered by the _errorNodes list, not by
                                    ' SessionState.ResultList as the data rows are. Excluding
                                    ' a key in one list does not silence it in the other loop.
                                    If Not ListContainsChecker.Contains(_errorNodes, TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21130))))) Then
                                        Dim errorRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                                        Dim values As Object() = New Object(ManifestKeyHolder.GetInt(582420) - 1) {}
                                        ' The 21264 suffix separates this DefaultNumberFormat
                                        ' message from the 21153 DefaultDateFormat message for
                                        ' the same node.
                                        values(ManifestKeyHolder.GetInt(582424)) = StringJoiner.Join(RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21130)), ManifestDataHolder.GetString2(21264))
                                        values(ManifestKeyHolder.GetInt(582428)) = ManifestDataHolder.GetString2(20197)
                                        values(ManifestKeyHolder.GetInt(582432)) = RowFieldReader.GetColumnValue(nodeRow, ManifestDataHolder.GetString2(21113))
                                        values(ManifestKeyHolder.GetInt(582436)) = ManifestKeyHolder.GetInt(582440)
                                        values(ManifestKeyHolder.GetInt(582444)) = ComboSelection.GetText(FormRegistry.GenerateXml2015Form.WebCombo1)
                                        RowAdder.AddRow(errorRows, values)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                Catch ex As Exception
                    ErrorLogger.LogException(ex)
                    ErrorHandler.Recover()
                End Try
            Next
        Catch ex As Exception
            ' This Catch ends the method after logging and recovering. Error rows already
            ' added to ReportPublicTable are kept, so the caller gets a partial list with no
            ' marker showing that the checks stopped early.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub
End Class
