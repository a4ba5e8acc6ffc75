Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the error table behind App.ReportStateOne.Connection in four passes: taxonomy
    ''' rows, paired code totals, detail rows, then type rows. Every error row is filled with
    ''' five values, the last being the WebCombo1 selection. The taxonomy pass and the type pass
    ''' have no per-row Try, so one failing row there ends the whole method through the outer
    ''' Catch and skips every pass after it. The code-total checks catch per pair and the detail
    ''' pass catches per row, so they carry on past a failure.
    ''' </summary>
    Private Sub GenerateXmlRecords()
        ' Everything in the method runs inside this Try, including creating the table and adding
        ' its columns. If creating the table or any of the five columns throws, control jumps to
        ' the final Catch before any pass runs. ReportStateOne.Connection then keeps whatever was
        ' assigned by that point, which may be a table with fewer than five columns. All three
        ' passes share this one handler, so a failure that escapes the taxonomy pass also stops
        ' the detail and type passes.
        Try
            ' All columns and error rows below go to the object assigned here, so this must
            ' run before any AddColumn or AddRow. Moving it later would send them to the
            ' previous value of ReportStateOne.Connection.
            App.ReportStateOne.Connection = App.DataTableFactory.Create()
            ' The five columns are added in this order, and every values array below fills
            ' five slots by index. Keep this order and the slot indices in step when adding or
            ' moving a column. Columns one, two, three and five resolve their type from the
            ' same manifest string, while column four uses another. The value placed in the
            ' fourth slot has to suit that type, whether it is a parsed integer, a
            ' ManifestKeyHolder number or a copied field.
            Dim column1 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.Connection), App.ManifestDataHolder.GetString2(12515), App.TypeResolver2.Resolve(App.ManifestDataHolder.GetString2(12530)))
            ' Each AddColumn call fetches the column collection from ReportStateOne.Connection
            ' again through SchemaReader.GetColumns, so all five columns land on the table created
            ' just above. This column is named with string 12557. The detail pass later reads a
            ' field of that same name on each detail row and puts its key form into the second
            ' slot, so in those rows this column holds the detail row's kind.
            Dim column2 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.Connection), App.ManifestDataHolder.GetString2(12557), App.TypeResolver2.Resolve(App.ManifestDataHolder.GetString2(12530)))
            ' The third column shares type string 12530 with columns one, two and five. The passes
            ' fill this slot with different things: a copied row field, a fixed manifest string,
            ' or one code of a total pair. Whatever arrives here has to suit the type that 12530
            ' resolves to.
            Dim column3 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.Connection), App.ManifestDataHolder.GetString2(12574), App.TypeResolver2.Resolve(App.ManifestDataHolder.GetString2(12530)))
            ' After this point the method reaches each column only by its slot index in a values
            ' array, never through the column1 to column5 variables. Renaming one of these
            ' variables changes no error row, but changing the order of these five calls shifts
            ' which slot lands in which column.
            Dim column4 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.Connection), App.ManifestDataHolder.GetString2(12589), App.TypeResolver2.Resolve(App.ManifestDataHolder.GetString2(12600)))
            ' Every pass fills the fifth column with the WebCombo1 selection. Its type is resolved
            ' from 12530, like columns one to three, so the value GetSelection returns has to fit
            ' that type.
            Dim column5 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.Connection), App.ManifestDataHolder.GetString2(12625), App.TypeResolver2.Resolve(App.ManifestDataHolder.GetString2(12530)))
            ' This is the filter value for the taxonomy selection below and is read nowhere
            ' else.
            Dim blankValue As String = ""
            ' Only the type-row loop and the reset just before it assign entryKind; the taxonomy
            ' and detail passes never read it. Until the first type row is handled it holds no
            ' assigned value, so code that read it earlier would see Nothing.
            Dim entryKind As String
            ' Taxonomy rows come from the export dataset as it stands when this runs. The
            ' filter combines a field name, blankValue and a trailing part, so changing
            ' blankValue changes which rows this pass sees.
            Dim taxonomyRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(613567)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12669), blankValue, App.ManifestDataHolder.GetString2(12688)))
            ' i, taxonomyRow, memberName and elementName are declared once, outside the loop, and
            ' reused for every taxonomy row. Only the count-range branch writes memberName, and
            ' only the ElseIf branch writes elementName, each right before it is read. No name cut
            ' from one row can therefore reach another row's message.
            Dim i As Integer
            Dim taxonomyRow As DataRow
            Dim memberName, elementName As String
            ' The upper bound is Length - 1, and the start and step come from
            ' ManifestKeyHolder, so those two values decide which taxonomy rows are visited.
            ' On an empty selection the bound is -1, and the body does not run as long as the
            ' start is zero or more and the step is positive. No Try sits inside this loop, so
            ' an exception on any taxonomy row skips the rest of this pass and all later
            ' passes.
            For i = App.ManifestKeyHolder.GetInt(553256) To taxonomyRows.Length - 1 Step App.ManifestKeyHolder.GetInt(553652)
                ' VB evaluates a For loop's start, bound and step once, on entry, so
                ' taxonomyRows.Length stays fixed for the whole pass and i cannot run past the
                ' selection. If the start read from ManifestKeyHolder were below zero, this
                ' indexing would throw. This pass has no inner Try, so that would end the method
                ' at the final Catch.
                taxonomyRow = taxonomyRows(i)
                ' A row with a non-empty value in this field goes to the count-range check. A
                ' row whose value is empty takes the ElseIf and is matched by element name
                ' instead. The compare flag is derived from a ManifestKeyHolder value, not
                ' fixed here.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12691))))), "", App.ManifestKeyHolder.GetInt(553260) <> 0) <> 0 Then
                    ' The same selection on table 12130 is evaluated twice, once per bound,
                    ' and each evaluation runs the query again. A row is reported only when
                    ' the count is above the first ManifestKeyHolder bound and no more than
                    ' the second; a count equal to the lower bound is not reported.
                    If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12743)))), App.ManifestDataHolder.GetString2(12766))).Length > App.ManifestKeyHolder.GetInt(553264) Then
                        ' This second count runs only after the first one has passed. For example,
                        ' if the two bounds read 0 and 1, a key with exactly one match in table
                        ' 12130 is reported. A key with no match fails the first test, and a key
                        ' with two matches fails this one. The two selections are separate
                        ' queries, so changing the filter in only one of them would compare counts
                        ' taken from different sets.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12743)))), App.ManifestDataHolder.GetString2(12766))).Length <= App.ManifestKeyHolder.GetInt(553268) Then
                            ' memberName is cut from the key in two steps: a substring from
                            ' one offset, then a second cut at the position IndexFinder
                            ' reports for the marker string. elementName is cut the same way,
                            ' but its offsets are read under separate ManifestKeyHolder keys,
                            ' so changing one does not change the other.
                            memberName = App.StringSlicer.Substring(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12743))), App.ManifestKeyHolder.GetInt(553272))
                            ' IndexFinder searches the text already shortened by the first cut, so
                            ' the position it returns counts from that shortened text, not from
                            ' the full key. The start offset under 553276 applies to the same
                            ' shortened text. Changing the first offset, under 553272, moves both
                            ' where the marker is found and where the name begins.
                            memberName = App.SubstringExtractor.Slice(memberName, App.ManifestKeyHolder.GetInt(553276), App.IndexFinder.IndexOf(memberName, App.ManifestDataHolder.GetString2(12799)))
                            ' The row collection is fetched from ReportStateOne.Connection each
                            ' time an error is added, not once at the top. Every AddRow in the
                            ' method therefore writes to the table Connection holds at that
                            ' moment, which is the table created at the start as long as nothing
                            ' in between reassigns it.
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            ' VB sizes an array by its upper bound, so subtracting one gives
                            ' exactly as many slots as the value read; for example, a value of
                            ' 3 gives indices 0 to 2. Every values array in this method is
                            ' sized this way.
                            Dim values(App.ManifestKeyHolder.GetInt(553280) - 1) As Object
                            ' The first slot holds the message built by FilterBuilder3 around
                            ' the cut name. The third slot is copied from the taxonomy row,
                            ' and the fourth is a fixed ManifestKeyHolder number rather than a
                            ' row value.
                            values(App.ManifestKeyHolder.GetInt(553284)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), memberName, App.ManifestDataHolder.GetString2(12841))
                            ' The second slot gets manifest string 12868. The code-total pair rows
                            ' and the ToText-filtered element branches further down use the same
                            ' string there. All those rows share one value in the second column,
                            ' while the other element branches write 12983, 13180, 13338 or 13435.
                            values(App.ManifestKeyHolder.GetInt(553288)) = App.ManifestDataHolder.GetString2(12868)
                            ' Field 12887 goes into the row exactly as GetColumnValue returns it.
                            ' Unlike key field 12743, which feeds the filters above, it does not
                            ' pass through SessionState.Clean or ToStr, so its value must already
                            ' suit the type of the third column.
                            values(App.ManifestKeyHolder.GetInt(553292)) = App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12887))
                            ' The fourth slot holds the number stored under key 553300, not data
                            ' from the row. Every error from this branch therefore carries the
                            ' same fourth value, whichever taxonomy row triggered it.
                            values(App.ManifestKeyHolder.GetInt(553296)) = App.ManifestKeyHolder.GetInt(553300)
                            ' Each error row carries the WebCombo1 selection as read at the
                            ' moment the row is added.
                            values(App.ManifestKeyHolder.GetInt(553304)) = App.ComboSelection.GetSelection(WebCombo1)
                            ' AddRow appends the filled array to the collection taken from
                            ' ReportStateOne.Connection. A slot index read from ManifestKeyHolder
                            ' that falls outside the array throws at its assignment above, before
                            ' this line. Without an inner Try, that ends the whole method instead
                            ' of skipping just this row.
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    End If
                ElseIf App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12743)))), App.ManifestDataHolder.GetString2(12766))).Length <> 0 Then
                    ' Reached only when the field tested above is empty and table 12130 has at
                    ' least one match for this row's key. A row with no match adds nothing in
                    ' this pass.
                    elementName = App.StringSlicer.Substring(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12743))), App.ManifestKeyHolder.GetInt(553308))
                    ' This is the same two-step cut as memberName, so element names are
                    ' compared below only after that cut.
                    elementName = App.SubstringExtractor.Slice(elementName, App.ManifestKeyHolder.GetInt(553312), App.IndexFinder.IndexOf(elementName, App.ManifestDataHolder.GetString2(12799)))
                    ' Element names are tested in order and the first match wins. A name
                    ' matching none of them adds no row.
                    If App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(12913), App.ManifestKeyHolder.GetInt(553316) <> 0) = 0 Then
                        ' This test counts every row in the table rather than a filtered
                        ' selection. The error is added only when the table is completely
                        ' empty, so any single row there suppresses it.
                        If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12940)))) = 0 Then
                            ' Reached only when elementName equals string 12913 and table 12940 is
                            ' empty. elementName has been through the same two-step cut as
                            ' memberName, so the comparison uses the cut text, never the full key
                            ' held in field 12743.
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            ' If the size read here were 0, the declaration would become
                            ' values(-1). VB accepts that as an empty array, so the first slot
                            ' assignment below would throw and, with no Try in this pass, end the
                            ' method at the final Catch. A size of 5 gives slots 0 to 4, one per
                            ' column.
                            Dim values(App.ManifestKeyHolder.GetInt(553320) - 1) As Object
                            ' The third slot here is key field 12743 itself, where the
                            ' count-range branch copied field 12887.
                            values(App.ManifestKeyHolder.GetInt(553324)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            ' The second slot here is string 12983, not the 12868 used by the
                            ' count-range branch, so the second column tells rows from this check
                            ' apart from count-range rows.
                            values(App.ManifestKeyHolder.GetInt(553328)) = App.ManifestDataHolder.GetString2(12983)
                            values(App.ManifestKeyHolder.GetInt(553332)) = App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12743))
                            ' This fixed fourth value is read under key 553340, separate from the
                            ' 553300 used by the count-range branch, so each branch can carry its
                            ' own number in that column.
                            values(App.ManifestKeyHolder.GetInt(553336)) = App.ManifestKeyHolder.GetInt(553340)
                            values(App.ManifestKeyHolder.GetInt(553344)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(13008), App.ManifestKeyHolder.GetInt(553348) <> 0) = 0 Then
                        ' The presence test here is a filtered selection on table 13055 for a
                        ' fixed value, so the error is added only when no row carries that
                        ' value.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13074), App.SessionState.ToStr(App.ManifestDataHolder.GetString2(13095)), App.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' Reached when elementName equals string 13008 and no row of table
                            ' 13055 has value 13095 in field 13074. The filter value goes through
                            ' SessionState.ToStr even though it is already a manifest string.
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553352) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553356)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            ' String 13180 in this second slot is the same manifest string the
                            ' detail pass passes to NormalizeKey when it picks out its third kind
                            ' of detail row.
                            values(App.ManifestKeyHolder.GetInt(553360)) = App.ManifestDataHolder.GetString2(13180)
                            ' The third slot is a fixed manifest string, not a field of the
                            ' taxonomy row.
                            values(App.ManifestKeyHolder.GetInt(553364)) = App.ManifestDataHolder.GetString2(13095)
                            ' The fixed fourth value for this branch comes from key 553372. Each
                            ' element branch reads its own key for this slot, so changing one
                            ' leaves the others untouched.
                            values(App.ManifestKeyHolder.GetInt(553368)) = App.ManifestKeyHolder.GetInt(553372)
                            values(App.ManifestKeyHolder.GetInt(553376)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(13191), App.ManifestKeyHolder.GetInt(553380) <> 0) = 0 Then
                        ' Same table and filter field as the branch above, with a different
                        ' fixed value.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13074), App.SessionState.ToStr(App.ManifestDataHolder.GetString2(13230)), App.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' Reached when elementName equals string 13191 and no row of table
                            ' 13055 has value 13230 in field 13074. Apart from those two strings,
                            ' this branch matches the one before it, including the 13180 second
                            ' slot.
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553384) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553388)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            values(App.ManifestKeyHolder.GetInt(553392)) = App.ManifestDataHolder.GetString2(13180)
                            ' The third slot repeats string 13095, the value tested in the 13008
                            ' branch, not the 13230 tested here. Rows from the 13008 and 13191
                            ' branches therefore share their second and third columns and differ
                            ' only in the element name inside the message.
                            values(App.ManifestKeyHolder.GetInt(553396)) = App.ManifestDataHolder.GetString2(13095)
                            values(App.ManifestKeyHolder.GetInt(553400)) = App.ManifestKeyHolder.GetInt(553404)
                            values(App.ManifestKeyHolder.GetInt(553408)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(13307), App.ManifestKeyHolder.GetInt(553412) <> 0) = 0 Then
                        ' Like the 12940 check, this counts all rows of the table, so any row
                        ' at all suppresses the error.
                        If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13338)))) = 0 Then
                            ' Reached when elementName equals string 13307 and table 13338 holds
                            ' no rows at all.
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553416) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553420)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            ' The second slot is filled from the same manifest string that
                            ' names the table counted above.
                            values(App.ManifestKeyHolder.GetInt(553424)) = App.ManifestDataHolder.GetString2(13338)
                            ' The third slot is a fixed string, shared with the next branch.
                            values(App.ManifestKeyHolder.GetInt(553428)) = App.ManifestDataHolder.GetString2(4552)
                            ' The fixed fourth value for this branch is read under key 553436.
                            values(App.ManifestKeyHolder.GetInt(553432)) = App.ManifestKeyHolder.GetInt(553436)
                            values(App.ManifestKeyHolder.GetInt(553440)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(13367), App.ManifestKeyHolder.GetInt(553444) <> 0) = 0 Then
                        ' This branch counts table 13402 but writes a different string, 13435,
                        ' into the second slot. In the 13307 branch above, the counted table and
                        ' the second slot use the same string, 13338.
                        If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13402)))) = 0 Then
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553448) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553452)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            values(App.ManifestKeyHolder.GetInt(553456)) = App.ManifestDataHolder.GetString2(13435)
                            values(App.ManifestKeyHolder.GetInt(553460)) = App.ManifestDataHolder.GetString2(4552)
                            values(App.ManifestKeyHolder.GetInt(553464)) = App.ManifestKeyHolder.GetInt(553468)
                            values(App.ManifestKeyHolder.GetInt(553472)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(13468), App.ManifestKeyHolder.GetInt(553476) <> 0) = 0 Then
                        ' This and the later branches filter table 12130 on field 13509 with a
                        ' value passed through ToText, where the earlier branches use ToStr.
                        ' The third slot comes from the taxonomy row again.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(13548)), App.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' Reached when elementName equals string 13468 and no row of table
                            ' 12130 has value 13548 in field 13509. The earlier element branches
                            ' look at tables 12940, 13055, 13338 or 13402. This check and the ones
                            ' after it use table 12130, the table the count-range test also
                            ' queries.
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553480) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553484)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            values(App.ManifestKeyHolder.GetInt(553488)) = App.ManifestDataHolder.GetString2(12868)
                            ' Field 12887 is copied into the third slot, as in the count-range
                            ' branch. Together with second slot 12868, rows from this branch match
                            ' count-range rows in the second and third columns and differ in the
                            ' message and the fourth value.
                            values(App.ManifestKeyHolder.GetInt(553492)) = App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12887))
                            values(App.ManifestKeyHolder.GetInt(553496)) = App.ManifestKeyHolder.GetInt(553500)
                            values(App.ManifestKeyHolder.GetInt(553504)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(13912), App.ManifestKeyHolder.GetInt(553508) <> 0) = 0 Then
                        ' This condition is the same as in the next branch; the two differ
                        ' only in the element name that leads here.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(13935)), App.ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            ' The filter's trailing part here is 14665. The other filters on field
                            ' 13509 end with 12688, so this selection is built differently from
                            ' the 13468 check even though it reads the same table and field.
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553512) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553516)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            values(App.ManifestKeyHolder.GetInt(553520)) = App.ManifestDataHolder.GetString2(12868)
                            values(App.ManifestKeyHolder.GetInt(553524)) = App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12887))
                            values(App.ManifestKeyHolder.GetInt(553528)) = App.ManifestKeyHolder.GetInt(553532)
                            values(App.ManifestKeyHolder.GetInt(553536)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(14670), App.ManifestKeyHolder.GetInt(553540) <> 0) = 0 Then
                        ' Reached for element name 14670 rather than 13912. The selection is
                        ' identical to the previous branch, so when table 12130 lacks value 13935,
                        ' a taxonomy row with either name produces an error.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(13935)), App.ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553544) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553548)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            values(App.ManifestKeyHolder.GetInt(553552)) = App.ManifestDataHolder.GetString2(12868)
                            values(App.ManifestKeyHolder.GetInt(553556)) = App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12887))
                            values(App.ManifestKeyHolder.GetInt(553560)) = App.ManifestKeyHolder.GetInt(553564)
                            values(App.ManifestKeyHolder.GetInt(553568)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(14705), App.ManifestKeyHolder.GetInt(553572) <> 0) = 0 Then
                        ' And, unlike AndAlso, evaluates both selections every time. The error
                        ' is added only when each count equals its own exact ManifestKeyHolder
                        ' value; a count above or below either one adds nothing.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(14766)), App.ManifestDataHolder.GetString2(12688))).Length = App.ManifestKeyHolder.GetInt(553576) And App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(15286)), App.ManifestDataHolder.GetString2(12688))).Length = App.ManifestKeyHolder.GetInt(553580) Then
                            ' Both selections look up field 13509 in table 12130, one for value
                            ' 14766 and one for 15286. For example, if both expected counts read
                            ' 0, the error appears only when neither value is present. A single
                            ' match for either value then suppresses it.
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553584) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553588)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            values(App.ManifestKeyHolder.GetInt(553592)) = App.ManifestDataHolder.GetString2(12868)
                            values(App.ManifestKeyHolder.GetInt(553596)) = App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12887))
                            values(App.ManifestKeyHolder.GetInt(553600)) = App.ManifestKeyHolder.GetInt(553604)
                            values(App.ManifestKeyHolder.GetInt(553608)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    ElseIf App.StringComparer.CompareString(elementName, App.ManifestDataHolder.GetString2(15786), App.ManifestKeyHolder.GetInt(553612) <> 0) = 0 Then
                        ' Same two counts and filter values as the branch above, with separate
                        ' ManifestKeyHolder keys for the expected counts.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(14766)), App.ManifestDataHolder.GetString2(12688))).Length = App.ManifestKeyHolder.GetInt(553616) And App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.SessionState.ToText(App.ManifestDataHolder.GetString2(15286)), App.ManifestDataHolder.GetString2(12688))).Length = App.ManifestKeyHolder.GetInt(553620) Then
                            ' Reached for element name 15786. Its expected counts come from keys
                            ' 553616 and 553620, so it can demand different counts from the 14705
                            ' branch even though the two selections are the same.
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553624) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553628)) = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12804), elementName, App.ManifestDataHolder.GetString2(12841))
                            values(App.ManifestKeyHolder.GetInt(553632)) = App.ManifestDataHolder.GetString2(12868)
                            values(App.ManifestKeyHolder.GetInt(553636)) = App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(12887))
                            values(App.ManifestKeyHolder.GetInt(553640)) = App.ManifestKeyHolder.GetInt(553644)
                            values(App.ManifestKeyHolder.GetInt(553648)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    End If
                End If
            Next

            ' The outer Try guards the ReportType read and the branch choice. Each pair check
            ' has its own Try inside, so a failure in one pair is logged and the following
            ' pairs still run.
            Try
                ' This first pair runs for every report type, before ReportType is tested, so its
                ' check happens once whichever arm follows.
                Try
                    ' Both codes of this pair are fixed manifest strings. Unlike the three pairs
                    ' below, the second code here does not depend on the header text.
                    Dim firstCode As String = App.ManifestDataHolder.GetString2(15837)
                    Dim secondCode As String = App.ManifestDataHolder.GetString2(16421)
                    ' SumAmountsForCode returns text, and the pairs are compared as strings.
                    ' Two totals agree only when they come back formatted identically: if one
                    ' side were "100" and the other "100.00", the pair would be reported
                    ' although the amounts are equal. All four sums are computed before the
                    ' comparison, so a failure in any of them leaves this pair without a row.
                    Dim firstPrevious As String = SumAmountsForCode(firstCode, App.AppSettings.Original)
                    ' Each of the four sums is a separate call, with AppSettings.Original or
                    ' AppSettings.Current choosing the period. firstPrevious is compared only with
                    ' secondPrevious, and firstCurrent only with secondCurrent, never across
                    ' periods.
                    Dim firstCurrent As String = SumAmountsForCode(firstCode, App.AppSettings.Current)
                    Dim secondPrevious As String = SumAmountsForCode(secondCode, App.AppSettings.Original)
                    Dim secondCurrent As String = SumAmountsForCode(secondCode, App.AppSettings.Current)
                    ' Or evaluates both comparisons. A mismatch in either the
                    ' AppSettings.Original or the AppSettings.Current period adds a single
                    ' row, and that row does not record which period differed. Each comparison
                    ' result is tested against a value read from ManifestKeyHolder, not
                    ' against a literal.
                    If App.StringComparer.CompareString(firstPrevious, secondPrevious, App.ManifestKeyHolder.GetInt(553656) <> 0) <> App.ManifestKeyHolder.GetInt(553660) Or App.StringComparer.CompareString(firstCurrent, secondCurrent, App.ManifestKeyHolder.GetInt(553664) <> 0) <> App.ManifestKeyHolder.GetInt(553668) Then
                        Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                        Dim values(App.ManifestKeyHolder.GetInt(553672) - 1) As Object
                        ' The message is fixed string 16641 and contains neither total. Only the
                        ' code in the third slot tells which pair the row belongs to.
                        values(App.ManifestKeyHolder.GetInt(553676)) = App.ManifestDataHolder.GetString2(16641)
                        values(App.ManifestKeyHolder.GetInt(553680)) = App.ManifestDataHolder.GetString2(12868)
                        ' The third slot names the second code of the pair; the checks further
                        ' down put the first code there instead.
                        values(App.ManifestKeyHolder.GetInt(553684)) = App.ManifestDataHolder.GetString2(16421)
                        ' The fixed fourth value for this pair comes from key 553692.
                        values(App.ManifestKeyHolder.GetInt(553688)) = App.ManifestKeyHolder.GetInt(553692)
                        values(App.ManifestKeyHolder.GetInt(553696)) = App.ComboSelection.GetSelection(WebCombo1)
                        Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                    End If
                Catch ex As Exception
                    ' The exception is logged and Recover is called. If the failure came
                    ' before AddRow, this pair adds no row, and the method goes on with the
                    ' next check.
                    App.ErrorLogger.LogException(ex)
                    Dim key As Exception = ex
                    ' Recover runs after the exception is logged. If LogException or Recover
                    ' throws here, the exception leaves this inner Catch and reaches the Catch
                    ' that closes the pair group, skipping every remaining pair.
                    App.ErrorHandler.Recover()
                End Try
                ' Both arms run the same three pair checks with the same manifest strings and
                ' the same header test. They differ only in the ManifestKeyHolder keys used
                ' for compare flags, expected results, array sizes and slot indices. A change
                ' to a pair in one arm has to be repeated in the other, or the two report
                ' types will validate differently.
                If App.AppSettings.ReportType = App.ManifestKeyHolder.GetInt(553700) Then
                    ' When ReportType equals the number under 553700, this Try wraps the first of
                    ' the three header-dependent pairs. Its code 16827 is summed against 616527 or
                    ' 616841, depending on the header.
                    Try
                        Dim firstCode As String = App.ManifestDataHolder.GetString2(16827)
                        ' secondCode starts empty, but both arms of the header test assign it
                        ' before use, so SumAmountsForCode never gets the empty starting value.
                        Dim secondCode As String = ""
                        ' The second code of the pair depends on the normalized header text:
                        ' one code when it equals the manifest string, another otherwise. All
                        ' three pair checks use the same header test, each with its own two
                        ' alternatives.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(553704) <> 0) = 0 Then
                            ' A header equal to string 616514 selects code 616527; any other
                            ' header selects 616841.
                            secondCode = App.ManifestDataHolder.GetString2(616527)
                        Else
                            secondCode = App.ManifestDataHolder.GetString2(616841)
                        End If
                        ' If SumAmountsForCode throws for either code, the Catch below runs and
                        ' this pair adds no row. The next pair still runs in its own Try.
                        Dim firstPrevious As String = SumAmountsForCode(firstCode, App.AppSettings.Original)
                        Dim firstCurrent As String = SumAmountsForCode(firstCode, App.AppSettings.Current)
                        Dim secondPrevious As String = SumAmountsForCode(secondCode, App.AppSettings.Original)
                        Dim secondCurrent As String = SumAmountsForCode(secondCode, App.AppSettings.Current)
                        ' The compare flags and expected results are read under 553708 to 553720.
                        ' A mismatch in either period is enough for one row.
                        If App.StringComparer.CompareString(firstPrevious, secondPrevious, App.ManifestKeyHolder.GetInt(553708) <> 0) <> App.ManifestKeyHolder.GetInt(553712) Or App.StringComparer.CompareString(firstCurrent, secondCurrent, App.ManifestKeyHolder.GetInt(553716) <> 0) <> App.ManifestKeyHolder.GetInt(553720) Then
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553724) - 1) As Object
                            ' Message 17541 differs from the first pair's 16641, so the first
                            ' column shows which pair failed.
                            values(App.ManifestKeyHolder.GetInt(553728)) = App.ManifestDataHolder.GetString2(17541)
                            values(App.ManifestKeyHolder.GetInt(553732)) = App.ManifestDataHolder.GetString2(12868)
                            ' The first code goes into the third slot, not the one chosen by
                            ' the header test, so the row looks the same whichever alternative
                            ' was compared.
                            values(App.ManifestKeyHolder.GetInt(553736)) = App.ManifestDataHolder.GetString2(16827)
                            ' The fixed fourth value for this pair is read under key 553744.
                            values(App.ManifestKeyHolder.GetInt(553740)) = App.ManifestKeyHolder.GetInt(553744)
                            values(App.ManifestKeyHolder.GetInt(553748)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    Catch ex As Exception
                        App.ErrorLogger.LogException(ex)
                        Dim key As Exception = ex
                        App.ErrorHandler.Recover()
                    End Try
                    ' Separate Try, so this pair still runs when the previous pair failed.
                    Try
                        ' Second header-dependent pair: code 17883 against 617159 when the header
                        ' matches 616514, or 617473 otherwise.
                        Dim firstCode As String = App.ManifestDataHolder.GetString2(17883)
                        Dim secondCode As String = ""
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(553752) <> 0) = 0 Then
                            secondCode = App.ManifestDataHolder.GetString2(617159)
                        Else
                            secondCode = App.ManifestDataHolder.GetString2(617473)
                        End If
                        Dim firstPrevious As String = SumAmountsForCode(firstCode, App.AppSettings.Original)
                        Dim firstCurrent As String = SumAmountsForCode(firstCode, App.AppSettings.Current)
                        Dim secondPrevious As String = SumAmountsForCode(secondCode, App.AppSettings.Original)
                        Dim secondCurrent As String = SumAmountsForCode(secondCode, App.AppSettings.Current)
                        If App.StringComparer.CompareString(firstPrevious, secondPrevious, App.ManifestKeyHolder.GetInt(553756) <> 0) <> App.ManifestKeyHolder.GetInt(553760) Or App.StringComparer.CompareString(firstCurrent, secondCurrent, App.ManifestKeyHolder.GetInt(553764) <> 0) <> App.ManifestKeyHolder.GetInt(553768) Then
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553772) - 1) As Object
                            ' Message 18283 marks the second pair. The third slot holds its first
                            ' code, 17883.
                            values(App.ManifestKeyHolder.GetInt(553776)) = App.ManifestDataHolder.GetString2(18283)
                            values(App.ManifestKeyHolder.GetInt(553780)) = App.ManifestDataHolder.GetString2(12868)
                            values(App.ManifestKeyHolder.GetInt(553784)) = App.ManifestDataHolder.GetString2(17883)
                            values(App.ManifestKeyHolder.GetInt(553788)) = App.ManifestKeyHolder.GetInt(553792)
                            values(App.ManifestKeyHolder.GetInt(553796)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    Catch ex As Exception
                        App.ErrorLogger.LogException(ex)
                        Dim key As Exception = ex
                        App.ErrorHandler.Recover()
                    End Try
                    Try
                        ' Third header-dependent pair: code 18625 against 617791 or 618105, again
                        ' chosen by the 616514 header test.
                        Dim firstCode As String = App.ManifestDataHolder.GetString2(18625)
                        Dim secondCode As String = ""
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(553800) <> 0) = 0 Then
                            secondCode = App.ManifestDataHolder.GetString2(617791)
                        Else
                            secondCode = App.ManifestDataHolder.GetString2(618105)
                        End If
                        Dim firstPrevious As String = SumAmountsForCode(firstCode, App.AppSettings.Original)
                        Dim firstCurrent As String = SumAmountsForCode(firstCode, App.AppSettings.Current)
                        Dim secondPrevious As String = SumAmountsForCode(secondCode, App.AppSettings.Original)
                        Dim secondCurrent As String = SumAmountsForCode(secondCode, App.AppSettings.Current)
                        If App.StringComparer.CompareString(firstPrevious, secondPrevious, App.ManifestKeyHolder.GetInt(553804) <> 0) <> App.ManifestKeyHolder.GetInt(553808) Or App.StringComparer.CompareString(firstCurrent, secondCurrent, App.ManifestKeyHolder.GetInt(553812) <> 0) <> App.ManifestKeyHolder.GetInt(553816) Then
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553820) - 1) As Object
                            ' Message 19339 marks the third pair. The third slot holds its first
                            ' code, 18625.
                            values(App.ManifestKeyHolder.GetInt(553824)) = App.ManifestDataHolder.GetString2(19339)
                            values(App.ManifestKeyHolder.GetInt(553828)) = App.ManifestDataHolder.GetString2(12868)
                            values(App.ManifestKeyHolder.GetInt(553832)) = App.ManifestDataHolder.GetString2(18625)
                            values(App.ManifestKeyHolder.GetInt(553836)) = App.ManifestKeyHolder.GetInt(553840)
                            values(App.ManifestKeyHolder.GetInt(553844)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    Catch ex As Exception
                        App.ErrorLogger.LogException(ex)
                        Dim key As Exception = ex
                        App.ErrorHandler.Recover()
                    End Try
                Else
                    ' The Else arm is taken for any other ReportType value. It starts with the
                    ' same 16827 pair, the same alternatives and the same message 17541 as the
                    ' first arm. Only the ManifestKeyHolder keys, from 553848 on, are different.
                    Try
                        Dim firstCode As String = App.ManifestDataHolder.GetString2(16827)
                        Dim secondCode As String = ""
                        ' In this arm the compare flag comes from key 553848. The flags under
                        ' 553904 and 553952 below are likewise separate from the first arm's
                        ' 553704, 553752 and 553800.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(553848) <> 0) = 0 Then
                            secondCode = App.ManifestDataHolder.GetString2(616527)
                        Else
                            secondCode = App.ManifestDataHolder.GetString2(616841)
                        End If
                        Dim firstPrevious As String = SumAmountsForCode(firstCode, App.AppSettings.Original)
                        Dim firstCurrent As String = SumAmountsForCode(firstCode, App.AppSettings.Current)
                        Dim secondPrevious As String = SumAmountsForCode(secondCode, App.AppSettings.Original)
                        Dim secondCurrent As String = SumAmountsForCode(secondCode, App.AppSettings.Current)
                        If App.StringComparer.CompareString(firstPrevious, secondPrevious, App.ManifestKeyHolder.GetInt(553860) <> 0) <> App.ManifestKeyHolder.GetInt(553864) Or App.StringComparer.CompareString(firstCurrent, secondCurrent, App.ManifestKeyHolder.GetInt(553868) <> 0) <> App.ManifestKeyHolder.GetInt(553872) Then
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553876) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553880)) = App.ManifestDataHolder.GetString2(17541)
                            values(App.ManifestKeyHolder.GetInt(553884)) = App.ManifestDataHolder.GetString2(12868)
                            values(App.ManifestKeyHolder.GetInt(553888)) = App.ManifestDataHolder.GetString2(16827)
                            values(App.ManifestKeyHolder.GetInt(553892)) = App.ManifestKeyHolder.GetInt(553896)
                            values(App.ManifestKeyHolder.GetInt(553900)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    Catch ex As Exception
                        App.ErrorLogger.LogException(ex)
                        Dim key As Exception = ex
                        App.ErrorHandler.Recover()
                    End Try
                    ' Second pair of the Else arm, with the same codes 17883, 617159 and 617473
                    ' and the same message 18283 as the first arm.
                    Try
                        Dim firstCode As String = App.ManifestDataHolder.GetString2(17883)
                        Dim secondCode As String = ""
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(553904) <> 0) = 0 Then
                            secondCode = App.ManifestDataHolder.GetString2(617159)
                        Else
                            secondCode = App.ManifestDataHolder.GetString2(617473)
                        End If
                        Dim firstPrevious As String = SumAmountsForCode(firstCode, App.AppSettings.Original)
                        Dim firstCurrent As String = SumAmountsForCode(firstCode, App.AppSettings.Current)
                        Dim secondPrevious As String = SumAmountsForCode(secondCode, App.AppSettings.Original)
                        Dim secondCurrent As String = SumAmountsForCode(secondCode, App.AppSettings.Current)
                        If App.StringComparer.CompareString(firstPrevious, secondPrevious, App.ManifestKeyHolder.GetInt(553908) <> 0) <> App.ManifestKeyHolder.GetInt(553912) Or App.StringComparer.CompareString(firstCurrent, secondCurrent, App.ManifestKeyHolder.GetInt(553916) <> 0) <> App.ManifestKeyHolder.GetInt(553920) Then
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553924) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553928)) = App.ManifestDataHolder.GetString2(18283)
                            values(App.ManifestKeyHolder.GetInt(553932)) = App.ManifestDataHolder.GetString2(12868)
                            values(App.ManifestKeyHolder.GetInt(553936)) = App.ManifestDataHolder.GetString2(17883)
                            values(App.ManifestKeyHolder.GetInt(553940)) = App.ManifestKeyHolder.GetInt(553944)
                            values(App.ManifestKeyHolder.GetInt(553948)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    Catch ex As Exception
                        App.ErrorLogger.LogException(ex)
                        Dim key As Exception = ex
                        App.ErrorHandler.Recover()
                    End Try
                    ' Third pair of the Else arm, with the same codes 18625, 617791 and 618105 and
                    ' the same message 19339 as the first arm.
                    Try
                        Dim firstCode As String = App.ManifestDataHolder.GetString2(18625)
                        Dim secondCode As String = ""
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.HeaderText)), App.ManifestDataHolder.GetString2(616514), App.ManifestKeyHolder.GetInt(553952) <> 0) = 0 Then
                            secondCode = App.ManifestDataHolder.GetString2(617791)
                        Else
                            secondCode = App.ManifestDataHolder.GetString2(618105)
                        End If
                        Dim firstPrevious As String = SumAmountsForCode(firstCode, App.AppSettings.Original)
                        Dim firstCurrent As String = SumAmountsForCode(firstCode, App.AppSettings.Current)
                        Dim secondPrevious As String = SumAmountsForCode(secondCode, App.AppSettings.Original)
                        Dim secondCurrent As String = SumAmountsForCode(secondCode, App.AppSettings.Current)
                        If App.StringComparer.CompareString(firstPrevious, secondPrevious, App.ManifestKeyHolder.GetInt(553956) <> 0) <> App.ManifestKeyHolder.GetInt(553960) Or App.StringComparer.CompareString(firstCurrent, secondCurrent, App.ManifestKeyHolder.GetInt(553964) <> 0) <> App.ManifestKeyHolder.GetInt(553968) Then
                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                            Dim values(App.ManifestKeyHolder.GetInt(553972) - 1) As Object
                            values(App.ManifestKeyHolder.GetInt(553976)) = App.ManifestDataHolder.GetString2(19339)
                            values(App.ManifestKeyHolder.GetInt(553980)) = App.ManifestDataHolder.GetString2(12868)
                            values(App.ManifestKeyHolder.GetInt(553984)) = App.ManifestDataHolder.GetString2(18625)
                            values(App.ManifestKeyHolder.GetInt(553988)) = App.ManifestKeyHolder.GetInt(553992)
                            values(App.ManifestKeyHolder.GetInt(553996)) = App.ComboSelection.GetSelection(WebCombo1)
                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                        End If
                    Catch ex As Exception
                        App.ErrorLogger.LogException(ex)
                        Dim key As Exception = ex
                        App.ErrorHandler.Recover()
                    End Try
                End If
            Catch ex As Exception
                ' Reached only by failures outside the inner Trys: reading ReportType or its
                ' ManifestKeyHolder value, or a LogException or Recover call that throws inside an
                ' inner Catch. The remaining pairs are skipped. The detail pass still runs,
                ' because this Catch sits inside the method's outer Try.
                App.ErrorLogger.LogException(ex)
                Dim key As Exception = ex
                App.ErrorHandler.Recover()
            End Try

            ' Detail rows come from table 19681 through RowSelector.SelectRows, with an empty
            ' literal as the second argument and string 19700 as the third. Every lookup below
            ' goes through RowSelector2 instead. The selection is taken once, so rows added to
            ' table 19681 later in the method are not visited.
            Dim detailRows As DataRow() = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19681)), "", App.ManifestDataHolder.GetString2(19700))
            Dim j As Integer
            Dim detailRow As DataRow
            ' These nine arrays are shared across iterations. Each is assigned before it is
            ' read within its own branch, so no result from one detail row reaches the next.
            Dim yearRows, openingRows, closingRows, yearRows2, openingRows2, closingRows2, yearRows3, openingRows3, closingRows3 As DataRow()
            ' The start comes from key 554000 and the step from key 554620. As in the taxonomy
            ' loop, the bound is fixed on entry, and an empty selection runs no iteration.
            For j = App.ManifestKeyHolder.GetInt(554000) To detailRows.Length - 1 Step App.ManifestKeyHolder.GetInt(554620)
                ' The footer and number-field skip tests that follow sit outside the per-row Try.
                ' An exception while reading them leaves the loop for the method's final Catch,
                ' which also skips the whole type pass.
                detailRow = detailRows(j)
                ' Which detail rows are skipped depends on the footer text. When it differs
                ' from the manifest string, rows whose number field equals one
                ' ManifestKeyHolder constant are skipped. When it matches, rows equal to the
                ' constant under another key are skipped instead. The type-row pass applies
                ' only the first of these rules.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.AppSettings.FooterText), App.ManifestDataHolder.GetString2(12435), App.ManifestKeyHolder.GetInt(554004) <> 0) <> 0 Then
                    ' Continue For skips every check for this row, including the Try below, so
                    ' a skipped row never adds an error.
                    If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19725))))) = App.ManifestKeyHolder.GetConstant(554008) Then
                        ' NumberConverter.Format turns field 19725 into text before it is compared
                        ' with the constant under 554008. A row is skipped only when the formatted
                        ' text equals that constant, so a value that formats differently is
                        ' checked as usual.
                        Continue For
                    End If
                ElseIf App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19725))))) = App.ManifestKeyHolder.GetConstant(554016) Then
                    ' When the footer matches string 12435, the skip constant comes from key
                    ' 554016 instead. Under that footer, a row equal to the 554008 constant is
                    ' kept and checked.
                    Continue For
                End If
                ' Per-row Try: a failure on one detail row is logged and the loop moves to the
                ' next row, and errors already added for earlier rows stay.
                Try
                    ' A detail row with a non-empty value in field 19758 is checked by kind. A
                    ' row with an empty value goes to the taxonomy lookup further down, which
                    ' uses a shorter message format.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))))), "", App.ManifestKeyHolder.GetInt(554024) <> 0) <> 0 Then
                        ' The row side goes through Normalize and the constant through
                        ' NormalizeKey. The kind matches only when both normalizers produce
                        ' the same text.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(19789)), App.ManifestKeyHolder.GetInt(554028) <> 0) = 0 Then
                            ' Or evaluates both sides. The single-period check runs when the
                            ' number field equals the constant or when YearOfOperationCheck is
                            ' ticked. Ticking the box therefore forces every row of this kind
                            ' onto the single-period path, and no closing-period error is
                            ' produced for it. The checkbox is read through App.FormRegistry,
                            ' not through Me.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(554032) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXml2017Form.YearOfOperationCheck) Then
                                ' An error here needs two conditions in sequence. First, the
                                ' row is found in table 19827 for AppSettings.Original with
                                ' its flag field equal to the manifest string. Second, it then
                                ' has no entry in table 12130 for that period. A row absent
                                ' from 19827, or present with a different flag, adds nothing.
                                yearRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                ' AndAlso keeps the indexed read of the result from running on
                                ' an empty selection.
                                If yearRows.Length <> 0 AndAlso App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(yearRows(App.ManifestKeyHolder.GetInt(554040)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(554044) <> 0) = 0 Then
                                    ' Only one row of the table 19827 selection has had its flag
                                    ' tested: the row at the index read under 554040. Other
                                    ' matches are ignored. An index past the end throws inside the
                                    ' per-row Try, which skips just this detail row. This step
                                    ' reuses yearRows, discarding the 19827 result.
                                    yearRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                    ' One match in table 12130 for field 19961, keyed by detail
                                    ' field 19982 and AppSettings.Original, is enough to clear the
                                    ' row. Only an empty selection adds an error.
                                    If yearRows.Length = 0 Then
                                        Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                        Dim values(App.ManifestKeyHolder.GetInt(554048) - 1) As Object
                                        ' The message joins a prefix, field 19758, a
                                        ' separator, field 19982 and a suffix. The year and
                                        ' opening checks use suffix 20041 and the closing
                                        ' check a different suffix, which is how the two
                                        ' periods are told apart in the list.
                                        values(App.ManifestKeyHolder.GetInt(554052)) = App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                        ' The second slot holds kind field 12557 in key form, so
                                        ' the error row records which kind led here. The second
                                        ' column is named with that same string.
                                        values(App.ManifestKeyHolder.GetInt(554056)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                        ' The third slot holds field 19982, the same value that
                                        ' was just looked up in table 12130 and found missing.
                                        values(App.ManifestKeyHolder.GetInt(554060)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                        ' The fourth slot is field 20106 parsed as an integer;
                                        ' the second kind writes a ManifestKeyHolder number
                                        ' there instead.
                                        values(App.ManifestKeyHolder.GetInt(554064)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                        values(App.ManifestKeyHolder.GetInt(554068)) = App.ComboSelection.GetSelection(WebCombo1)
                                        Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                    End If
                                End If
                            Else
                                ' Opening and closing checks both run for the same row, so one
                                ' row can add an error for AppSettings.Original and another
                                ' for AppSettings.Current.
                                openingRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19889)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                ' Here the non-empty test and the flag test are nested Ifs rather
                                ' than joined by AndAlso. Either way, the indexed read of
                                ' openingRows runs only when the selection has at least one row.
                                If openingRows.Length <> 0 Then
                                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(openingRows(App.ManifestKeyHolder.GetInt(554072)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(554076) <> 0) = 0 Then
                                        ' The opening step looks in table 12130 for
                                        ' AppSettings.Original on the same key field as the
                                        ' year path.
                                        openingRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                        ' An empty result means detail field 19982 has no entry in
                                        ' table 12130 for AppSettings.Original, the same condition
                                        ' as on the single-period path.
                                        If openingRows.Length = 0 Then
                                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                            Dim values(App.ManifestKeyHolder.GetInt(554080) - 1) As Object
                                            ' This uses the same prefix, separator and suffix
                                            ' 20041 as the single-period message. An
                                            ' opening-period error and a single-period error for
                                            ' the same detail row look alike in the list.
                                            values(App.ManifestKeyHolder.GetInt(554084)) = App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                            values(App.ManifestKeyHolder.GetInt(554088)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                            values(App.ManifestKeyHolder.GetInt(554092)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                            values(App.ManifestKeyHolder.GetInt(554096)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                            values(App.ManifestKeyHolder.GetInt(554100)) = App.ComboSelection.GetSelection(WebCombo1)
                                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                        End If
                                    End If
                                End If
                                ' The closing lookup runs whether or not the opening one found
                                ' anything, and it tests flag field 20119 rather than 19943.
                                closingRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current))
                                ' The closing flag is read from the row at the index under 554104
                                ' of the AppSettings.Current selection, which can be a different
                                ' row of table 19827 from the one whose opening flag was tested.
                                If closingRows.Length <> 0 AndAlso App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(closingRows(App.ManifestKeyHolder.GetInt(554104)), App.ManifestDataHolder.GetString2(20119)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(554108) <> 0) = 0 Then
                                    ' The period filter is AppSettings.Current, so an entry
                                    ' recorded only for AppSettings.Original does not satisfy
                                    ' this check.
                                    closingRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current))
                                    ' An empty result means detail field 19982 has no table 12130
                                    ' entry for AppSettings.Current, even if it has one for
                                    ' AppSettings.Original.
                                    If closingRows.Length = 0 Then
                                        ' Only closing-period errors consult the exclusion
                                        ' list. A key found in SessionState.ResultList
                                        ' suppresses the Current-period error, while the
                                        ' Original-period error for the same row is added
                                        ' regardless.
                                        If Not App.ListContainsChecker.Contains(App.SessionState.ResultList, App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(21130))))) Then
                                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                            Dim values(App.ManifestKeyHolder.GetInt(554112) - 1) As Object
                                            ' The closing message ends with suffix 20128 instead
                                            ' of 20041. The other two kinds use 20313 for their
                                            ' closing message.
                                            values(App.ManifestKeyHolder.GetInt(554116)) = App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20128))
                                            values(App.ManifestKeyHolder.GetInt(554120)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                            values(App.ManifestKeyHolder.GetInt(554124)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                            values(App.ManifestKeyHolder.GetInt(554128)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                            values(App.ManifestKeyHolder.GetInt(554132)) = App.ComboSelection.GetSelection(WebCombo1)
                                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(20197)), App.ManifestKeyHolder.GetInt(554136) <> 0) = 0 Then
                            ' The second kind is picked out by comparing normalized field 12557
                            ' with NormalizeKey of string 20197, the same string the type pass
                            ' writes into its second slot. As for the first kind, either number
                            ' field 19812 or YearOfOperationCheck sends the row to the
                            ' single-period path.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(554140) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXml2017Form.YearOfOperationCheck) Then
                                yearRows2 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                ' The first step checks the same table 19827 flag as for the first
                                ' kind: field 19858 keyed by detail field 19889,
                                ' AppSettings.Original, flag field 19943 against string 19952.
                                If yearRows2.Length <> 0 AndAlso App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(yearRows2(App.ManifestKeyHolder.GetInt(554148)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(554152) <> 0) = 0 Then
                                    ' This step filters on field 13509 through ToText. The
                                    ' opening step below uses 20266 and the closing step uses
                                    ' 13509, both through ToStr.
                                    yearRows2 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.StringConverter2.AsString(App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20214)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.Original))
                                    ' For this kind, an empty result means table 19827 itself has
                                    ' no row with field 13509 equal to detail field 20214 for
                                    ' AppSettings.Original. The second step reads no other table.
                                    If yearRows2.Length = 0 Then
                                        Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                        Dim values(App.ManifestKeyHolder.GetInt(554156) - 1) As Object
                                        values(App.ManifestKeyHolder.GetInt(554160)) = App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                        values(App.ManifestKeyHolder.GetInt(554164)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                        ' This kind puts field 20214 in the third slot, the value
                                        ' used by its second lookup, while the message still
                                        ' quotes field 19982.
                                        values(App.ManifestKeyHolder.GetInt(554168)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20214))
                                        ' This slot gets a fixed number from
                                        ' ManifestKeyHolder, where the other kinds put the
                                        ' parsed 20106 field.
                                        values(App.ManifestKeyHolder.GetInt(554172)) = App.ManifestKeyHolder.GetInt(554176)
                                        values(App.ManifestKeyHolder.GetInt(554180)) = App.ComboSelection.GetSelection(WebCombo1)
                                        Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                    End If
                                End If
                            Else
                                ' The opening step for this kind starts with the same table 19827
                                ' lookup as the first kind, on field 19858 keyed by detail field
                                ' 19889, for AppSettings.Original.
                                openingRows2 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                If openingRows2.Length <> 0 Then
                                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(openingRows2(App.ManifestKeyHolder.GetInt(554184)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(554188) <> 0) = 0 Then
                                        ' The second opening lookup reads table 19827 again, this
                                        ' time field 20266 keyed by detail field 20214, with
                                        ' trailing part 20239. An empty result adds the
                                        ' AppSettings.Original error.
                                        openingRows2 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20266), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20214)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.Original))
                                        If openingRows2.Length = 0 Then
                                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                            Dim values(App.ManifestKeyHolder.GetInt(554192) - 1) As Object
                                            values(App.ManifestKeyHolder.GetInt(554196)) = App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                            values(App.ManifestKeyHolder.GetInt(554200)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                            values(App.ManifestKeyHolder.GetInt(554204)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20214))
                                            values(App.ManifestKeyHolder.GetInt(554208)) = App.ManifestKeyHolder.GetInt(554212)
                                            values(App.ManifestKeyHolder.GetInt(554216)) = App.ComboSelection.GetSelection(WebCombo1)
                                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                        End If
                                    End If
                                End If
                                closingRows2 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current))
                                If closingRows2.Length <> 0 AndAlso App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(closingRows2(App.ManifestKeyHolder.GetInt(554220)), App.ManifestDataHolder.GetString2(20119)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(554224) <> 0) = 0 Then
                                    ' The closing lookup for this kind filters table 19827 on
                                    ' field 13509 through ToStr, keyed by detail field 20214, for
                                    ' AppSettings.Current.
                                    closingRows2 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20214)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.Current))
                                    If closingRows2.Length = 0 Then
                                        ' The exclusion check uses detail field 21130 in
                                        ' normalized key form, the same field the type pass checks
                                        ' against SessionState.ResultList. One entry in that list
                                        ' can suppress closing errors in both passes.
                                        If Not App.ListContainsChecker.Contains(App.SessionState.ResultList, App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(21130))))) Then
                                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                            Dim values(App.ManifestKeyHolder.GetInt(554228) - 1) As Object
                                            ' The closing suffix 20313 is shared with the third
                                            ' kind; the first kind uses 20128.
                                            values(App.ManifestKeyHolder.GetInt(554232)) = App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20313))
                                            values(App.ManifestKeyHolder.GetInt(554236)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                            values(App.ManifestKeyHolder.GetInt(554240)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20214))
                                            values(App.ManifestKeyHolder.GetInt(554244)) = App.ManifestKeyHolder.GetInt(554248)
                                            values(App.ManifestKeyHolder.GetInt(554252)) = App.ComboSelection.GetSelection(WebCombo1)
                                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(13180)), App.ManifestKeyHolder.GetInt(554256) <> 0) = 0 Then
                            ' The third kind is picked out with NormalizeKey of string 13180, the
                            ' string the 13008 and 13191 taxonomy branches write into their second
                            ' slot.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(554260) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXml2017Form.YearOfOperationCheck) Then
                                yearRows3 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                If yearRows3.Length <> 0 AndAlso App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(yearRows3(App.ManifestKeyHolder.GetInt(554268)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(554272) <> 0) = 0 Then
                                    ' The first step still reads table 19827; only this second
                                    ' step moves to table 13055.
                                    yearRows3 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                    ' For this kind, the second step reads table 13055, field
                                    ' 20380, keyed by detail field 19982 for AppSettings.Original.
                                    ' An empty result adds the single-period error.
                                    If yearRows3.Length = 0 Then
                                        Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                        Dim values(App.ManifestKeyHolder.GetInt(554276) - 1) As Object
                                        values(App.ManifestKeyHolder.GetInt(554280)) = App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                        values(App.ManifestKeyHolder.GetInt(554284)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                        values(App.ManifestKeyHolder.GetInt(554288)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                        values(App.ManifestKeyHolder.GetInt(554292)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                        values(App.ManifestKeyHolder.GetInt(554296)) = App.ComboSelection.GetSelection(WebCombo1)
                                        Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                    End If
                                End If
                            Else
                                openingRows3 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                If openingRows3.Length <> 0 Then
                                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(openingRows3(App.ManifestKeyHolder.GetInt(554300)), App.ManifestDataHolder.GetString2(19943)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(554304) <> 0) = 0 Then
                                        ' The opening step for this kind also moves to table
                                        ' 13055, field 20380, for AppSettings.Original.
                                        openingRows3 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original))
                                        If openingRows3.Length = 0 Then
                                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                            Dim values(App.ManifestKeyHolder.GetInt(554308) - 1) As Object
                                            values(App.ManifestKeyHolder.GetInt(554312)) = App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20041))
                                            values(App.ManifestKeyHolder.GetInt(554316)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                            values(App.ManifestKeyHolder.GetInt(554320)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                            values(App.ManifestKeyHolder.GetInt(554324)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                            values(App.ManifestKeyHolder.GetInt(554328)) = App.ComboSelection.GetSelection(WebCombo1)
                                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                        End If
                                    End If
                                End If
                                closingRows3 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19889))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current))
                                If closingRows3.Length <> 0 AndAlso App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(closingRows3(App.ManifestKeyHolder.GetInt(554332)), App.ManifestDataHolder.GetString2(20119)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(554336) <> 0) = 0 Then
                                    ' The closing step reads table 13055, field 20380, for
                                    ' AppSettings.Current. A 13055 entry recorded only for
                                    ' AppSettings.Original does not clear it.
                                    closingRows3 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current))
                                    If closingRows3.Length = 0 Then
                                        ' As for the other kinds, only the closing error is
                                        ' checked against SessionState.ResultList, using detail
                                        ' field 21130 in normalized key form.
                                        If Not App.ListContainsChecker.Contains(App.SessionState.ResultList, App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(21130))))) Then
                                            Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                            Dim values(App.ManifestKeyHolder.GetInt(554340) - 1) As Object
                                            values(App.ManifestKeyHolder.GetInt(554344)) = App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(19999), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19758))), App.ManifestDataHolder.GetString2(20006)), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20313))
                                            values(App.ManifestKeyHolder.GetInt(554348)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                            values(App.ManifestKeyHolder.GetInt(554352)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                            values(App.ManifestKeyHolder.GetInt(554356)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                            values(App.ManifestKeyHolder.GetInt(554360)) = App.ComboSelection.GetSelection(WebCombo1)
                                            Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf App.RowSelector2.Select(dt_taxonomy, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.StringConverter2.AsString(App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))))))), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(554364) Then
                        ' This fallback is reached when detail field 19758 is empty and
                        ' dt_taxonomy has more rows matching field 19982 than the threshold under
                        ' 554364. A row whose kind matches none of the three kinds here adds
                        ' nothing. Unlike the filled-19758 path, it skips the table 19827 flag
                        ' step and looks for the entry directly.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(19789)), App.ManifestKeyHolder.GetInt(554368) <> 0) = 0 Then
                            ' The number field 19812 or YearOfOperationCheck decides between the
                            ' single-period check and the two-period checks, as on the
                            ' filled-19758 path, with the constant read under 554372.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(554372) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXml2017Form.YearOfOperationCheck) Then
                                ' This is the same lookup as the AppSettings.Original check in
                                ' the Else arm. The number field or the checkbox only decides
                                ' whether the AppSettings.Current check also runs.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                                    ' Added when table 12130 has no field 19961 entry for detail
                                    ' field 19982 in AppSettings.Original.
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554380) - 1) As Object
                                    ' Shorter message: prefix 20405, field 19982 and a suffix
                                    ' marking the period, 20440 for AppSettings.Original and
                                    ' 20479 for AppSettings.Current.
                                    values(App.ManifestKeyHolder.GetInt(554384)) = App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                    ' The second slot holds the kind field in key form and the
                                    ' third holds field 19982, matching the filled-19758 path, so
                                    ' only the shorter message tells the two paths apart.
                                    values(App.ManifestKeyHolder.GetInt(554388)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                    values(App.ManifestKeyHolder.GetInt(554392)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                    values(App.ManifestKeyHolder.GetInt(554396)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                    values(App.ManifestKeyHolder.GetInt(554400)) = App.ComboSelection.GetSelection(WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                            Else
                                ' AppSettings.Original and AppSettings.Current are checked
                                ' independently, so one row can add two errors here.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                                    ' Added when table 12130 lacks the AppSettings.Original entry.
                                    ' The AppSettings.Current check below runs whether or not this
                                    ' one added a row.
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554404) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554408)) = App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                    values(App.ManifestKeyHolder.GetInt(554412)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                    values(App.ManifestKeyHolder.GetInt(554416)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                    values(App.ManifestKeyHolder.GetInt(554420)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                    values(App.ManifestKeyHolder.GetInt(554424)) = App.ComboSelection.GetSelection(WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                                ' An entry recorded only for AppSettings.Original does not
                                ' satisfy this check.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19961), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current)).Length = 0 Then
                                    ' This AppSettings.Current error is not checked against
                                    ' SessionState.ResultList, unlike the closing errors on the
                                    ' filled-19758 path, so an excluded key can still appear here.
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554428) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554432)) = App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20479))
                                    values(App.ManifestKeyHolder.GetInt(554436)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                    values(App.ManifestKeyHolder.GetInt(554440)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                    values(App.ManifestKeyHolder.GetInt(554444)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                    values(App.ManifestKeyHolder.GetInt(554448)) = App.ComboSelection.GetSelection(WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(20197)), App.ManifestKeyHolder.GetInt(554452) <> 0) = 0 Then
                            ' The second kind in the fallback, again picked out by NormalizeKey of
                            ' string 20197. Its lookups read table 19827 rather than 12130.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(554456) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXml2017Form.YearOfOperationCheck) Then
                                ' Each lookup for this kind names its filter field separately:
                                ' 20520 here, 20266 for AppSettings.Original and 13509 for
                                ' AppSettings.Current below.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20520), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.Original)).Length = 0 Then
                                    ' Added when table 19827 has no field 20520 entry for detail
                                    ' field 19982, with trailing part 20239, in
                                    ' AppSettings.Original.
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554464) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554468)) = App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                    values(App.ManifestKeyHolder.GetInt(554472)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                    values(App.ManifestKeyHolder.GetInt(554476)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                    values(App.ManifestKeyHolder.GetInt(554480)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                    values(App.ManifestKeyHolder.GetInt(554484)) = App.ComboSelection.GetSelection(WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                            Else
                                ' The AppSettings.Original check of the two-period arm uses field
                                ' 20266, not the 20520 of the single-period check, so ticking
                                ' YearOfOperationCheck also changes which field is searched.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20266), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.Original)).Length = 0 Then
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554488) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554492)) = App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                    values(App.ManifestKeyHolder.GetInt(554496)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                    values(App.ManifestKeyHolder.GetInt(554500)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                    values(App.ManifestKeyHolder.GetInt(554504)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                    values(App.ManifestKeyHolder.GetInt(554508)) = App.ComboSelection.GetSelection(WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                                ' The AppSettings.Current check uses field 13509 through ToStr,
                                ' and no exclusion list is consulted before the row is added.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(13509), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(20239), App.AppSettings.Current)).Length = 0 Then
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554512) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554516)) = App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20479))
                                    values(App.ManifestKeyHolder.GetInt(554520)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                    values(App.ManifestKeyHolder.GetInt(554524)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                    values(App.ManifestKeyHolder.GetInt(554528)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                    values(App.ManifestKeyHolder.GetInt(554532)) = App.ComboSelection.GetSelection(WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(13180)), App.ManifestKeyHolder.GetInt(554536) <> 0) = 0 Then
                            ' The third kind in the fallback, picked out by NormalizeKey of string
                            ' 13180. All its lookups read table 13055, field 20380.
                            If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(554540) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXml2017Form.YearOfOperationCheck) Then
                                ' This is the same lookup as the AppSettings.Original check in
                                ' the Else arm, so ticking YearOfOperationCheck removes only
                                ' the AppSettings.Current check for these rows.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                                    ' Added when table 13055 has no field 20380 entry for detail
                                    ' field 19982 in AppSettings.Original.
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554548) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554552)) = App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                    values(App.ManifestKeyHolder.GetInt(554556)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                    values(App.ManifestKeyHolder.GetInt(554560)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                    values(App.ManifestKeyHolder.GetInt(554564)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                    values(App.ManifestKeyHolder.GetInt(554568)) = App.ComboSelection.GetSelection(WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                            Else
                                ' This is the same AppSettings.Original lookup as in the
                                ' single-period arm, so the two arms differ only in whether the
                                ' AppSettings.Current check below also runs.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554572) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554576)) = App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20440))
                                    values(App.ManifestKeyHolder.GetInt(554580)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                    values(App.ManifestKeyHolder.GetInt(554584)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                    values(App.ManifestKeyHolder.GetInt(554588)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                    values(App.ManifestKeyHolder.GetInt(554592)) = App.ComboSelection.GetSelection(WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                                ' An entry recorded only for AppSettings.Original does not
                                ' satisfy this check.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(20380), App.StringConverter2.AsString(App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982)))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current)).Length = 0 Then
                                    ' As with the other fallback kinds, this AppSettings.Current
                                    ' error is added without consulting SessionState.ResultList.
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554596) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554600)) = App.StringJoiner.Join(App.StringJoiner.Join(App.ManifestDataHolder.GetString2(20405), App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))), App.ManifestDataHolder.GetString2(20479))
                                    values(App.ManifestKeyHolder.GetInt(554604)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(12557)))
                                    values(App.ManifestKeyHolder.GetInt(554608)) = App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(19982))
                                    values(App.ManifestKeyHolder.GetInt(554612)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(20106))))
                                    values(App.ManifestKeyHolder.GetInt(554616)) = App.ComboSelection.GetSelection(WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' The per-row Catch covers everything after the skip tests. A row that throws
                    ' partway keeps any errors it already added, and the loop moves on to the next
                    ' detail row.
                    App.ErrorLogger.LogException(ex)
                    Dim key As Exception = ex
                    ' After Recover the loop continues with the next index. A failure inside
                    ' LogException or Recover here would instead escape to the method's final
                    ' Catch and end the type pass before it starts.
                    App.ErrorHandler.Recover()
                End Try
            Next

            ' entryKind is overwritten at the top of every iteration, so this reset only
            ' matters for code placed between here and the loop.
            entryKind = ""
            ' Type rows come from table 20559 through RowSelector.SelectRows, with strings 618423
            ' and 618861 as arguments. Like the detail rows, they are selected once, before the
            ' loop.
            Dim typeRows As DataRow() = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(618423), App.ManifestDataHolder.GetString2(618861))
            ' There is no per-row Try in this loop. An exception on one type row skips the
            ' remaining type rows and goes straight to the outer Catch.
            For k As Integer = App.ManifestKeyHolder.GetInt(554624) To typeRows.Length - 1 Step App.ManifestKeyHolder.GetInt(554808)
                ' The start comes from key 554624 and the step from key 554808. The bound is fixed
                ' on entry, so an empty selection runs no iteration.
                Dim typeRow As DataRow = typeRows(k)
                Dim isMatch As Boolean = App.ConditionalEqualityChecker.Matches(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(312072), App.ManifestKeyHolder.GetInt(554628) <> 0)
                ' entryKind is empty when the normalized field contains the manifest
                ' substring, and is set to string 20197 otherwise. The branches below test
                ' only for empty, so any non-empty value takes the same path.
                If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(79502))))), App.ManifestDataHolder.GetString2(618886)) Then
                    ' An empty entryKind sends the row to the lookups on field 21130 in tables
                    ' 13055 and 12130.
                    entryKind = ""
                Else
                    ' String 20197 is the one the detail pass passes to NormalizeKey for its
                    ' second kind. A non-empty entryKind sends the row to the lookups on field
                    ' 21113 in tables 12130 and 19827.
                    entryKind = App.ManifestDataHolder.GetString2(20197)
                End If
                ' Only one skip rule applies here, and only when the footer text differs from
                ' the manifest string. When the footer matches, no type row is skipped, unlike
                ' in the detail pass.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.AppSettings.FooterText), App.ManifestDataHolder.GetString2(12435), App.ManifestKeyHolder.GetInt(554632) <> 0) <> 0 Then
                    ' The type pass reads number field 21098 for the skip, not the 19725 the
                    ' detail pass reads, and compares it with the constant under 554636.
                    If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21098))))) = App.ManifestKeyHolder.GetConstant(554636) Then
                        ' A skipped type row adds nothing, and no later check on it runs.
                        Continue For
                    End If
                End If
                ' A type row is checked only when dt_taxonomy has more rows matching its 21113
                ' value than the ManifestKeyHolder threshold; otherwise it adds nothing.
                If App.RowSelector2.Select(dt_taxonomy, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(359951), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(554644) Then
                    ' As in the detail pass, formatted field 19812 equal to the constant under
                    ' 554648, or a ticked YearOfOperationCheck, puts the row on the single-period
                    ' path, where only AppSettings.Original is checked.
                    If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(19812))))) = App.ManifestKeyHolder.GetConstant(554648) Or App.CheckBoxStateReader.IsChecked(App.FormRegistry.GenerateXml2017Form.YearOfOperationCheck) Then
                        ' With an empty entryKind, the row counts as present if either table
                        ' 13055 (field 618905) or table 12130 (field 618936) holds its 21130
                        ' value for the period. The error is added only when both lookups come
                        ' back empty.
                        If App.StringComparer.CompareString(entryKind, "", App.ManifestKeyHolder.GetInt(554656) <> 0) = 0 Then
                            ' The 12130 lookup runs only when 13055 finds nothing, so the
                            ' second query is skipped whenever the first already succeeds.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618905), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                                ' The second lookup reads table 12130, field 618936, with field
                                ' 21130 passed through ToText. It runs only after table 13055 came
                                ' back empty.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618936), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                                    ' Reached only when both tables lack the AppSettings.Original
                                    ' entry for field 21130.
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554660) - 1) As Object
                                    ' The message is field 21130 plus a suffix: 21153 for
                                    ' AppSettings.Original and 21264 for AppSettings.Current.
                                    ' The second slot is always string 20197, whatever
                                    ' entryKind holds, and the fourth slot is field 26016
                                    ' copied as is.
                                    values(App.ManifestKeyHolder.GetInt(554664)) = App.StringJoiner.Join(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21153))
                                    values(App.ManifestKeyHolder.GetInt(554668)) = App.ManifestDataHolder.GetString2(20197)
                                    ' The third slot holds field 21113, the same value that gates
                                    ' the row through dt_taxonomy and drives the lookups for a
                                    ' non-empty entryKind.
                                    values(App.ManifestKeyHolder.GetInt(554672)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))
                                    values(App.ManifestKeyHolder.GetInt(554676)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(26016))
                                    ' This pass reads WebCombo1 through
                                    ' App.FormRegistry.GenerateXml2017Form, while the earlier
                                    ' passes read it through Me. Both give the same selection
                                    ' only when the registry holds this same form instance.
                                    values(App.ManifestKeyHolder.GetInt(554680)) = App.ComboSelection.GetSelection(App.FormRegistry.GenerateXml2017Form.WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                            End If
                        ElseIf App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                            ' The ElseIf above already found nothing in table 12130 on field 19858
                            ' for field 21113. This second lookup does the same in table 19827, so
                            ' the error needs both tables to be empty for AppSettings.Original.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                                Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                Dim values(App.ManifestKeyHolder.GetInt(554684) - 1) As Object
                                values(App.ManifestKeyHolder.GetInt(554688)) = App.StringJoiner.Join(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21153))
                                values(App.ManifestKeyHolder.GetInt(554692)) = App.ManifestDataHolder.GetString2(20197)
                                values(App.ManifestKeyHolder.GetInt(554696)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))
                                values(App.ManifestKeyHolder.GetInt(554700)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(26016))
                                values(App.ManifestKeyHolder.GetInt(554704)) = App.ComboSelection.GetSelection(App.FormRegistry.GenerateXml2017Form.WebCombo1)
                                Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                            End If
                        End If
                    ElseIf App.StringComparer.CompareString(entryKind, "", App.ManifestKeyHolder.GetInt(554708) <> 0) = 0 Then
                        ' On the two-period path with an empty entryKind, the AppSettings.Original
                        ' check uses the same two lookups as the single-period path.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618905), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618936), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                                Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                Dim values(App.ManifestKeyHolder.GetInt(554712) - 1) As Object
                                values(App.ManifestKeyHolder.GetInt(554716)) = App.StringJoiner.Join(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21153))
                                values(App.ManifestKeyHolder.GetInt(554720)) = App.ManifestDataHolder.GetString2(20197)
                                values(App.ManifestKeyHolder.GetInt(554724)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))
                                values(App.ManifestKeyHolder.GetInt(554728)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(26016))
                                values(App.ManifestKeyHolder.GetInt(554732)) = App.ComboSelection.GetSelection(App.FormRegistry.GenerateXml2017Form.WebCombo1)
                                Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                            End If
                        End If
                        ' The period filter is AppSettings.Current here, so an entry recorded
                        ' only for AppSettings.Original does not satisfy this check.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(13055)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618905), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current)).Length = 0 Then
                            ' Table 12130 is queried for AppSettings.Current only when table 13055
                            ' had nothing for that period.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618936), App.SessionState.ToText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current)).Length = 0 Then
                                ' This checks the same SessionState.ResultList as the detail
                                ' pass's closing errors, keyed by field 21130 in normalized key
                                ' form. A listed key suppresses only the AppSettings.Current
                                ' error, never the AppSettings.Original one.
                                If Not App.ListContainsChecker.Contains(App.SessionState.ResultList, App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130))))) Then
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554736) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554740)) = App.StringJoiner.Join(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21264))
                                    values(App.ManifestKeyHolder.GetInt(554744)) = App.ManifestDataHolder.GetString2(20197)
                                    values(App.ManifestKeyHolder.GetInt(554748)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))
                                    values(App.ManifestKeyHolder.GetInt(554752)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(26016))
                                    values(App.ManifestKeyHolder.GetInt(554756)) = App.ComboSelection.GetSelection(App.FormRegistry.GenerateXml2017Form.WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                            End If
                        End If
                    Else
                        ' With a non-empty entryKind, presence is tested on field 21113 in
                        ' tables 12130 and 19827, and the error needs both to be empty.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                            ' The AppSettings.Original error for a non-empty entryKind needs both
                            ' table 12130 and table 19827 to have no field 19858 entry for field
                            ' 21113.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Original)).Length = 0 Then
                                Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                Dim values(App.ManifestKeyHolder.GetInt(554760) - 1) As Object
                                values(App.ManifestKeyHolder.GetInt(554764)) = App.StringJoiner.Join(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21153))
                                values(App.ManifestKeyHolder.GetInt(554768)) = App.ManifestDataHolder.GetString2(20197)
                                values(App.ManifestKeyHolder.GetInt(554772)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))
                                values(App.ManifestKeyHolder.GetInt(554776)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(26016))
                                values(App.ManifestKeyHolder.GetInt(554780)) = App.ComboSelection.GetSelection(App.FormRegistry.GenerateXml2017Form.WebCombo1)
                                Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                            End If
                        End If
                        ' Same rule as the Current check above: an entry for
                        ' AppSettings.Original alone does not count, and the exclusion list
                        ' can still suppress the error.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current)).Length = 0 Then
                            ' Table 19827 is queried for AppSettings.Current only when table 12130
                            ' had nothing for that period.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(19858), App.SessionState.ToStr(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))))), App.ManifestDataHolder.GetString2(19918), App.AppSettings.Current)).Length = 0 Then
                                ' As in the empty-entryKind arm, the exclusion list filters only
                                ' this AppSettings.Current error, using field 21130.
                                If Not App.ListContainsChecker.Contains(App.SessionState.ResultList, App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130))))) Then
                                    Dim rowList As DataRowCollection = App.RowCollectionProvider.GetRows(App.ReportStateOne.Connection)
                                    Dim values(App.ManifestKeyHolder.GetInt(554784) - 1) As Object
                                    values(App.ManifestKeyHolder.GetInt(554788)) = App.StringJoiner.Join(App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(21264))
                                    values(App.ManifestKeyHolder.GetInt(554792)) = App.ManifestDataHolder.GetString2(20197)
                                    values(App.ManifestKeyHolder.GetInt(554796)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(21113))
                                    values(App.ManifestKeyHolder.GetInt(554800)) = App.RowFieldReader.GetColumnValue(typeRow, App.ManifestDataHolder.GetString2(26016))
                                    values(App.ManifestKeyHolder.GetInt(554804)) = App.ComboSelection.GetSelection(App.FormRegistry.GenerateXml2017Form.WebCombo1)
                                    Dim addedRow As DataRow = App.RowAdder.AddRow(rowList, values)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception that escapes a pass ends the method here after logging and
            ' Recover. Rows added before the failure are not removed in this method.
            App.ErrorLogger.LogException(ex)
            Dim key As Exception = ex
            ' After Recover the method returns with the table in whatever state the last pass left
            ' it. A caller sees no sign that a pass was cut short, apart from what LogException
            ' recorded.
            App.ErrorHandler.Recover()
        End Try
    End Sub

End Class
