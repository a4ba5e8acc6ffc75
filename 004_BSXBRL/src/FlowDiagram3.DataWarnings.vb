Partial Public Class FlowDiagram3
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Appends one warning row for each problem found in three passes: the 12650 rows, the
    ''' 19681 role rows and the 20559 rows. Four paired JoinRowValues comparisons run between
    ''' the first and second passes. Results depend on _isReady, FooterText and both
    ''' AppSettings.Original and AppSettings.Current.
    ''' </summary>
    Private Sub SyncDataRows()
        ' The whole method sits in one Try whose Catch is empty. An exception outside the
        ' inner Try blocks ends every later check silently, and the warning rows already added
        ' stay in place. No Exception-derived error leaves this method.
        Try
            ' Every warning in this method is appended to the object created here. This
            ' assignment must therefore come before the column setup and before any check.
            AppHelpers.ReportStateOne.Connection = AppHelpers.DataTableFactory.Create()

            ' The five alert columns are added to the new object before any row is written.
            ' Every warning below fills five slots of an Object array, and one of those slots
            ' holds a number rather than text. ctc3 uses the 12600 type name, while the other
            ' four share 12530.
            Dim ctc0 As DataColumn = AppHelpers.ColumnFactory.Add(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12515), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12530)))
            ' The 12557 string that names this column is also the field read from each role
            ' row for its kind, and that field is written into every role warning.
            Dim ctc1 As DataColumn = AppHelpers.ColumnFactory.Add(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12557), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12530)))
            ' The 12574 column is added the same way as ctc0 and ctc1, with the 12530 type. Each
            ' Add call fetches the column collection of ReportStateOne.Connection again through
            ' SchemaReader instead of keeping it in a variable. All five columns therefore attach
            ' to whatever object Connection holds at that moment, which is the one assigned just
            ' above.
            Dim ctc2 As DataColumn = AppHelpers.ColumnFactory.Add(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12574), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12530)))
            Dim ctc3 As DataColumn = AppHelpers.ColumnFactory.Add(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12589), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12600)))
            ' Five columns are created, and every warning below fills five slots. The slot indices
            ' come from GetInt keys read at each write. No values assignment names a column.
            ' Adding or removing a column here therefore means revisiting every values assignment
            ' in all three passes and in the four comparison blocks.
            Dim ctc4 As DataColumn = AppHelpers.ColumnFactory.Add(AppHelpers.SchemaReader.GetColumns(AppHelpers.ReportStateOne.Connection), AppHelpers.ManifestDataHolder.GetString2(12625), AppHelpers.TypeResolver2.Resolve(AppHelpers.ManifestDataHolder.GetString2(12530)))

            ' rows and values are reassigned for each warning. values is a new array each
            ' time, so any slot not filled for one warning is Nothing rather than a value left
            ' over from the previous warning.
            Dim rows As DataRowCollection
            ' values is declared once and shared by every check in the three loops and the four
            ' comparison blocks. Nothing reads it between warnings. Its contents matter only from
            ' the New Object that starts a warning to the AddRow that ends it.
            Dim values As Object()

            ' This text becomes the middle piece of the filter for parentRows. Any value set
            ' here changes which rows the first loop visits.
            Dim fil201 As String = ""      '各行にドメインと下位階層の抑止要素が記載されているかを検証する

            ' First pass. Reads table 12650, filtered by the fixed pieces 12669 and 12688
            ' around fil201.
            Dim parentRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12650)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12669), fil201, AppHelpers.ManifestDataHolder.GetString2(12688)))
            ' clr0 is the parent row under test in the first pass. Every field read in that loop,
            ' 12691, 12743 and 12887, comes from it. It is replaced at the top of each iteration,
            ' so no rule can see the previous row's values.
            Dim clr0 As DataRow
            ' strvw is reassigned before every use inside the loop, so no value carries over
            ' from one parent row to the next.
            Dim strvw As String
            ' The start and step come from GetInt rather than literals. The loop stops at
            ' parentRows.Length - 1.
            For rowIndex As Integer = AppHelpers.ManifestKeyHolder.GetInt(4980) To parentRows.Length - 1 Step AppHelpers.ManifestKeyHolder.GetInt(5376)
                ' parentRows is indexed directly by rowIndex. When the Select returns no rows, the
                ' upper bound is -1, so with a positive step the body never runs and the first
                ' pass adds no warning. The start value from GetInt(4980) also decides whether the
                ' first element is visited: a start of 1, for instance, would skip parentRows(0).
                clr0 = parentRows(rowIndex)
                ' Rows whose cleaned 12691 field, read as text, differs from the empty string
                ' get the count-range check. All other rows go to the ElseIf, which compares a
                ' key derived from 12743 against a fixed list.
                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12691))))), "", AppHelpers.ManifestKeyHolder.GetInt(4984) <> 0) <> 0 Then
                    ' Warn only when the number of 12130 rows matching this row's 12743 value
                    ' is above GetInt(4988) and no more than GetInt(4992). The same Select
                    ' runs again for the upper bound, so both filters must stay identical.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12743)))), AppHelpers.ManifestDataHolder.GetString2(12766))).Length > AppHelpers.ManifestKeyHolder.GetInt(4988) Then
                        ' Both Selects build the same filter on table 12130 from 12716, ToStr of
                        ' the 12743 value and 12766, so the table is searched twice for one row.
                        ' Take bounds of, say, 1 and 3. A key with 2 or 3 matching rows passes
                        ' both tests and warns, a key with 1 match fails the first test, and a key
                        ' with 4 fails the second. A count outside the range adds nothing, because
                        ' the ElseIf below belongs to the 12691 test, not to these counts.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12743)))), AppHelpers.ManifestDataHolder.GetString2(12766))).Length <= AppHelpers.ManifestKeyHolder.GetInt(4992) Then
                            ' strvw is derived from the 12743 key in two steps. First a
                            ' substring is taken from offset GetInt(4996). Then a replace is
                            ' driven by where the 12799 string occurs in that substring. The
                            ' ElseIf branch below repeats both steps with its own GetInt
                            ' offsets.
                            strvw = AppHelpers.StringSlicer.Substring(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12743))), AppHelpers.ManifestKeyHolder.GetInt(4996))
                            ' IndexOf runs on the already-cut string. The position it returns
                            ' is therefore relative to the substring, not to the full key.
                            strvw = AppHelpers.SubstringExtractor.Substring(strvw, AppHelpers.ManifestKeyHolder.GetInt(5000), AppHelpers.IndexFinder.IndexOf(strvw, AppHelpers.ManifestDataHolder.GetString2(12799)))
                            ' rows is fetched from ReportStateOne.Connection immediately before
                            ' each write rather than once before the loop. Each warning therefore
                            ' goes to whatever object Connection holds at that moment. Within this
                            ' method, that is always the object assigned at the start.
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' VB reads the number in New Object(n) {} as the last index, so
                            ' GetInt(5004) - 1 gives an array of exactly GetInt(5004) slots. A
                            ' result of 5, for instance, gives New Object(4) {} with indices 0 to
                            ' 4. If any slot key below yields 5 or more, the assignment throws. In
                            ' this loop, the exception reaches the outer Catch and ends every
                            ' remaining check.
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5004) - 1) {}
                            ' The message is built with the same BuildFilter helper the
                            ' lookups use. It wraps strvw between the fixed 12804 and 12841
                            ' pieces.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5008)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' The second slot gets the fixed 12868 string. The same string fills
                            ' this slot in the 13468, 13912, 14670, 14705 and 15786 rules and in
                            ' all four comparison blocks. The other first-pass rules write 12983,
                            ' 13180, 13338 or 13435 here instead.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5012)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            ' Here the third slot is the parent row's 12887 field. For the
                            ' 12913 string below, the third slot is the 12743 field instead.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5016)) = AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12887))
                            ' This slot receives a GetInt number, not text. Every warning row
                            ' has one numeric slot like this.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5020)) = AppHelpers.ManifestKeyHolder.GetInt(5024)
                            ' Every warning in this method writes the 12908 string into its
                            ' last filled slot.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5028)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' After AddRow, control falls out of both nested Ifs to Next. The
                            ' count-range branch therefore adds at most one warning per parent row
                            ' and never reaches the fixed-string list below.
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    End If
                ElseIf AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12743)))), AppHelpers.ManifestDataHolder.GetString2(12766))).Length <> 0 Then
                    ' Reached only when the 12691 field equals the empty string and table
                    ' 12130 has at least one row matching the 12743 value. strvw is then
                    ' compared against each fixed string in turn.
                    strvw = AppHelpers.StringSlicer.Substring(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12743))), AppHelpers.ManifestKeyHolder.GetInt(5032))
                    ' The result of this second cut is both the value compared with the fixed list
                    ' and the text placed inside every message in this branch. A change to either
                    ' GetInt offset therefore changes which rule fires and what its warning says
                    ' at the same time.
                    strvw = AppHelpers.SubstringExtractor.Substring(strvw, AppHelpers.ManifestKeyHolder.GetInt(5036), AppHelpers.IndexFinder.IndexOf(strvw, AppHelpers.ManifestDataHolder.GetString2(12799)))
                    ' Each fixed string below has its own test. A strvw that matches none of
                    ' them adds no warning, and the loop moves on.
                    If AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(12913), AppHelpers.ManifestKeyHolder.GetInt(5040) <> 0) = 0 Then
                        ' For this string, the warning depends only on table 12940 having no
                        ' rows at all. The current row's values do not affect the test.
                        If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12940)))) = 0 Then
                            ' rows and values are set only after the 12940 test has passed. A rule
                            ' whose test fails leaves the Connection object unchanged for this
                            ' parent row.
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            ' Each rule sizes its own array from its own GetInt key, 5044 here,
                            ' and reads five more keys for its slot positions. One rule's layout
                            ' can change without touching the others, but all five slot keys of a
                            ' rule must stay below that rule's own size.
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5044) - 1) {}
                            ' Every message in the fixed-string list wraps strvw in 12804 and
                            ' 12841. It therefore shows the key as it was cut from the row, not
                            ' the fixed string it was compared with.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5048)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5052)) = AppHelpers.ManifestDataHolder.GetString2(12983)
                            ' The third slot holds the 12743 field, unlike the other rules in
                            ' this loop, which use 12887 or a fixed string.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5056)) = AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12743))
                            ' The numeric slot takes GetInt(5064). Each rule reads a different key
                            ' for this constant, so two rules of the same shape can still write
                            ' different numbers here.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5060)) = AppHelpers.ManifestKeyHolder.GetInt(5064)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5068)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' Table 12940 is tested as a whole, so every parent row whose key cuts
                            ' to the 12913 string adds its own warning while 12940 is empty. Three
                            ' such rows give three warnings, which differ only where their 12743
                            ' fields and cut keys differ.
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(13008), AppHelpers.ManifestKeyHolder.GetInt(5072) <> 0) = 0 Then
                        ' Warns when table 13055 has no row for the fixed 13095 value. The
                        ' test does not depend on the current row, so every parent row with
                        ' this string repeats it.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13074), AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(13095)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5076) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5080)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            ' The 13180 string in the second slot is also the kind key that the
                            ' role pass matches against the 12557 field through NormalizeKey. The
                            ' 13008 and 13191 rules are the two first-pass rules that write it
                            ' here.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5084)) = AppHelpers.ManifestDataHolder.GetString2(13180)
                            ' The third slot holds the fixed 13095 string, the same value that
                            ' went through ToStr into the filter above. It is not a field of the
                            ' parent row.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5088)) = AppHelpers.ManifestDataHolder.GetString2(13095)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5092)) = AppHelpers.ManifestKeyHolder.GetInt(5096)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5100)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' The 13055 test does not read the parent row. Every parent row whose
                            ' key cuts to the 13008 string therefore adds its own copy of this
                            ' warning while 13055 lacks a 13095 row. Only the message built from
                            ' each row's strvw can differ between the copies.
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(13191), AppHelpers.ManifestKeyHolder.GetInt(5104) <> 0) = 0 Then
                        ' Uses the same table and filter pieces as the previous string, but
                        ' tests the fixed 13230 value.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13074), AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(13230)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' This rule is tested only after strvw has failed to equal the 12913
                            ' and 13008 strings, because ElseIf stops at the first string that
                            ' compares equal. The order of the list therefore decides which rule
                            ' handles a key that two tests would both accept.
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5108) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5112)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5116)) = AppHelpers.ManifestDataHolder.GetString2(13180)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5120)) = AppHelpers.ManifestDataHolder.GetString2(13095)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5124)) = AppHelpers.ManifestKeyHolder.GetInt(5128)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5132)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(13307), AppHelpers.ManifestKeyHolder.GetInt(5136) <> 0) = 0 Then
                        ' Warns when table 13338 is empty. The same 13338 string is written to
                        ' the second slot, and 4552 goes in the third.
                        If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13338)))) = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5140) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5144)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5148)) = AppHelpers.ManifestDataHolder.GetString2(13338)
                            ' Third-slot sources in the first pass differ by rule. The count-range
                            ' rule and the 13468 to 15786 rules use the parent's 12887 field. The
                            ' 12913 rule uses the 12743 field, the 13008 and 13191 rules use the
                            ' fixed 13095 string, and this rule and the 13367 rule use the fixed
                            ' 4552 string.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5152)) = AppHelpers.ManifestDataHolder.GetString2(4552)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5156)) = AppHelpers.ManifestKeyHolder.GetInt(5160)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5164)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(13367), AppHelpers.ManifestKeyHolder.GetInt(5168) <> 0) = 0 Then
                        ' Warns when table 13402 is empty. The second slot gets 13435 rather
                        ' than 13402.
                        If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13402)))) = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5172) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5176)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5180)) = AppHelpers.ManifestDataHolder.GetString2(13435)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5184)) = AppHelpers.ManifestDataHolder.GetString2(4552)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5188)) = AppHelpers.ManifestKeyHolder.GetInt(5192)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5196)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' Like the 13307 rule, this one counts every row of its table. It adds
                            ' its warning once for each parent row with the matching key, for as
                            ' long as table 13402 stays empty.
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(13468), AppHelpers.ManifestKeyHolder.GetInt(5200) <> 0) = 0 Then
                        ' Looks in table 12130 using the 13509 filter with ToText of the fixed
                        ' 13548 value, closed by 12688.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToText(AppHelpers.ManifestDataHolder.GetString2(13548)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                            ' From the 13468 rule on, every rule in the list writes 12868 in the
                            ' second slot and the parent's 12887 field in the third. This is the
                            ' same layout as the count-range branch. Only the lookup above the
                            ' warning and the GetInt keys differ.
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5204) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5208)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5212)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            ' The 12887 field is stored as GetColumnValue returns it, without
                            ' Clean or ToStr, so the warning keeps whatever object the parent row
                            ' holds.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5216)) = AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12887))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5220)) = AppHelpers.ManifestKeyHolder.GetInt(5224)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5228)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(13912), AppHelpers.ManifestKeyHolder.GetInt(5232) <> 0) = 0 Then
                        ' This string and the next one use the identical lookup on 13935
                        ' closed by 14665. Both are held to the same requirement.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToText(AppHelpers.ManifestDataHolder.GetString2(13935)), AppHelpers.ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5236) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5240)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5244)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5248)) = AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12887))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5252)) = AppHelpers.ManifestKeyHolder.GetInt(5256)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5260)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(14670), AppHelpers.ManifestKeyHolder.GetInt(5264) <> 0) = 0 Then
                        ' This lookup is identical to the one for the 13912 string. Both rules
                        ' cannot fire for one parent row, because the ElseIf chain stops at the
                        ' first match. Which of the two fires decides the GetInt keys used for the
                        ' warning's size, slots and numeric value.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToText(AppHelpers.ManifestDataHolder.GetString2(13935)), AppHelpers.ManifestDataHolder.GetString2(14665))).Length = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5268) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5272)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5276)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5280)) = AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12887))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5284)) = AppHelpers.ManifestKeyHolder.GetInt(5288)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5292)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(14705), AppHelpers.ManifestKeyHolder.GetInt(5296) <> 0) = 0 Then
                        ' Both counts must equal their own GetInt targets for the warning to
                        ' be added. And is not short-circuiting, so both Selects run even when
                        ' the first count already differs.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToText(AppHelpers.ManifestDataHolder.GetString2(14766)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = AppHelpers.ManifestKeyHolder.GetInt(5300) And AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToText(AppHelpers.ManifestDataHolder.GetString2(15286)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = AppHelpers.ManifestKeyHolder.GetInt(5304) Then
                            ' Take targets of, say, 1 and 0. The warning then needs exactly one
                            ' 12130 row for the 14766 value and none for the 15286 value. Counts
                            ' of 1 and 1, or 0 and 0, add nothing.
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5308) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5312)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5316)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5320)) = AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12887))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5324)) = AppHelpers.ManifestKeyHolder.GetInt(5328)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5332)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(strvw, AppHelpers.ManifestDataHolder.GetString2(15786), AppHelpers.ManifestKeyHolder.GetInt(5336) <> 0) = 0 Then
                        ' Checks the same two counts as the previous string, but against a
                        ' separate pair of GetInt targets.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToText(AppHelpers.ManifestDataHolder.GetString2(14766)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = AppHelpers.ManifestKeyHolder.GetInt(5340) And AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.SessionState.ToText(AppHelpers.ManifestDataHolder.GetString2(15286)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = AppHelpers.ManifestKeyHolder.GetInt(5344) Then
                            ' A strvw equal to the 14705 string has already taken the previous
                            ' branch. These targets, GetInt(5340) and GetInt(5344), therefore
                            ' apply only to keys that reach this test after failing every earlier
                            ' string.
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5348) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5352)) = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12804), strvw, AppHelpers.ManifestDataHolder.GetString2(12841))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5356)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5360)) = AppHelpers.RowFieldReader.GetColumnValue(clr0, AppHelpers.ManifestDataHolder.GetString2(12887))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5364)) = AppHelpers.ManifestKeyHolder.GetInt(5368)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5372)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    End If
                End If
            Next

            'ドメイン有り時のガイドライン違反警告
            Try
                ' Each of the four comparisons has its own Try, so a failure in one does not
                ' stop the rest. The surrounding Try keeps any failure here from ending the
                ' role and axis checks that follow.
                Try
                    ' The four comparison blocks share one pattern. Each reads two keys, calls
                    ' JoinRowValues four times, runs one masked test on the Original pair and one
                    ' on the Current pair, and adds at most one warning. Only the GetString2 and
                    ' GetInt keys differ between the blocks, so a change to the pattern has to be
                    ' repeated in all four.
                    Dim str16 As String = AppHelpers.ManifestDataHolder.GetString2(15837)
                    Dim str23 As String = AppHelpers.ManifestDataHolder.GetString2(16421)

                    ' JoinRowValues is called with one key against both AppSettings.Original
                    ' and AppSettings.Current. The Original results are compared with each
                    ' other, and the Current results with each other.
                    Dim str04 As String = JoinRowValues(str16, AppHelpers.AppSettings.Original)
                    Dim str14 As String = JoinRowValues(str16, AppHelpers.AppSettings.Current)
                    Dim str05 As String = JoinRowValues(str23, AppHelpers.AppSettings.Original)
                    Dim str15 As String = JoinRowValues(str23, AppHelpers.AppSettings.Current)

                    ' The compare result is widened to Long and masked with &HFFFFFFFF, so it
                    ' is read as an unsigned 32-bit value. 0 stays 0 and 1 stays 1, but -1
                    ' becomes 4294967295. The threshold is masked the same way, so a "less
                    ' than" result counts as greater than any threshold below 4294967295. Or
                    ' is not short-circuiting, so both the Original pair and the Current pair
                    ' are compared every time. Either one passing adds the warning.
                    If ((CLng(AppHelpers.StringComparer.CompareString(str04, str05, AppHelpers.ManifestKeyHolder.GetInt(5380) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.ManifestKeyHolder.GetInt(5384)) And &HFFFFFFFFL)) Or ((CLng(AppHelpers.StringComparer.CompareString(str14, str15, AppHelpers.ManifestKeyHolder.GetInt(5388) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.ManifestKeyHolder.GetInt(5392)) And &HFFFFFFFFL)) Then
                        ' Both pairs are joined in one If, so each comparison adds at most one
                        ' warning, even when the Original pair and the Current pair both pass. The
                        ' warning does not record which pair triggered it.
                        rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5396) - 1) {}
                        ' The message slot is a fixed string here. The third slot is the 16421
                        ' key that was joined above.
                        values(AppHelpers.ManifestKeyHolder.GetInt(5400)) = AppHelpers.ManifestDataHolder.GetString2(16641)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5404)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5408)) = AppHelpers.ManifestDataHolder.GetString2(16421)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5412)) = AppHelpers.ManifestKeyHolder.GetInt(5416)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5420)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        AppHelpers.RowAdder.AddRow(rows, values)
                    End If
                Catch ex As Exception
                End Try

                ' Same shape as the previous block, using the 16827 and 17227 keys, with 16827
                ' written to the third slot.
                Try
                    ' Every variable in this block, str17, str24 and str08 to str19, is local to
                    ' this Try. Nothing carries over from the first comparison, even where the
                    ' names look alike.
                    Dim str17 As String = AppHelpers.ManifestDataHolder.GetString2(16827)
                    Dim str24 As String = AppHelpers.ManifestDataHolder.GetString2(17227)

                    Dim str08 As String = JoinRowValues(str17, AppHelpers.AppSettings.Original)
                    Dim str18 As String = JoinRowValues(str17, AppHelpers.AppSettings.Current)
                    Dim str09 As String = JoinRowValues(str24, AppHelpers.AppSettings.Original)
                    Dim str19 As String = JoinRowValues(str24, AppHelpers.AppSettings.Current)

                    ' As a worked case, suppose GetInt(5428) returned 0. The masked test then
                    ' passes for compare results 1 and -1 alike, that is, whenever str08 and str09
                    ' differ in either order. It fails only when the two strings compare equal.
                    ' The Current pair works the same way with GetInt(5436).
                    If ((CLng(AppHelpers.StringComparer.CompareString(str08, str09, AppHelpers.ManifestKeyHolder.GetInt(5424) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.ManifestKeyHolder.GetInt(5428)) And &HFFFFFFFFL)) Or ((CLng(AppHelpers.StringComparer.CompareString(str18, str19, AppHelpers.ManifestKeyHolder.GetInt(5432) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.ManifestKeyHolder.GetInt(5436)) And &HFFFFFFFFL)) Then
                        rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5440) - 1) {}
                        ' The message is the fixed 17541 string. None of the four comparison
                        ' messages includes a joined value, so the warning shows only the fixed
                        ' key placed in its third slot.
                        values(AppHelpers.ManifestKeyHolder.GetInt(5444)) = AppHelpers.ManifestDataHolder.GetString2(17541)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5448)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5452)) = AppHelpers.ManifestDataHolder.GetString2(16827)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5456)) = AppHelpers.ManifestKeyHolder.GetInt(5460)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5464)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        AppHelpers.RowAdder.AddRow(rows, values)
                    End If
                Catch ex As Exception
                End Try

                ' Third comparison block. Its message is 18283 and its third slot holds 17883. As
                ' in the other blocks, its array size, slot positions and thresholds come from its
                ' own GetInt keys.
                Try
                    Dim str25 As String = AppHelpers.ManifestDataHolder.GetString2(17883)
                    Dim str26 As String = AppHelpers.ManifestDataHolder.GetString2(17883)

                    Dim str11 As String = JoinRowValues(str25, AppHelpers.AppSettings.Original)
                    Dim str12 As String = JoinRowValues(str25, AppHelpers.AppSettings.Current)
                    Dim str27 As String = JoinRowValues(str26, AppHelpers.AppSettings.Original)
                    Dim str28 As String = JoinRowValues(str26, AppHelpers.AppSettings.Current)

                    If ((CLng(AppHelpers.StringComparer.CompareString(str11, str27, AppHelpers.ManifestKeyHolder.GetInt(5468) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.ManifestKeyHolder.GetInt(5472)) And &HFFFFFFFFL)) Or ((CLng(AppHelpers.StringComparer.CompareString(str12, str28, AppHelpers.ManifestKeyHolder.GetInt(5476) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.ManifestKeyHolder.GetInt(5480)) And &HFFFFFFFFL)) Then
                        rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5484) - 1) {}
                        values(AppHelpers.ManifestKeyHolder.GetInt(5488)) = AppHelpers.ManifestDataHolder.GetString2(18283)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5492)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5496)) = AppHelpers.ManifestDataHolder.GetString2(17883)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5500)) = AppHelpers.ManifestKeyHolder.GetInt(5504)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5508)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        AppHelpers.RowAdder.AddRow(rows, values)
                    End If
                Catch ex As Exception
                End Try

                ' Same shape again, using the 18625 and 19025 keys, with 18625 written to the
                ' third slot. str14 here is a new variable local to this Try block.
                Try
                    Dim str29 As String = AppHelpers.ManifestDataHolder.GetString2(18625)
                    Dim str30 As String = AppHelpers.ManifestDataHolder.GetString2(19025)

                    Dim str13 As String = JoinRowValues(str29, AppHelpers.AppSettings.Original)
                    Dim str20 As String = JoinRowValues(str29, AppHelpers.AppSettings.Current)
                    Dim str14 As String = JoinRowValues(str30, AppHelpers.AppSettings.Original)
                    Dim str21 As String = JoinRowValues(str30, AppHelpers.AppSettings.Current)

                    If ((CLng(AppHelpers.StringComparer.CompareString(str13, str14, AppHelpers.ManifestKeyHolder.GetInt(5512) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.ManifestKeyHolder.GetInt(5516)) And &HFFFFFFFFL)) Or ((CLng(AppHelpers.StringComparer.CompareString(str20, str21, AppHelpers.ManifestKeyHolder.GetInt(5520) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.ManifestKeyHolder.GetInt(5524)) And &HFFFFFFFFL)) Then
                        rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5528) - 1) {}
                        values(AppHelpers.ManifestKeyHolder.GetInt(5532)) = AppHelpers.ManifestDataHolder.GetString2(19339)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5536)) = AppHelpers.ManifestDataHolder.GetString2(12868)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5540)) = AppHelpers.ManifestDataHolder.GetString2(18625)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5544)) = AppHelpers.ManifestKeyHolder.GetInt(5548)
                        values(AppHelpers.ManifestKeyHolder.GetInt(5552)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        AppHelpers.RowAdder.AddRow(rows, values)
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try

            '客観的記載の妥当性検証
            Dim roleRows As DataRow() = AppHelpers.RowSelector.SelectRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19681)), "", AppHelpers.ManifestDataHolder.GetString2(19700))
            ' clr11 to clr19 each hold one lookup result. Each is then reused for a second
            ' lookup within the same check.
            Dim clr10 As DataRow
            ' The arrays split by kind and path. clr11 serves the ready path of kind 19789, clr12
            ' its not-ready Original check and clr13 its Current check. clr14, clr15 and clr16
            ' play the same three roles for kind 20197, and clr17, clr18 and clr19 for kind 13180.
            Dim clr11 As DataRow()
            Dim clr12 As DataRow()
            Dim clr13 As DataRow()
            Dim clr14 As DataRow()
            Dim clr15 As DataRow()
            Dim clr16 As DataRow()
            Dim clr17 As DataRow()
            Dim clr18 As DataRow()
            Dim clr19 As DataRow()
            ' Second pass, over table 19681, read with RowSelector.SelectRows and the extra
            ' 19700 argument rather than RowSelector2.Select. The start and step come from
            ' GetInt.
            For roleIndex As Integer = AppHelpers.ManifestKeyHolder.GetInt(5556) To roleRows.Length - 1 Step AppHelpers.ManifestKeyHolder.GetInt(6172)
                ' clr10 is the role row under test. Its 19889, 19982 and 20214 fields supply the
                ' lookup values. Its 19758, 19982, 20106 and 12557 fields feed the message and
                ' slots of every role warning.
                clr10 = roleRows(roleIndex)
                ' Which rows are skipped depends on FooterText. When its normalized value
                ' differs from 12435, rows whose 19725 field formats to GetConstant(5564) are
                ' skipped. Otherwise, rows matching GetConstant(5572) are skipped.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.AppSettings.FooterText), AppHelpers.ManifestDataHolder.GetString2(12435), AppHelpers.ManifestKeyHolder.GetInt(5560) <> 0) <> 0 Then
                    ' These skip tests run before the per-row Try. An exception while reading the
                    ' 19725 field therefore reaches the outer Catch and ends the whole method, not
                    ' only this row. The Format result is compared with the GetConstant value by
                    ' =, not through CompareString.
                    If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19725))))) = AppHelpers.ManifestKeyHolder.GetConstant(5564) Then
                        Continue For
                    End If
                ElseIf AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19725))))) = AppHelpers.ManifestKeyHolder.GetConstant(5572) Then
                    ' On this path only GetConstant(5572) is tested. A row whose 19725 field
                    ' matches GetConstant(5564) is kept and checked.
                    Continue For
                End If

                ' Each role row is checked inside its own Try. An exception while reading or
                ' looking up one row drops only that row's remaining checks, and the loop goes
                ' on with the next row. Warnings already added for that row are kept.
                Try
                    ' Splits the role rows in two. Rows with a non-empty 19758 field get the
                    ' checks that depend on the parent status. All other rows get the
                    ' presence-only checks further down.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))))), "", AppHelpers.ManifestKeyHolder.GetInt(5580) <> 0) <> 0 Then
                        ' Kind 19789. The stored value goes through Normalize and the key
                        ' through NormalizeKey before they are compared.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(19789)), AppHelpers.ManifestKeyHolder.GetInt(5584) <> 0) = 0 Then
                            ' Because of the Or with _isReady, every row of this kind takes
                            ' this branch while _isReady is True, and only the Original data
                            ' is checked. The Current-data checks further down run only when
                            ' _isReady is False and the 19812 field does not match. Or also
                            ' evaluates the NumberConverter call when _isReady is already
                            ' True.
                            If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19812))))) = AppHelpers.ManifestKeyHolder.GetConstant(5588) Or _isReady Then
                                ' Looks up table 19827 by the 19889 field in the Original
                                ' data. The result decides whether this row is checked at all.
                                clr11 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19889))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                ' OrElse keeps clr11 from being indexed when the lookup
                                ' returns nothing, so an empty result skips the row. The row
                                ' is also skipped when the found row's 19943 field differs
                                ' from 19952. In both cases no warning is written for the
                                ' Original data.
                                If clr11.Length = 0 OrElse AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr11(AppHelpers.ManifestKeyHolder.GetInt(5596)), AppHelpers.ManifestDataHolder.GetString2(19943)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.ManifestKeyHolder.GetInt(5600) <> 0) <> 0 Then
                                    ' Continue For inside a Try leaves it without running the
                                    ' Catch, and the loop moves to the next role row. As a worked
                                    ' case, a role row whose parent lookup returns no row ends
                                    ' here with no warning, even when its 19982 value is absent
                                    ' from 12130.
                                    Continue For
                                End If
                                ' A row in table 12130 matching this row's 19982 value clears
                                ' the check. Only an empty result falls through to the
                                ' warning.
                                clr11 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                ' Any match ends the row, however many 12130 rows share the 19982
                                ' value. Only a value missing from the Original data reaches the
                                ' warning.
                                If clr11.Length <> 0 Then
                                    Continue For
                                End If
                                ' The array size and every slot index come from GetInt. An
                                ' index at or past the size throws, and the row's Catch then
                                ' drops this warning.
                                rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5604) - 1) {}
                                ' The message joins 19999, the 19758 field, 20006, the 19982
                                ' field and 20041, in that order.
                                values(AppHelpers.ManifestKeyHolder.GetInt(5608)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(19999), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))), AppHelpers.ManifestDataHolder.GetString2(20006)), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20041))
                                ' ToKey is applied to the raw 12557 field here. The kind test
                                ' above applied Normalize to the cleaned value instead, so the
                                ' text in this slot need not equal the string the kind was matched
                                ' against.
                                values(AppHelpers.ManifestKeyHolder.GetInt(5612)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                ' The third slot carries the 19982 field as read from the row,
                                ' without the Clean and ToStr steps that shaped the same value for
                                ' the lookup.
                                values(AppHelpers.ManifestKeyHolder.GetInt(5616)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                                ' The numeric slot takes ToDouble of the unwrapped 20106
                                ' field.
                                values(AppHelpers.ManifestKeyHolder.GetInt(5620)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                                values(AppHelpers.ManifestKeyHolder.GetInt(5624)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' This ready-path warning has the same slot layout as the
                                ' not-ready Original warning further down. The two keep separate
                                ' GetInt keys for size and positions, so both copies must be
                                ' edited together.
                                AppHelpers.RowAdder.AddRow(rows, values)
                                ' Continue ends this row after one warning. On the ready path
                                ' the Current data is never checked for the row, even if it
                                ' would also fail.
                                Continue For
                            End If
                            ' Not-ready path. The Original check below adds its warning
                            ' without Continue, so the Current check that follows can add a
                            ' second warning for the same row. One role row can therefore
                            ' produce zero, one or two warnings.
                            clr12 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19889)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                            ' The not-ready path repeats the Original parent lookup into clr12
                            ' instead of reusing clr11, because clr11 is filled only on the ready
                            ' path.
                            If clr12.Length <> 0 Then
                                ' Indexing happens only after the Length test above. A parent
                                ' row with a different status skips the Original check and
                                ' goes straight to the Current check.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr12(AppHelpers.ManifestKeyHolder.GetInt(5628)), AppHelpers.ManifestDataHolder.GetString2(19943)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.ManifestKeyHolder.GetInt(5632) <> 0) = 0 Then
                                    ' clr12 is overwritten with the 12130 rows found for the 19982
                                    ' value. The parent result is no longer needed once its status
                                    ' has matched 19952.
                                    clr12 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                    If clr12.Length = 0 Then
                                        rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                        values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5636) - 1) {}
                                        ' This message ends with 20041, the same as on the ready
                                        ' path. An Original warning therefore reads the same
                                        ' whether or not _isReady was set.
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5640)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(19999), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))), AppHelpers.ManifestDataHolder.GetString2(20006)), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20041))
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5644)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5648)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5652)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5656)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                        ' No Continue follows. Control leaves the nested Ifs and
                                        ' goes on to the Current check below, whether or not this
                                        ' warning was added.
                                        AppHelpers.RowAdder.AddRow(rows, values)
                                    End If
                                End If
                            End If
                            ' Current-data check. It uses the same lookup as the Original
                            ' check but against AppSettings.Current, and reads the status from
                            ' field 20119 instead of 19943.
                            clr13 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19889))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                            ' Suppose the parent is found in the Original data with a matching
                            ' status, but is missing from the Current data. The row then ends here
                            ' with at most the one Original warning added above.
                            If clr13.Length = 0 OrElse AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr13(AppHelpers.ManifestKeyHolder.GetInt(5660)), AppHelpers.ManifestDataHolder.GetString2(20119)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.ManifestKeyHolder.GetInt(5664) <> 0) <> 0 Then
                                Continue For
                            End If
                            ' This is the Original 12130 lookup again with identical filter
                            ' pieces; only the settings object changes. A 19982 value present in
                            ' Original but missing in Current therefore adds only the Current
                            ' warning, and a value missing from both adds two.
                            clr13 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                            If clr13.Length <> 0 Then
                                Continue For
                            End If
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5668) - 1) {}
                            ' The closing piece is 20128 rather than 20041, so the Original
                            ' and Current warnings for one row read differently.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5672)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(19999), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))), AppHelpers.ManifestDataHolder.GetString2(20006)), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20128))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5676)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5680)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5684)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5688)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                            ' Every path for kind 19789 in this block ends with Continue For. The
                            ' tests for the other kinds below are therefore never evaluated for a
                            ' row of this kind.
                            Continue For
                        End If
                        ' Kind 20197. Its lookups search table 19827 keyed by the 20214 field,
                        ' where the other kinds search by 19982, and the warning's third slot
                        ' carries the 20214 value.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(20197)), AppHelpers.ManifestKeyHolder.GetInt(5692) <> 0) = 0 Then
                            ' Kind 20197 uses the same _isReady gate and the same Original parent
                            ' lookup as kind 19789. Only the existence lookup, the third slot and
                            ' the numeric slot differ.
                            If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19812))))) = AppHelpers.ManifestKeyHolder.GetConstant(5696) Or _isReady Then
                                clr14 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19889))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                If clr14.Length = 0 OrElse AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr14(AppHelpers.ManifestKeyHolder.GetInt(5704)), AppHelpers.ManifestDataHolder.GetString2(19943)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.ManifestKeyHolder.GetInt(5708) <> 0) <> 0 Then
                                    Continue For
                                End If
                                ' The ready path uses filter key 13509 with ToText. The
                                ' Original check below uses 20266 with ToStr, and the Current
                                ' check uses 13509 with ToStr. Each of the three must be
                                ' edited on its own.
                                clr14 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToText(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20214)))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Original))
                                ' A match ends the row. With no match, the warning below is added
                                ' and the row ends, so the ready path of kind 20197 also adds at
                                ' most one warning per row.
                                If clr14.Length <> 0 Then
                                    Continue For
                                End If
                                rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5712) - 1) {}
                                values(AppHelpers.ManifestKeyHolder.GetInt(5716)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(19999), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))), AppHelpers.ManifestDataHolder.GetString2(20006)), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20041))
                                values(AppHelpers.ManifestKeyHolder.GetInt(5720)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                values(AppHelpers.ManifestKeyHolder.GetInt(5724)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20214))
                                ' For this kind the numeric slot is a GetInt constant, not the
                                ' parsed 20106 field.
                                values(AppHelpers.ManifestKeyHolder.GetInt(5728)) = AppHelpers.ManifestKeyHolder.GetInt(5732)
                                values(AppHelpers.ManifestKeyHolder.GetInt(5736)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                AppHelpers.RowAdder.AddRow(rows, values)
                                Continue For
                            End If
                            ' The not-ready Original check for kind 20197 mirrors kind 19789:
                            ' first the parent is found and its 19943 status compared with 19952,
                            ' then the existence lookup runs. A missing parent skips straight to
                            ' the Current check.
                            clr15 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19889))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                            If clr15.Length <> 0 Then
                                ' Only the row at index GetInt(5740) of the parent result is read.
                                ' Any other rows the lookup returned play no part in the status
                                ' test.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr15(AppHelpers.ManifestKeyHolder.GetInt(5740)), AppHelpers.ManifestDataHolder.GetString2(19943)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.ManifestKeyHolder.GetInt(5744) <> 0) = 0 Then
                                    ' A warning is added only when the parent status matches
                                    ' and no 19827 row has this 20214 value.
                                    clr15 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(20266), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20214)))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Original))
                                    If clr15.Length = 0 Then
                                        rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                        values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5748) - 1) {}
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5752)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(19999), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))), AppHelpers.ManifestDataHolder.GetString2(20006)), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20041))
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5756)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5760)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20214))
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5764)) = AppHelpers.ManifestKeyHolder.GetInt(5768)
                                        values(AppHelpers.ManifestKeyHolder.GetInt(5772)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                        ' As with kind 19789, no Continue follows, so the Current
                                        ' check below runs even after this warning is added.
                                        AppHelpers.RowAdder.AddRow(rows, values)
                                    End If
                                End If
                            End If
                            ' clr16 is filled fresh, so the Current check never sees the Original
                            ' result left in clr15. An empty result or a status other than 19952
                            ' ends the row.
                            clr16 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19889))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                            If clr16.Length = 0 OrElse AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr16(AppHelpers.ManifestKeyHolder.GetInt(5776)), AppHelpers.ManifestDataHolder.GetString2(20119)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.ManifestKeyHolder.GetInt(5780) <> 0) <> 0 Then
                                Continue For
                            End If
                            clr16 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20214)))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Current))
                            If clr16.Length <> 0 Then
                                Continue For
                            End If
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5784) - 1) {}
                            ' The closing piece 20313 marks the Current-data warning for this
                            ' kind and also for kind 13180.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5788)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(19999), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))), AppHelpers.ManifestDataHolder.GetString2(20006)), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20313))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5792)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5796)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20214))
                            ' In the status-dependent block, the numeric slot for kind 20197 is
                            ' always a GetInt constant, so the 20106 field is never read for this
                            ' kind here.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5800)) = AppHelpers.ManifestKeyHolder.GetInt(5804)
                            values(AppHelpers.ManifestKeyHolder.GetInt(5808)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                            Continue For
                        End If
                        ' A row that passed the 19758 test but matches none of the three kinds
                        ' stops here without any warning. It does not fall through to the
                        ' presence-only checks below.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(13180)), AppHelpers.ManifestKeyHolder.GetInt(5812) <> 0) <> 0 Then
                            ' This test is inverted: a non-match leads to Continue For. The code
                            ' after it is the kind-13180 body, with no enclosing If.
                            Continue For
                        End If
                        ' Kind 13180. It checks table 13055 with the 20380 filter on the 19982
                        ' field, using the same parent-status gate as the other kinds.
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19812))))) = AppHelpers.ManifestKeyHolder.GetConstant(5816) Or _isReady Then
                            clr17 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19889))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                            If clr17.Length = 0 OrElse AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr17(AppHelpers.ManifestKeyHolder.GetInt(5824)), AppHelpers.ManifestDataHolder.GetString2(19943)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.ManifestKeyHolder.GetInt(5828) <> 0) <> 0 Then
                                Continue For
                            End If
                            ' A matching 13055 row clears the Original check. An empty result
                            ' falls through to the warning.
                            clr17 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                            If clr17.Length <> 0 Then
                                Continue For
                            End If
                            ' Kind 13180 writes the 19982 field and the parsed 20106 value, like
                            ' kind 19789. Kind 20197 writes the 20214 field and a constant in
                            ' these two slots instead.
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5832) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5836)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(19999), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))), AppHelpers.ManifestDataHolder.GetString2(20006)), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20041))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5840)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5844)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5848)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5852)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                            Continue For
                        End If
                        ' Not-ready path for kind 13180. This Original check adds its warning
                        ' without Continue, as the other kinds do.
                        clr18 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19889))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                        If clr18.Length <> 0 Then
                            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr18(AppHelpers.ManifestKeyHolder.GetInt(5856)), AppHelpers.ManifestDataHolder.GetString2(19943)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.ManifestKeyHolder.GetInt(5860) <> 0) = 0 Then
                                ' The 13055 table is searched through the 20380 filter on the
                                ' 19982 value, the same pair the ready path uses. Both paths
                                ' therefore agree on what counts as present in the Original data.
                                clr18 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original))
                                If clr18.Length = 0 Then
                                    rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                    values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5864) - 1) {}
                                    values(AppHelpers.ManifestKeyHolder.GetInt(5868)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(19999), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))), AppHelpers.ManifestDataHolder.GetString2(20006)), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20041))
                                    values(AppHelpers.ManifestKeyHolder.GetInt(5872)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                                    values(AppHelpers.ManifestKeyHolder.GetInt(5876)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                                    values(AppHelpers.ManifestKeyHolder.GetInt(5880)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                                    values(AppHelpers.ManifestKeyHolder.GetInt(5884)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                    AppHelpers.RowAdder.AddRow(rows, values)
                                End If
                            End If
                        End If
                        ' The Current-data check reads the parent status from 20119, matching
                        ' the other kinds.
                        clr19 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19889))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                        ' The Current parent is checked even when the Original parent was missing.
                        ' This is because the not-ready Original check above is guarded by If
                        ' rather than ended by Continue. The same holds for the other two kinds.
                        If clr19.Length = 0 OrElse AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr19(AppHelpers.ManifestKeyHolder.GetInt(5888)), AppHelpers.ManifestDataHolder.GetString2(20119)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.ManifestKeyHolder.GetInt(5892) <> 0) <> 0 Then
                            Continue For
                        End If
                        clr19 = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current))
                        If clr19.Length <> 0 Then
                            Continue For
                        End If
                        rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5896) - 1) {}
                        values(AppHelpers.ManifestKeyHolder.GetInt(5900)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(19999), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19758))), AppHelpers.ManifestDataHolder.GetString2(20006)), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20313))
                        values(AppHelpers.ManifestKeyHolder.GetInt(5904)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                        values(AppHelpers.ManifestKeyHolder.GetInt(5908)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                        values(AppHelpers.ManifestKeyHolder.GetInt(5912)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                        values(AppHelpers.ManifestKeyHolder.GetInt(5916)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        AppHelpers.RowAdder.AddRow(rows, values)
                        Continue For
                    End If

                    ' Only rows that failed the 19758 test reach this point. Every path
                    ' through the block above ends in Continue For, so a row never gets both
                    ' the status-dependent checks and the presence-only checks below.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(19789)), AppHelpers.ManifestKeyHolder.GetInt(5920) <> 0) = 0 Then
                        ' Presence-only checks. The parent status in table 19827 is not
                        ' consulted; the only question is whether the 19982 value is found.
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19812))))) = AppHelpers.ManifestKeyHolder.GetConstant(5924) Or _isReady Then
                            ' On the ready path, only the Original data is searched. A match
                            ' skips the row.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length <> 0 Then
                                Continue For
                            End If
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5932) - 1) {}
                            ' Shorter message: 20405, the 19982 field, then 20440. The
                            ' Current-data variant ends with 20479 instead.
                            values(AppHelpers.ManifestKeyHolder.GetInt(5936)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(20405), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20440))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5940)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5944)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5948)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5952)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                            Continue For
                        End If
                        ' Not-ready path. The Original data is checked, then the Current data,
                        ' so one row can add two warnings.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                            ' Worked case: a 19982 value missing from 12130 in both the Original
                            ' and the Current data adds this warning and then the Current one
                            ' below, two warnings for the row. A value missing only from Original
                            ' adds just this one.
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5956) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(5960)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(20405), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20440))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5964)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5968)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5972)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                            values(AppHelpers.ManifestKeyHolder.GetInt(5976)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                        ' A match in the Current data skips the row. Otherwise the Current
                        ' warning below is always added.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19961), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current)).Length <> 0 Then
                            Continue For
                        End If
                        rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        values = New Object(AppHelpers.ManifestKeyHolder.GetInt(5980) - 1) {}
                        values(AppHelpers.ManifestKeyHolder.GetInt(5984)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(20405), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20479))
                        values(AppHelpers.ManifestKeyHolder.GetInt(5988)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                        values(AppHelpers.ManifestKeyHolder.GetInt(5992)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                        values(AppHelpers.ManifestKeyHolder.GetInt(5996)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                        values(AppHelpers.ManifestKeyHolder.GetInt(6000)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        AppHelpers.RowAdder.AddRow(rows, values)
                        Continue For
                    End If

                    ' The presence-only kind blocks are tested in turn: 19789, then 20197, then
                    ' 13180. Each earlier block ends every path with Continue For, so a row is
                    ' handled only by the first kind it matches.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(20197)), AppHelpers.ManifestKeyHolder.GetInt(6004) <> 0) = 0 Then
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19812))))) = AppHelpers.ManifestKeyHolder.GetConstant(6008) Or _isReady Then
                            ' For kind 20197, the presence checks use three different filter
                            ' keys on table 19827: 20520 on the ready path, 20266 for the
                            ' Original data and 13509 for the Current data.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(20520), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Original)).Length <> 0 Then
                                Continue For
                            End If
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(6016) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(6020)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(20405), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20440))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6024)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6028)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6032)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6036)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                            Continue For
                        End If
                        ' The not-ready Original check for kind 20197 searches 19827 through 20266
                        ' with the 20239 closing piece. An empty result adds the 20440 warning,
                        ' and control then falls through to the Current check.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(20266), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Original)).Length = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(6040) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(6044)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(20405), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20440))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6048)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6052)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6056)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6060)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                        ' The Current check for kind 20197 searches 19827 through 13509. A match
                        ' ends the row. Otherwise the 20479 warning follows, so a value missing
                        ' under both filters adds two warnings.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(13509), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(20239), AppHelpers.AppSettings.Current)).Length <> 0 Then
                            Continue For
                        End If
                        rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                        values = New Object(AppHelpers.ManifestKeyHolder.GetInt(6064) - 1) {}
                        values(AppHelpers.ManifestKeyHolder.GetInt(6068)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(20405), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20479))
                        values(AppHelpers.ManifestKeyHolder.GetInt(6072)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                        values(AppHelpers.ManifestKeyHolder.GetInt(6076)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                        values(AppHelpers.ManifestKeyHolder.GetInt(6080)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                        values(AppHelpers.ManifestKeyHolder.GetInt(6084)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                        AppHelpers.RowAdder.AddRow(rows, values)
                        Continue For
                    End If

                    ' Kind 13180, presence-only. The checks use table 13055 with the 20380
                    ' filter.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(13180)), AppHelpers.ManifestKeyHolder.GetInt(6088) <> 0) = 0 Then
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19812))))) = AppHelpers.ManifestKeyHolder.GetConstant(6092) Or _isReady Then
                            ' The ready path for kind 13180 uses the same 13055 lookup as the
                            ' not-ready Original check, so those two checks agree on what counts
                            ' as present.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length <> 0 Then
                                Continue For
                            End If
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(6100) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(6104)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(20405), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20440))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6108)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6112)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6116)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6120)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                            Continue For
                        End If
                        ' This is the not-ready Original check for kind 13180. No Continue follows
                        ' it, so a value absent from 13055 in both settings objects yields one
                        ' warning here and one from the Current check that follows.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(6124) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(6128)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(20405), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20440))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6132)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6136)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6140)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6144)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                        ' Here the Current check is a plain If rather than a Continue guard.
                        ' The block ends after it either way, so the outcome is the same.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(20380), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982)))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current)).Length = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(6148) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(6152)) = AppHelpers.StringJoiner.Join(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(20405), AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))), AppHelpers.ManifestDataHolder.GetString2(20479))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6156)) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(12557)))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6160)) = AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(19982))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6164)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clr10, AppHelpers.ManifestDataHolder.GetString2(20106))))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6168)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' After this the Try ends and the loop goes on to the next role row. A
                            ' row that failed the 19758 test and matches none of the three kinds
                            ' adds nothing.
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

            '客観的記載の妥当性検証(Y軸、X軸の下位階層Check)
            Dim clb As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.ManifestDataHolder.GetString2(20584))
            ' Third pass, over table 20559, with a filter taken whole from the 20584 string.
            Dim clc As DataRow
            ' This loop has no Try of its own, unlike the role loop. An exception on any row
            ' ends this loop and the method through the outer Catch, and the rows after it are
            ' never checked.
            For clcIndex As Integer = AppHelpers.ManifestKeyHolder.GetInt(6176) To clb.Length - 1 Step AppHelpers.ManifestKeyHolder.GetInt(6284)
                ' clc is the axis row under test. Every field read in this pass, 21098, 19812,
                ' 21113, 21130 and 21216, comes from it.
                clc = clb(clcIndex)
                ' Rows are skipped only when FooterText differs, and only those whose 21098
                ' field equals GetConstant(6184). When the footer matches, no row is skipped
                ' here, unlike in the role loop.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.AppSettings.FooterText), AppHelpers.ManifestDataHolder.GetString2(12435), AppHelpers.ManifestKeyHolder.GetInt(6180) <> 0) <> 0 Then
                    ' The footer test is repeated for each row. Its result stays the same
                    ' throughout the loop unless FooterText changes during it.
                    If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21098))))) = AppHelpers.ManifestKeyHolder.GetConstant(6184) Then
                        Continue For
                    End If
                End If
                ' With _isReady set or a matching 19812 field, only the Original data is
                ' checked for this row.
                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(19812))))) = AppHelpers.ManifestKeyHolder.GetConstant(6192) Or _isReady Then
                    ' A warning needs the 21113 value to be missing from both table 12130 and
                    ' table 19827. A match in either one clears it.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21113))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                        ' The 19827 lookup runs only after the 12130 lookup has come back empty,
                        ' because the Ifs are nested. A value present in 12130 never causes a
                        ' search of 19827.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21113))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(6200) - 1) {}
                            ' The message is the row's 21130 field followed by 21153. The
                            ' second slot is the fixed 20197 string, the same string used as a
                            ' kind key in the role checks.
                            values(AppHelpers.ManifestKeyHolder.GetInt(6204)) = AppHelpers.StringJoiner.Join(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21130)), AppHelpers.ManifestDataHolder.GetString2(21153))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6208)) = AppHelpers.ManifestDataHolder.GetString2(20197)
                            ' The third slot holds the raw 21113 field, the same value that was
                            ' cleaned and passed through ToStr for both lookups.
                            values(AppHelpers.ManifestKeyHolder.GetInt(6212)) = AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21113))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6216)) = AppHelpers.ManifestKeyHolder.GetInt(6220)
                            values(AppHelpers.ManifestKeyHolder.GetInt(6224)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            ' On this path the row ends after the Original check. The Else that
                            ' holds the Current check is not entered.
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    End If
                Else
                    ' The not-ready path always runs the same Original check first.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21113))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                        ' This check is identical to the Original check on the ready path, apart
                        ' from its GetInt keys. The two copies must be kept in step.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21113))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Original)).Length = 0 Then
                            rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                            values = New Object(AppHelpers.ManifestKeyHolder.GetInt(6228) - 1) {}
                            values(AppHelpers.ManifestKeyHolder.GetInt(6232)) = AppHelpers.StringJoiner.Join(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21130)), AppHelpers.ManifestDataHolder.GetString2(21153))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6236)) = AppHelpers.ManifestDataHolder.GetString2(20197)
                            values(AppHelpers.ManifestKeyHolder.GetInt(6240)) = AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21113))
                            values(AppHelpers.ManifestKeyHolder.GetInt(6244)) = AppHelpers.ManifestKeyHolder.GetInt(6248)
                            values(AppHelpers.ManifestKeyHolder.GetInt(6252)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                            AppHelpers.RowAdder.AddRow(rows, values)
                        End If
                    End If
                    ' The Current-data check applies only when the normalized 21216 field
                    ' contains the normalized 21233 key. Other rows get the Original check
                    ' alone.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21216)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(21233))) Then
                        ' Same two-table rule as the Original check, against
                        ' AppSettings.Current.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21113))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current)).Length = 0 Then
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(19858), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21113))))), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.AppSettings.Current)).Length = 0 Then
                                rows = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)
                                values = New Object(AppHelpers.ManifestKeyHolder.GetInt(6256) - 1) {}
                                ' Ends with 21264 instead of 21153, which sets the
                                ' Current-data warning apart from the Original one.
                                values(AppHelpers.ManifestKeyHolder.GetInt(6260)) = AppHelpers.StringJoiner.Join(AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21130)), AppHelpers.ManifestDataHolder.GetString2(21264))
                                values(AppHelpers.ManifestKeyHolder.GetInt(6264)) = AppHelpers.ManifestDataHolder.GetString2(20197)
                                values(AppHelpers.ManifestKeyHolder.GetInt(6268)) = AppHelpers.RowFieldReader.GetColumnValue(clc, AppHelpers.ManifestDataHolder.GetString2(21113))
                                values(AppHelpers.ManifestKeyHolder.GetInt(6272)) = AppHelpers.ManifestKeyHolder.GetInt(6276)
                                values(AppHelpers.ManifestKeyHolder.GetInt(6280)) = AppHelpers.ManifestDataHolder.GetString2(12908)
                                ' Worked case on the not-ready path: a row whose 21216 field
                                ' contains the 21233 key, and whose 21113 value is absent from
                                ' both tables in both settings objects, adds two warnings. One
                                ' ends with 21153 and the other with 21264.
                                AppHelpers.RowAdder.AddRow(rows, values)
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

End Class
