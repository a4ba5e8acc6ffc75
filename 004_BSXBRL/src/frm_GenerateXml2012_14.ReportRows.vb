Imports App

Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ReportPublicTable with five columns, adds rows for the link rows of the chosen
    ''' context, then adds the fixed rows for that context. Any exception is logged and recovery
    ''' runs, so rows added before the failure stay in the table and the rest are skipped.
    ''' </summary>
    Private Sub PopulateReportRows()
        ' Table creation, column setup, the link-row loop and the fixed rows all run in one Try.
        ' An exception at any of these steps, even while adding columns, jumps to the Catch below,
        ' and no rows are added after that point.
        Try
            ' The five columns below are added to whatever table this assignment sets, so it has
            ' to come first.
            ReportStateOne.ReportPublicTable = DataTableFactory.Create()
            ' Each added row fills exactly these five columns, so adding or removing a column here
            ' means changing every rowValues block below.
            Dim elmcode As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12515), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12530)))
            ' The name column takes its type from the same configured type name as the code
            ' column. So do the id and type columns, so changing that one name changes four
            ' columns at once.
            Dim elmname As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12557), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12530)))
            ' Every column is added to the collection that SchemaReader.GetColumns returns for the
            ' table just assigned to ReportPublicTable. Each call here therefore works on this
            ' call's table.
            Dim elmid As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12574), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12530)))
            ' This is the only column whose type comes from a second configured type name. The
            ' other four share one.
            Dim elmdesc As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12589), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12600)))
            Dim elmtype As DataColumn = ColumnFactory.AddColumn(SchemaReader.GetColumns(ReportStateOne.ReportPublicTable), ManifestDataHolder.GetString2(12625), TypeResolver2.Resolve(ManifestDataHolder.GetString2(12530)))

            ' Both branches below overwrite this value. The empty start value never reaches the
            ' link-row filter or the comparison after the loop.
            Dim companyCommercialName As String = ""

            ' Only index 0 picks the first context, and every other index picks the second. So
            ' indexes 1 and 2, which ApplyPeriodSelection treats differently, both map to the
            ' second context here.
            If ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = 0 Then

                ' The same configured text is tested again after the loop to choose between the
                ' three fixed rows and the single fixed row. The loop filter and the fixed rows
                ' therefore always follow the same context.
                companyCommercialName = ManifestDataHolder.GetString2(43489)
            Else
                ' Any value here other than the first context's text sends the check after the
                ' loop to its single-row branch.
                companyCommercialName = ManifestDataHolder.GetString2(44545)

            End If

            ' Only link rows that match the chosen context are visited. The loop start and step
            ' both come from configured values.
            Dim linkRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12650)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12669), companyCommercialName, ManifestDataHolder.GetString2(12688)))
            ' Start and step both come from configuration. For example, a start of 0 and a step of
            ' 1 visit every matched row, while a step of 2 visits only rows 0, 2, 4 and so on.
            ' With a positive step, an empty linkRows gives an upper bound of -1, so the body does
            ' not run.
            For rowIndex As Integer = ManifestKeyHolder.GetInt(592348) To linkRows.Length - 1 Step ManifestKeyHolder.GetInt(592744)
                ' Whether a row is added depends only on this link row and on queries against
                ' tables of the model data set.
                Dim row As DataRow = linkRows(rowIndex)

                ' Takes this branch when the tested field is not empty. An empty field goes to the
                ' ElseIf below, which picks the row to add by the trimmed link text.
                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12691))))), "", ManifestKeyHolder.GetInt(592352) <> 0) <> 0 Then

                    ' This condition and the next one run the same query. Together they admit the
                    ' row only when the match count is above one configured bound and at most
                    ' another.
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12743)))), ManifestDataHolder.GetString2(12766))).Length > ManifestKeyHolder.GetInt(592356) Then

                        ' This is the same query as the outer condition, so the match count is
                        ' computed twice for each row that gets this far. With configured bounds
                        ' of, say, 1 and 3, only counts of 2 or 3 add a row.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12743)))), ManifestDataHolder.GetString2(12766))).Length <= ManifestKeyHolder.GetInt(592360) Then

                            ' This assumes the key contains the marker searched for on the next
                            ' line, because the removed range ends at that marker's position.
                            Dim clink As String = StringSlicer.Substring(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12743))), ManifestKeyHolder.GetInt(592364))
                            ' The marker's index is looked up in the already sliced clink. The
                            ' positions RemoveRange uses are therefore relative to the sliced
                            ' text, not to the original key.
                            clink = SubstringExtractor.RemoveRange(clink, ManifestKeyHolder.GetInt(592368), IndexFinder.IndexOf(clink, ManifestDataHolder.GetString2(12799)))
                            ' targetRows is read from the table created at the start of this call,
                            ' so rows added here go only into this call's table.
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            ' VB sizes arrays by upper bound, so a configured size n gives n
                            ' slots. For example, a size of 5 gives indexes 0 to 4, one per
                            ' column.
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592372) - 1) {}
                            ' The element code is built from clink with the same three-part
                            ' builder that is used for filters.
                            rowValues(ManifestKeyHolder.GetInt(592376)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            ' The name slot gets the same fixed text here as in the last five
                            ' clink branches of the empty-field path.
                            rowValues(ManifestKeyHolder.GetInt(592380)) = ManifestDataHolder.GetString2(12868)
                            ' The third slot reads a different field of the link row than the one
                            ' clink is built from. It is stored as read, with no string
                            ' conversion.
                            rowValues(ManifestKeyHolder.GetInt(592384)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12887))
                            ' The fourth column gets a configured integer, not text.
                            rowValues(ManifestKeyHolder.GetInt(592388)) = ManifestKeyHolder.GetInt(592392)
                            ' This stamps the row with the context it was added for, so rows from
                            ' different selections can be told apart.
                            rowValues(ManifestKeyHolder.GetInt(592396)) = ComboSelection.GetSelectedValue(WebCombo1)
                            ' The row is appended without searching ReportPublicTable for an equal
                            ' row. Only the link-row filter and the two count bounds limit what
                            ' this path adds.
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If

                    End If

                ElseIf RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12743)))), ManifestDataHolder.GetString2(12766))).Length <> 0 Then

                    ' The empty-field path slices with its own configured offsets. They are read
                    ' separately from those of the non-empty path, so the two paths can cut the
                    ' key differently.
                    Dim clink As String = StringSlicer.Substring(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12743))), ManifestKeyHolder.GetInt(592400))
                    ' As in the other path, the marker index comes from the sliced text. The
                    ' result is then compared against one fixed text per branch below, using a
                    ' case flag that is true whenever its configured integer is nonzero.
                    clink = SubstringExtractor.RemoveRange(clink, ManifestKeyHolder.GetInt(592404), IndexFinder.IndexOf(clink, ManifestDataHolder.GetString2(12799)))

                    ' Each branch below matches clink against one fixed text and adds at most one
                    ' row per link row. Its guard reads the model data set, not ReportPublicTable,
                    ' so two link rows with the same clink each add their own row.
                    If App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(12913), ManifestKeyHolder.GetInt(592408) <> 0) = 0 Then
                        ' Adds the row only when that model table has no rows at all.
                        If RowCounter.Count(RowCollectionProvider.GetRows(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12940)))) = 0 Then
                            ' The guard counts every row of a whole model table, not rows tied to
                            ' this link row. Once that table has any row, this branch adds nothing
                            ' for any link row.
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            ' Each branch reads its own configured array size and slot indexes.
                            ' The branches stay aligned with the five columns only while all these
                            ' settings agree.
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592412) - 1) {}
                            ' The element code wraps clink between the same two configured texts
                            ' that the non-empty path uses. Equal clink values therefore give
                            ' equal codes whichever path added the row.
                            rowValues(ManifestKeyHolder.GetInt(592416)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            ' Of the ten clink branches, only this one uses this name text.
                            rowValues(ManifestKeyHolder.GetInt(592420)) = ManifestDataHolder.GetString2(12983)
                            ' This is the only clink branch whose third slot takes the raw link
                            ' field that clink was cut from. The others use a fixed text or a
                            ' different link field.
                            rowValues(ManifestKeyHolder.GetInt(592424)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12743))
                            ' The fourth value is an integer read from its own configuration key
                            ' in each branch, so branches can store different numbers there.
                            rowValues(ManifestKeyHolder.GetInt(592428)) = ManifestKeyHolder.GetInt(592432)
                            ' The combo's selected value is read at the moment each row is built.
                            ' Every row from one call gets the same stamp, unless the selection
                            ' changes while the method runs.
                            rowValues(ManifestKeyHolder.GetInt(592436)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(13008), ManifestKeyHolder.GetInt(592440) <> 0) = 0 Then
                        ' Adds the row only when no row in that table has the tested value.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13074), SessionState.ToStr(ManifestDataHolder.GetString2(13095)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' The guard searches the model table for the same configured text that
                            ' this branch then writes as its third slot. Once the model holds that
                            ' text, the row is no longer added.
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592444) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(592448)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            ' This name text is shared with the next branch and with every fixed
                            ' row added after the loop.
                            rowValues(ManifestKeyHolder.GetInt(592452)) = ManifestDataHolder.GetString2(13180)
                            rowValues(ManifestKeyHolder.GetInt(592456)) = ManifestDataHolder.GetString2(13095)
                            rowValues(ManifestKeyHolder.GetInt(592460)) = ManifestKeyHolder.GetInt(592464)
                            rowValues(ManifestKeyHolder.GetInt(592468)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(13191), ManifestKeyHolder.GetInt(592472) <> 0) = 0 Then
                        ' The guard uses the same model table and field as the branch above but
                        ' searches for a different configured text.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13074), SessionState.ToStr(ManifestDataHolder.GetString2(13230)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592476) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(592480)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            ' This branch writes the same name and third-slot texts as the branch
                            ' above. Rows from the two branches differ only in the element code
                            ' and the configured integer.
                            rowValues(ManifestKeyHolder.GetInt(592484)) = ManifestDataHolder.GetString2(13180)
                            rowValues(ManifestKeyHolder.GetInt(592488)) = ManifestDataHolder.GetString2(13095)
                            rowValues(ManifestKeyHolder.GetInt(592492)) = ManifestKeyHolder.GetInt(592496)
                            rowValues(ManifestKeyHolder.GetInt(592500)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(13307), ManifestKeyHolder.GetInt(592504) <> 0) = 0 Then
                        ' Adds the row only when the table has no rows. The name column below
                        ' reuses the same text as this table name.
                        If RowCounter.Count(RowCollectionProvider.GetRows(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13338)))) = 0 Then
                            ' Only the model table's row count matters here, not the link row.
                            ' Once that table gains one row, this branch stops adding.
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592508) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(592512)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            rowValues(ManifestKeyHolder.GetInt(592516)) = ManifestDataHolder.GetString2(13338)
                            ' The third slot is a fixed text, shared with the next branch, rather
                            ' than a value from the link row.
                            rowValues(ManifestKeyHolder.GetInt(592520)) = ManifestDataHolder.GetString2(4552)
                            rowValues(ManifestKeyHolder.GetInt(592524)) = ManifestKeyHolder.GetInt(592528)
                            rowValues(ManifestKeyHolder.GetInt(592532)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(13367), ManifestKeyHolder.GetInt(592536) <> 0) = 0 Then
                        ' This guard counts a different model table than the branch above, under
                        ' the same rule that the table must be empty.
                        If RowCounter.Count(RowCollectionProvider.GetRows(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13402)))) = 0 Then
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592540) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(592544)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            ' Unlike the branch above, the name text here is not the same text as
                            ' the table name tested in the guard.
                            rowValues(ManifestKeyHolder.GetInt(592548)) = ManifestDataHolder.GetString2(13435)
                            rowValues(ManifestKeyHolder.GetInt(592552)) = ManifestDataHolder.GetString2(4552)
                            rowValues(ManifestKeyHolder.GetInt(592556)) = ManifestKeyHolder.GetInt(592560)
                            rowValues(ManifestKeyHolder.GetInt(592564)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(13468), ManifestKeyHolder.GetInt(592568) <> 0) = 0 Then
                        ' This guard builds its value with ToLiteral where the earlier branches
                        ' use ToStr, so the filter value is formed differently here.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToLiteral(ManifestDataHolder.GetString2(13548)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' This guard and the four after it search the same model table that
                            ' the non-empty path counts matches in, but through a different field.
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592572) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(592576)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            rowValues(ManifestKeyHolder.GetInt(592580)) = ManifestDataHolder.GetString2(12868)
                            ' From this branch on, every clink branch fills the name and third
                            ' slots exactly as the non-empty path does.
                            rowValues(ManifestKeyHolder.GetInt(592584)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12887))
                            rowValues(ManifestKeyHolder.GetInt(592588)) = ManifestKeyHolder.GetInt(592592)
                            rowValues(ManifestKeyHolder.GetInt(592596)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(13912), ManifestKeyHolder.GetInt(592600) <> 0) = 0 Then
                        ' This branch and the next one use the same guard but match different
                        ' clink texts. Both fill the third column from the link row, as the
                        ' non-empty path does.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToLiteral(ManifestDataHolder.GetString2(13935)), ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            ' The filter here ends with a different configured closing text than
                            ' the filters of the branches before it.
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592604) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(592608)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            rowValues(ManifestKeyHolder.GetInt(592612)) = ManifestDataHolder.GetString2(12868)
                            rowValues(ManifestKeyHolder.GetInt(592616)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12887))
                            rowValues(ManifestKeyHolder.GetInt(592620)) = ManifestKeyHolder.GetInt(592624)
                            rowValues(ManifestKeyHolder.GetInt(592628)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(14670), ManifestKeyHolder.GetInt(592632) <> 0) = 0 Then
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToLiteral(ManifestDataHolder.GetString2(13935)), ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            ' For a given state of the model, every link row whose clink matches
                            ' this text adds its own row, so several matching link rows add
                            ' several rows.
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592636) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(592640)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            rowValues(ManifestKeyHolder.GetInt(592644)) = ManifestDataHolder.GetString2(12868)
                            rowValues(ManifestKeyHolder.GetInt(592648)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12887))
                            rowValues(ManifestKeyHolder.GetInt(592652)) = ManifestKeyHolder.GetInt(592656)
                            rowValues(ManifestKeyHolder.GetInt(592660)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(14705), ManifestKeyHolder.GetInt(592664) <> 0) = 0 Then
                        ' VB And does not short-circuit, so both Select calls always run. The row
                        ' is added only when both match counts equal their configured values.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToLiteral(ManifestDataHolder.GetString2(14766)), ManifestDataHolder.GetString2(12688))).Length = ManifestKeyHolder.GetInt(592668) And RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToLiteral(ManifestDataHolder.GetString2(15286)), ManifestDataHolder.GetString2(12688))).Length = ManifestKeyHolder.GetInt(592672) Then
                            ' For example, with configured counts of 1 and 0, the row is added
                            ' only when the model table has exactly one row for the first value
                            ' and none for the second.
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592676) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(592680)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            rowValues(ManifestKeyHolder.GetInt(592684)) = ManifestDataHolder.GetString2(12868)
                            rowValues(ManifestKeyHolder.GetInt(592688)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12887))
                            rowValues(ManifestKeyHolder.GetInt(592692)) = ManifestKeyHolder.GetInt(592696)
                            rowValues(ManifestKeyHolder.GetInt(592700)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    ElseIf App.StringComparer.CompareString(clink, ManifestDataHolder.GetString2(15786), ManifestKeyHolder.GetInt(592704) <> 0) = 0 Then
                        ' Same two-count guard as the branch above, applied to a different clink
                        ' text.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToLiteral(ManifestDataHolder.GetString2(14766)), ManifestDataHolder.GetString2(12688))).Length = ManifestKeyHolder.GetInt(592708) And RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.ToLiteral(ManifestDataHolder.GetString2(15286)), ManifestDataHolder.GetString2(12688))).Length = ManifestKeyHolder.GetInt(592712) Then
                            ' The two counts are compared against their own configuration keys
                            ' here. This branch can therefore require different counts from the
                            ' branch above, even though both run the same two queries.
                            Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592716) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(592720)) = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12804), clink, ManifestDataHolder.GetString2(12841))
                            rowValues(ManifestKeyHolder.GetInt(592724)) = ManifestDataHolder.GetString2(12868)
                            rowValues(ManifestKeyHolder.GetInt(592728)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(12887))
                            rowValues(ManifestKeyHolder.GetInt(592732)) = ManifestKeyHolder.GetInt(592736)
                            rowValues(ManifestKeyHolder.GetInt(592740)) = ComboSelection.GetSelectedValue(WebCombo1)
                            Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                        End If
                    End If

                End If

            Next

            ' These rows are added once per call, no matter how many link rows there were. The
            ' first context gets three fixed rows and the other context gets one.
            If App.StringComparer.CompareString(companyCommercialName, ManifestDataHolder.GetString2(43489), ManifestKeyHolder.GetInt(592748) <> 0) = 0 Then

                ' Each fixed row is skipped when the table searched here already has a row with
                ' its value. This is the only thing that stops repeat calls from adding it again.
                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13074), SessionState.ToStr(ManifestDataHolder.GetString2(126669)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                    ' ReportPublicTable is replaced at the start of every call, so these fixed
                    ' rows always go into a fresh table. Only the model search above can hold them
                    ' back.
                    Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                    Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592752) - 1) {}
                    ' The element code here is fixed text, not built from clink.
                    rowValues(ManifestKeyHolder.GetInt(592756)) = ManifestDataHolder.GetString2(633301)
                    ' All four fixed rows use this same name text, which the second and third
                    ' clink branches also use.
                    rowValues(ManifestKeyHolder.GetInt(592760)) = ManifestDataHolder.GetString2(13180)
                    ' The third slot holds exactly the text the guard above searched for. The row
                    ' is written only while that text is absent from the searched field.
                    rowValues(ManifestKeyHolder.GetInt(592764)) = ManifestDataHolder.GetString2(126669)
                    ' As in the loop, the fourth slot is a configured integer read from its own
                    ' key.
                    rowValues(ManifestKeyHolder.GetInt(592768)) = ManifestKeyHolder.GetInt(592772)
                    rowValues(ManifestKeyHolder.GetInt(592776)) = ComboSelection.GetSelectedValue(WebCombo1)
                    Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                End If
                ' The three guards in this branch are independent, so any subset of the three
                ' fixed rows can be added in one call.
                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13074), SessionState.ToStr(ManifestDataHolder.GetString2(126768)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                    Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                    Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592780) - 1) {}
                    rowValues(ManifestKeyHolder.GetInt(592784)) = ManifestDataHolder.GetString2(633435)
                    rowValues(ManifestKeyHolder.GetInt(592788)) = ManifestDataHolder.GetString2(13180)
                    rowValues(ManifestKeyHolder.GetInt(592792)) = ManifestDataHolder.GetString2(126768)
                    rowValues(ManifestKeyHolder.GetInt(592796)) = ManifestKeyHolder.GetInt(592800)
                    rowValues(ManifestKeyHolder.GetInt(592804)) = ComboSelection.GetSelectedValue(WebCombo1)
                    Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                End If
                ' The third fixed row follows the same search-then-add rule, keyed by its own
                ' text.
                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13074), SessionState.ToStr(ManifestDataHolder.GetString2(126992)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                    Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                    Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592808) - 1) {}
                    rowValues(ManifestKeyHolder.GetInt(592812)) = ManifestDataHolder.GetString2(633571)
                    rowValues(ManifestKeyHolder.GetInt(592816)) = ManifestDataHolder.GetString2(13180)
                    rowValues(ManifestKeyHolder.GetInt(592820)) = ManifestDataHolder.GetString2(126992)
                    rowValues(ManifestKeyHolder.GetInt(592824)) = ManifestKeyHolder.GetInt(592828)
                    rowValues(ManifestKeyHolder.GetInt(592832)) = ComboSelection.GetSelectedValue(WebCombo1)
                    Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
                End If
            ElseIf RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13074), SessionState.ToStr(ManifestDataHolder.GetString2(126869)), ManifestDataHolder.GetString2(12688))).Length = 0 Then
                ' The second context adds this single fixed row. Its guard searches the same table
                ' and field as the first context's guards, keyed by its own text.
                Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(ReportStateOne.ReportPublicTable)
                Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(592836) - 1) {}
                rowValues(ManifestKeyHolder.GetInt(592840)) = ManifestDataHolder.GetString2(633674)
                rowValues(ManifestKeyHolder.GetInt(592844)) = ManifestDataHolder.GetString2(13180)
                ' As with the other fixed rows, the third slot repeats the text the guard searched
                ' for.
                rowValues(ManifestKeyHolder.GetInt(592848)) = ManifestDataHolder.GetString2(126869)
                rowValues(ManifestKeyHolder.GetInt(592852)) = ManifestKeyHolder.GetInt(592856)
                rowValues(ManifestKeyHolder.GetInt(592860)) = ComboSelection.GetSelectedValue(WebCombo1)
                Dim eleNewRow As DataRow = RowAdder.AddRow(targetRows, rowValues)
            End If

        Catch ex As Exception
            ' Recovery follows logging so the form keeps running. The caller gets no signal that
            ' the table is incomplete.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds _footNoteNodes as a fixed sequence of three-slot entries. When no exception occurs
    ''' it always holds 21 entries: 7 fixed ones, 3 for the C dates, 1 for the period, 4 for period
    ''' type, heading, detail and settings, 3 for the P dates, 1 for Srn1 and 2 for the closure
    ''' dates.
    ''' </summary>
    Private Sub CountSectionRows()
        ' Every entry is built inside this one Try. A failure while reading a control stops the
        ' list after the last complete entry.
        Try
            ' Settings load before either list is replaced. If this call throws, both lists keep
            ' what the previous run left in them.
            Dim reportSettings As String = LoadReportSettings()
            ' The outer list is assigned before it is filled, so after an exception it keeps the
            ' entries added so far, which is fewer than 21.
            _footNoteNodes = ListFactory.CreateStyle()
            ' A fresh _currentRows collects the first entry's three slots before that entry is
            ' stored.
            _currentRows = ListFactory.CreateStyle()

            ' The entry order is the contract for these lists. Insert new entries only where the
            ' reader of the list expects them.
            Dim meetingCodeIndex As Integer = ListIndexer.Add(_currentRows, _meetingCode)
            ' Every entry keeps the same three-slot order: a code or tag, then its value, then a
            ' format setting.
            Dim reportTitleIndex As Integer = ListIndexer.Add(_currentRows, ReportTitle)
            ' The third slot gets the default date format in every entry except the three P date
            ' entries.
            Dim val As Integer = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)

            ' _currentRows is replaced with a new list after each entry is stored rather than
            ' cleared. Clearing it would also empty the stored entry if the outer list holds the
            ' same instance.
            Dim AddValueToGrid As Integer = ListIndexer.Add(_footNoteNodes, _currentRows)

            _currentRows = ListFactory.CreateStyle()
            Dim cellValueIndex As Integer = ListIndexer.Add(_currentRows, _cellValue)
            ' CompanyName is read once, when this entry is built, so the list keeps the value from
            ' this call.
            Dim companyNameIndex As Integer = ListIndexer.Add(_currentRows, CompanyName)
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)

            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)


            _currentRows = ListFactory.CreateStyle()
            ' Only this fixed entry passes its first slot through ValueUnwrapper.GetObject, the
            ' same unwrapping applied to every control tag further down.
            Dim clipboardIndex As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(_clipboardValue))
            Dim compositeKeyIndex As Integer = ListIndexer.Add(_currentRows, CompositeKey)
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)

            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)

            _currentRows = ListFactory.CreateStyle()
            Dim openingCodeIndex As Integer = ListIndexer.Add(_currentRows, _openingCode)
            ' The fourth entry pairs the opening code with the closing code, so neither slot is a
            ' display value.
            Dim closingCodeIndex As Integer = ListIndexer.Add(_currentRows, _closingCode)
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)


            _currentRows = ListFactory.CreateStyle()
            Dim cellAddressIndex As Integer = ListIndexer.Add(_currentRows, _cellAddress)
            ' NatureOfReport is read here as it stands. Nothing in this method assigns it first.
            Dim natureOfReportIndex As Integer = ListIndexer.Add(_currentRows, NatureOfReport)
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)

            _currentRows = ListFactory.CreateStyle()
            Dim categoryCodeIndex As Integer = ListIndexer.Add(_currentRows, _categoryCode)
            ' ReportPeriodType is read here, before the combo check further down may reassign it.
            ' Entry 6 can therefore hold the previous period type while entry 12 holds the new
            ' one.
            Dim periodTypeIndex As Integer = ListIndexer.Add(_currentRows, ReportPeriodType)
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)

            _currentRows = ListFactory.CreateStyle()
            Dim cxyCodeIndex As Integer = ListIndexer.Add(_currentRows, _cxyCode)
            ' ReportDate closes the seven fixed entries. Every entry after this one depends on the
            ' state of a control or of the combo.
            Dim reportDateIndex As Integer = ListIndexer.Add(_currentRows, ReportDate)
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)

            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)

            ' headingText stays unassigned until just before the period type entry, where it gets
            ' ReportHeading.
            Dim headingText As String

            ' A checked picker contributes its date formatted with a fixed pattern. An unchecked
            ' one contributes an empty text, and the tag is written either way, so the entry count
            ' stays the same.
            If DatePickerCheckedReader.IsChecked(dte_CStart) Then
                ' Checked and unchecked branches build the same three-slot shape, so entry 8 is
                ' always the C start date and entry 9 always the C end date.
                _currentRows = ListFactory.CreateStyle()
                ' The tag goes in the first slot of the entry, so each picker's Tag has to be set
                ' to its element code before this runs.
                Dim dteCStart As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CStart)))
                ' All eight date entries format with this one configured pattern, so changing it
                ' changes every date text together.
                Dim dteCStartstr As Integer = ListIndexer.Add(_currentRows, DateTextFormatter.Format(DatePickerValueReader.GetValue(dte_CStart), ManifestDataHolder.GetString2(618963)))
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else

                _currentRows = ListFactory.CreateStyle()
                Dim dteCStart As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CStart)))
                ' An unchecked picker gives an empty string rather than Nothing, so the value slot
                ' always holds a string.
                Dim dteCNulll As Integer = ListIndexer.Add(_currentRows, "")
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            End If

            ' Each picker is tested on its own, so any mix of checked and unchecked C dates keeps
            ' entries 8 to 10 in place.
            If DatePickerCheckedReader.IsChecked(dte_CEnd) Then
                _currentRows = ListFactory.CreateStyle()
                Dim dteCEnd As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CEnd)))
                Dim dteCEndStr As Integer = ListIndexer.Add(_currentRows, DateTextFormatter.Format(DatePickerValueReader.GetValue(dte_CEnd), ManifestDataHolder.GetString2(618963)))
                Dim val4 As Integer = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else
                _currentRows = ListFactory.CreateStyle()
                Dim dteCEnd As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CEnd)))
                Dim ddteCEndNull As Integer = ListIndexer.Add(_currentRows, "")
                Dim val4 As Integer = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            End If

            If DatePickerCheckedReader.IsChecked(dte_CMeetng) Then
                _currentRows = ListFactory.CreateStyle()
                ' The meeting date entry follows the same tag, text and date-format layout as the
                ' C start and end entries.
                Dim dteCMeetng As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CMeetng)))
                Dim dteCMeetngstr As Integer = ListIndexer.Add(_currentRows, DateTextFormatter.Format(DatePickerValueReader.GetValue(dte_CMeetng), ManifestDataHolder.GetString2(618963)))
                Dim val5 As Integer = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else

                _currentRows = ListFactory.CreateStyle()
                Dim dteCMeetngdate As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CMeetng)))
                Dim dteCMeetngNull As Integer = ListIndexer.Add(_currentRows, "")
                Dim val5 As Integer = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            End If

            ' Text at or below the configured length counts as absent and is written as an empty
            ' value, while the tag entry is still added.
            If CountChecker.Len(StringConverter2.AsString(TextBoxReader.GetText(txt_period))) > ManifestKeyHolder.GetInt(592864) Then
                ' For example, with a configured length of 0, a one-character period is written
                ' and an empty one is blanked. With 2, a two-character period is blanked too.
                _currentRows = ListFactory.CreateStyle()
                Dim textPeriod As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(txt_period)))
                ' The value slot takes the text as read from the box, not the converted string
                ' used in the length test.
                Dim textPeriodstrg As Integer = ListIndexer.Add(_currentRows, TextBoxReader.GetText(txt_period))
                Dim val6 As Integer = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else
                _currentRows = ListFactory.CreateStyle()
                Dim textPeriodPeriod As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(txt_period)))
                Dim textPeriodPeriodnull As Integer = ListIndexer.Add(_currentRows, "")
                Dim val6 As Integer = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            End If

            ' The heading defaults to ReportHeading and is blanked only for the second configured
            ' combo index.
            headingText = ReportHeading
            ' The new list is made before the combo check. The check only writes ReportPeriodType
            ' and headingText and adds nothing to the list.
            _currentRows = ListFactory.CreateStyle()
            ' Index 0 and one configured index each set ReportPeriodType. Any other index leaves
            ' the field's previous value unchanged.
            If ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = 0 Then
                ' Index 0 leaves headingText as ReportHeading.
                ReportPeriodType = ManifestDataHolder.GetString2(218516)
            ElseIf ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = ManifestKeyHolder.GetInt(592868) Then
                ' This is the only path that blanks the heading, so the heading entry holds empty
                ' text only for this index.
                ReportPeriodType = ManifestDataHolder.GetString2(583043)
                headingText = ""
            End If

            ' This entry reuses _categoryCode as its first slot, the same code as entry 6. A
            ' reader keyed on code sees two entries with it.
            Dim SrNumber As Integer = ListIndexer.Add(_currentRows, _categoryCode)
            ' The assignment above changes the field itself, so the new period type persists after
            ' this method, and a later call's entry 6 starts from it.
            Dim SrNumberValue As Integer = ListIndexer.Add(_currentRows, ReportPeriodType)
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)

            _currentRows = ListFactory.CreateStyle()
            Dim cellFormulaIndex As Integer = ListIndexer.Add(_currentRows, _cellFormula)
            ' headingText fills entry 13 here, either empty or ReportHeading as chosen above.
            Dim headingIndex As Integer = ListIndexer.Add(_currentRows, headingText)
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)

            _currentRows = ListFactory.CreateStyle()
            Dim detailCodeIndex As Integer = ListIndexer.Add(_currentRows, _detailCode)
            ' The second slot here is fixed text, not a form value.
            Dim detailTextIndex As Integer = ListIndexer.Add(_currentRows, ManifestDataHolder.GetString2(317176))
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)

            _currentRows = ListFactory.CreateStyle()
            ' Entry 15 pairs _noteBody with the settings text.
            Dim noteBodyIndex As Integer = ListIndexer.Add(_currentRows, _noteBody)
            ' Settings are loaded again here, and this call's result is what goes into the entry.
            Dim settingsIndex As Integer = ListIndexer.Add(_currentRows, LoadReportSettings())
            val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
            AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)

            ' The three P date entries carry the number format setting in their third slot, while
            ' every other entry carries the date format.
            If DatePickerCheckedReader.IsChecked(dte_PStart) Then
                _currentRows = ListFactory.CreateStyle()
                ' The P dates use the same tag and pattern scheme as the C dates, with each entry
                ' written whether or not its picker is checked.
                Dim dteCPbeg As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_PStart)))
                Dim dteCPbeg1 As Integer = ListIndexer.Add(_currentRows, DateTextFormatter.Format(DatePickerValueReader.GetValue(dte_PStart), ManifestDataHolder.GetString2(618963)))
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultNumberFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else
                _currentRows = ListFactory.CreateStyle()
                Dim dteCPbeg As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_PStart)))
                Dim dteCPbegNull As Integer = ListIndexer.Add(_currentRows, "")
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultNumberFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            End If

            If DatePickerCheckedReader.IsChecked(dte_PEnd) Then
                _currentRows = ListFactory.CreateStyle()
                ' Entry 17 holds the P end date and keeps its position whether or not its picker
                ' is checked.
                Dim dteCPENd As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_PEnd)))
                Dim dteCPENd1 As Integer = ListIndexer.Add(_currentRows, DateTextFormatter.Format(DatePickerValueReader.GetValue(dte_PEnd), ManifestDataHolder.GetString2(618963)))
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultNumberFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else
                _currentRows = ListFactory.CreateStyle()
                Dim dteCPENd As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_PEnd)))
                Dim dteCPENdNull As Integer = ListIndexer.Add(_currentRows, "")
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultNumberFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            End If

            If DatePickerCheckedReader.IsChecked(dte_PMeetng) Then
                _currentRows = ListFactory.CreateStyle()
                Dim dte_PMeetngDate As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_PMeetng)))
                Dim dte_PMeetng1 As Integer = ListIndexer.Add(_currentRows, DateTextFormatter.Format(DatePickerValueReader.GetValue(dte_PMeetng), ManifestDataHolder.GetString2(618963)))
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultNumberFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else
                _currentRows = ListFactory.CreateStyle()
                Dim dte_PMeetngDate As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_PMeetng)))
                Dim dte_PMeetngNull As Integer = ListIndexer.Add(_currentRows, "")
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultNumberFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            End If

            ' Same length rule as the period text. An empty or short serial text is written as an
            ' empty value under the control's tag.
            If CountChecker.Len(StringConverter2.AsString(TextBoxReader.GetText(txt_Srn1))) > ManifestKeyHolder.GetInt(592872) Then
                _currentRows = ListFactory.CreateStyle()
                Dim txt_Srn2 As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(txt_Srn1)))
                ' The serial entry goes back to the date format in its third slot, as does every
                ' entry after the P dates.
                Dim txt_Srn1strg As Integer = ListIndexer.Add(_currentRows, TextBoxReader.GetText(txt_Srn1))
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else
                _currentRows = ListFactory.CreateStyle()
                Dim NullString As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(txt_Srn1)))
                Dim Null2 As Integer = ListIndexer.Add(_currentRows, "")
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)

            End If

            ' The closure end entry is added before the closure start entry. Swapping these blocks
            ' changes entry positions 20 and 21.
            If DatePickerCheckedReader.IsChecked(dte_CClosureEnd) Then
                _currentRows = ListFactory.CreateStyle()
                ' Entry 20 holds the closure end date, with its tag written in both branches.
                Dim closureEndTag As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CClosureEnd)))
                Dim closureEndText As Integer = ListIndexer.Add(_currentRows, DateTextFormatter.Format(DatePickerValueReader.GetValue(dte_CClosureEnd), ManifestDataHolder.GetString2(618963)))
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else
                _currentRows = ListFactory.CreateStyle()
                Dim closureEndTag As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CClosureEnd)))
                Dim closureEndNull As Integer = ListIndexer.Add(_currentRows, "")
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            End If

            ' The closure start date is entry 21, the last one, so after this block the list holds
            ' 21 entries when nothing has thrown.
            If DatePickerCheckedReader.IsChecked(dte_CClosureStart) Then
                _currentRows = ListFactory.CreateStyle()
                Dim closureStartTag As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CClosureStart)))
                Dim closureStartText As Integer = ListIndexer.Add(_currentRows, DateTextFormatter.Format(DatePickerValueReader.GetValue(dte_CClosureStart), ManifestDataHolder.GetString2(618963)))
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            Else
                _currentRows = ListFactory.CreateStyle()
                Dim closureStartTag As Integer = ListIndexer.Add(_currentRows, ValueUnwrapper.GetObject(ControlTagReader2.GetTag(dte_CClosureStart)))
                Dim closureStartNull As Integer = ListIndexer.Add(_currentRows, "")
                val = ListIndexer.Add(_currentRows, AppSettings.DefaultDateFormat)
                AddValueToGrid = ListIndexer.Add(_footNoteNodes, _currentRows)
            End If

        Catch ex As Exception
            ' As in PopulateReportRows, the error is logged and recovery runs. _footNoteNodes is
            ' left with the entries built so far, and _currentRows is left with the entry that was
            ' in progress.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

End Class
