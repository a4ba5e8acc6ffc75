' Fills a tree grid one parent at a time from a self-referencing DataTable and records every
' placed row in ResultTable. BuildTreeLevel selects the children of a given row and drops some of
' them by content and settings. For each remaining child it adds a node under the given tree node
' and fills its cells from the row and from lookup tables in App.AppSettings.ExportData. It then
' calls itself for that child before deciding whether the new node gets a parent style, is
' registered in the lookups, or is removed. State shared across the recursion lives in form
' fields: RowSequence numbers rows in visiting order, NodePaths and _elementLookup map keys to
' node paths or tags, _selectedTag carries the last tag seen, _currentFileName the last file
' value, and _logBuilder collects duplicate ids.
Imports System.Data.OleDb
Imports DevExpress.XtraRichEdit.Fields
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraBars.Docking2010.Views.NativeMdi
Imports SgmlReaderDll
Imports CefSharp
Imports DevExpress.XtraRichEdit.Model

Partial Public Class Frm_Word
    Inherits Form

#Region "Add new"
    ''' <summary>
    ''' Recursively adds the children of parentRow under parentNode, depth first, so a child's whole
    ''' subtree is built before its next sibling is examined. filterValue affects only this call's
    ''' own child selection; nested calls pass "", so deeper levels use the plain parent-id filter.
    ''' parentSequence is the RowSequence value that was assigned to parentRow's entry in
    ''' ResultTable and is stored with each child, so the flat table can rebuild the hierarchy; it
    ''' defaults to 0 for the top-level call. The results are the added nodes, the new ResultTable
    ''' rows and the shared lookup fields.
    ''' </summary>
    Private Sub BuildTreeLevel(parentRow As DataRow, parentNode As AdvancedDataGridView.TreeGridNode, table As DataTable, Optional filterValue As String = "", Optional parentSequence As Integer = 0)
        ' The outer handler covers the child selection. A failure there is logged and recovered,
        ' and parentNode gets no children from this call.
        Try
            Dim op As DataRow()
            ' An empty filterValue picks the plain selection, whose filter is a fixed expression
            ' prefix joined with parentRow's id column. Rows come back in the order given by the
            ' fixed sort string.
            If App.StringComparer.CompareString(filterValue, "", App.ManifestKeyHolder.GetInt(374464) <> 0) = 0 Then
                op = App.RowSelector.SelectRows(table, App.StringConverter.ToText(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26021), App.RowFieldReader.GetColumnValue(parentRow, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(149393))
            Else
                ' A non-empty filterValue is wrapped between two fixed fragments before the parent
                ' id is joined on, so the extra condition narrows the children at this level only.
                op = App.RowSelector.SelectRows(table, App.StringConverter.ToText(App.StringJoiner2.Join(App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(219526), filterValue, App.ManifestDataHolder.GetString2(219551)), App.RowFieldReader.GetColumnValue(parentRow, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(149393))
            End If
            ' Each child goes through its own Try, so an exception while handling one child is
            ' logged and the loop continues with the next sibling. A node already added for the
            ' failing child stays in the grid in whatever state it had reached.
            For Each childRow As DataRow In op
                Try
                    Dim callArgs As Object()
                    Dim copyBack As Boolean()
                    Dim indexArgs As Object()
                    Dim sourceRow As DataRow
                    ' ImageHas starts from a configured flag and may be switched by the paragraph
                    ' and note tests below. Later it decides whether the three extra lookup cells
                    ' are filled and whether a childless node is removed.
                    Dim ImageHas As Boolean = App.ManifestKeyHolder.GetInt(374472) <> 0
                    'Lọc all phần tử cha không có số liệu cho trường hợp popup
                    If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(334142)) And (If(_isSyncing, 1, 0) = App.ManifestKeyHolder.GetInt(374476)) Then Continue For
                    ' This is one of several skip tests that run before any node is created. The
                    ' earlier popup test depends on _isSyncing, this one compares a formatted
                    ' setting with a configured threshold, and the next one skips names already
                    ' listed in _changedNodes when the footer setting matches a given key. A
                    ' skipped row gets no node, no ResultTable row and no RowSequence step, and
                    ' its children are not visited from here, because the recursion happens
                    ' further down.
                    If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130)))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(306243))) And (If(Not (App.NumberConverter.Format(App.AppSettings.DefaultDateFormat) >= App.ManifestKeyHolder.GetConstant(374480)), 1, 0) = App.ManifestKeyHolder.GetInt(374488)) Then Continue For
                    If (App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.AppSettings.FooterText), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(107313)), App.ManifestKeyHolder.GetInt(374492) <> 0) = App.ManifestKeyHolder.GetInt(374496)) And App.ListContainsChecker.Contains(_changedNodes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130)))) Then Continue For
                    ' These tests are joined with Or rather than OrElse, so all seven field reads
                    ' and Contains checks run for every child even after one has matched; the same
                    ' column is read and normalized six times. Any match marks the row as a
                    ' paragraph-like entry and sets ImageHas from its configured flag.
                    If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135311))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135176))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158534))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158565))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(388059)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(98544))) Then
                        ImageHas = App.ManifestKeyHolder.GetInt(374500) <> 0 'Nếu là Đoạn văn hiển thị hình ảnh
                        ' The skip inside the paragraph case needs all four tests to hold
                        ' together. They are: a count of matching rows in an export-data table
                        ' compared with a threshold, a numeric field equal to a configured
                        ' constant, a type field that differs from a fixed value, and a marker
                        ' test. Because And does not short-circuit, the table Select runs for
                        ' every paragraph row even when a later test fails.
                        If (If(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26326), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016))))))).Length < App.ManifestKeyHolder.GetInt(374504), 1, 0) = App.ManifestKeyHolder.GetInt(374508)) And (If(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(128456))))) = App.ManifestKeyHolder.GetConstant(374512), 1, 0) = App.ManifestKeyHolder.GetInt(374520)) And (App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(219576)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(374524) <> 0) <> App.ManifestKeyHolder.GetInt(374528)) And (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(213846))), 1, 0) = App.ManifestKeyHolder.GetInt(374532)) Then
                            Continue For 'Lọc tất cả những dòng (tiền tố) phía trên đoạn văn nhưng không có hình ảnh
                        End If
                    End If
                    ' This is a second way to set ImageHas. The first field must equal a fixed
                    ' string and the marker test must give the configured result. It runs whether
                    ' or not the paragraph block matched, so it can overwrite the value set there.
                    If (App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(128456))))), App.ManifestDataHolder.GetString2(12221), App.ManifestKeyHolder.GetInt(374536) <> 0) = App.ManifestKeyHolder.GetInt(374540)) And (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158472))), 1, 0) = App.ManifestKeyHolder.GetInt(374544)) Then
                        ImageHas = App.ManifestKeyHolder.GetInt(374548) <> 0 'Nếu là ghi chú hiển thị hình ảnh
                    End If
                    'Nếu là cha của đoạn co chưa dữ liệu
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(157765))))), "", App.ManifestKeyHolder.GetInt(374552) <> 0) <> 0 Then
                        ' _selectedTag is overwritten only when the row's tag column is non-empty.
                        ' Otherwise it keeps the value set by whatever row was visited earlier,
                        ' whether sibling, ancestor or descendant, and that carried value is what
                        ' gets stored in _elementLookup for this node further down.
                        _selectedTag = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(157765)))
                    End If
                    ' The new node is added with empty text and its cells are filled afterwards.
                    Dim CN As AdvancedDataGridView.TreeGridNode = parentNode.Nodes.Add("")
                    ' LN is read back from parentNode.Nodes by a position counted from the end of
                    ' the collection. All later cell writes, the recursion and the possible
                    ' removal act on LN.
                    Dim LN As AdvancedDataGridView.TreeGridNode = parentNode.Nodes.Item(parentNode.Nodes.Count - App.ManifestKeyHolder.GetInt(374556))
                    ' NName starts as the name column value and may be cut below before it is
                    ' written to the name cells.
                    Dim NName As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130)))
                    ' Rows whose kind column matches either of two fixed values get a configured
                    ' image index on their node; other rows keep the grid's default image.
                    If (App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21098))))), App.ManifestDataHolder.GetString2(12221), App.ManifestKeyHolder.GetInt(374560) <> 0) = App.ManifestKeyHolder.GetInt(374564)) Or (App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21098))))), App.ManifestDataHolder.GetString2(80673), App.ManifestKeyHolder.GetInt(374568) <> 0) = App.ManifestKeyHolder.GetInt(374572)) Then
                        LN.ImageIndex = App.ManifestKeyHolder.GetInt(374576)
                    End If
                    ' When the type column equals the fixed value also tested in the paragraph
                    ' skip, the row sets _currentFileName, which later rows share. The display
                    ' name then keeps only the text after a marker. For example, with the marker
                    ' at index 7 of NName and an offset of 1, Substring starts at index 8 and
                    ' drops everything up to and including the marker.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(219576)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(374580) <> 0) = 0 Then
                        _currentFileName = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(27604)))
                        ' The offset added to the marker position decides how many characters
                        ' after the marker are dropped as well.
                        NName = App.StringConverter2.AsString(App.StringSlicer.Substring(NName, App.IndexFinder.IndexOf(NName, App.ManifestDataHolder.GetString2(26361)) + App.ManifestKeyHolder.GetInt(374584)))
                    End If
                    ' The name cell receives NName after any trimming. The cell written after the
                    ' ResultTable row is stored gets the untrimmed name column instead.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(374588)), NName)

                    ' Each node's tag is set to the result of a fresh CreateStyle call.
                    App.NodeTagSetter.SetTag(LN, App.ListFactory.CreateStyle())
                    ' The cell collection is called by member name through late binding, with the
                    ' child's id as the single argument. copyBack marks that argument as
                    ' by-reference, so if the member reports a change, the new value is written
                    ' back into the child's id column. Filling the grid can therefore alter the
                    ' source row.
                    callArgs = New Object(App.ManifestKeyHolder.GetInt(374592) - 1) {}
                    sourceRow = childRow
                    callArgs(App.ManifestKeyHolder.GetInt(374596)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(374600) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(374604)) = App.ManifestKeyHolder.GetInt(374608) <> 0
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(374612) <> 0)
                    ' The copied-back value is unwrapped twice before being stored into the row.
                    If copyBack(App.ManifestKeyHolder.GetInt(374616)) Then
                        App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(374620)))))
                    End If
                    ' gmd is the value used to find this row's entry in the export-data lookup
                    ' table. It may itself be replaced by a copied-back argument below.
                    Dim gmd As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21113)))
                    ' This inner Try wraps cell filling and lookup registration. On failure the
                    ' node keeps whatever cells were filled before the error, and processing goes
                    ' on to the numbering block and the ResultTable row.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(374624)), NName)
                        ' The marker column that drives the paragraph and note tests is also shown
                        ' in a cell.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(374628)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519))))))
                        ' When the export-data table has more rows matching gmd than the
                        ' threshold, the first match, MR, supplies two formatted numeric values.
                        ' Otherwise configured constants are passed in their place. The same
                        ' Select runs twice here, once for the count and once to fetch MR.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(gmd), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(374632) Then
                            Dim MR As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(gmd), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(374636))
                            ' This three-way choice on the type column is repeated identically in
                            ' the no-match branch. Two fixed type values map to fixed replacement
                            ' strings, passed without copy-back. Any other value is passed from
                            ' the row itself as a by-reference argument and written back if it
                            ' changes.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(374640) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(374644) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(374648)) = App.ManifestDataHolder.GetString2(218210)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(374652) <> 0)
                            ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(374656) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(374660) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(374664)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(374668) <> 0)
                            Else
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(374672) - 1) {}
                                sourceRow = childRow
                                callArgs(App.ManifestKeyHolder.GetInt(374676)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(374680) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(374684)) = App.ManifestKeyHolder.GetInt(374688) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(374692) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(374696)) Then
                                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(374700)))))
                                End If
                            End If
                            ' The remaining calls in this branch pass, in this order: MR's two
                            ' formatted values, gmd, two row columns with copy-back, the type
                            ' column with copy-back, and an empty string, through two different
                            ' members. The no-match branch passes the same sequence with constants
                            ' in place of MR's values, so a change to the order in one branch has
                            ' to be made in the other.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374704) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(374708)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(MR, App.ManifestDataHolder.GetString2(19812)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(374712) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374716) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(374720)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(MR, App.ManifestDataHolder.GetString2(21098)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(374724) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374728) - 1) {}
                            ' gmd is passed by reference, so the lookup key used for this row can
                            ' come back changed.
                            callArgs(App.ManifestKeyHolder.GetInt(374732)) = gmd
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(374736) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(374740)) = App.ManifestKeyHolder.GetInt(374744) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(374748) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(374752)) Then
                                ' The copied-back gmd arrives as Object and is converted to String
                                ' through ChangeType before it is assigned.
                                gmd = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(374756))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374760) - 1) {}
                            sourceRow = childRow
                            ' This and the next two calls follow the same pattern: read a column
                            ' from the child, pass it by reference, and store it back into the
                            ' same column if the member changed it.
                            callArgs(App.ManifestKeyHolder.GetInt(374764)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(374768) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(374772)) = App.ManifestKeyHolder.GetInt(374776) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(374780) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(374784)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(374788)))))
                            End If
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374792) - 1) {}
                            sourceRow = childRow
                            callArgs(App.ManifestKeyHolder.GetInt(374796)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(374800) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(374804)) = App.ManifestKeyHolder.GetInt(374808) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(374812) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(374816)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(374820)))))
                            End If
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374824) - 1) {}
                            sourceRow = childRow
                            callArgs(App.ManifestKeyHolder.GetInt(374828)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(374832) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(374836)) = App.ManifestKeyHolder.GetInt(374840) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(374844) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(374848)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(374852)))))
                            End If
                            ' The last call of each branch passes an empty string.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374856) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(374860)) = ""
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(374864) <> 0)
                        Else
                            ' This is the same type mapping as in the match branch above; both
                            ' copies must stay in step.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(374868) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(374872) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(374876)) = App.ManifestDataHolder.GetString2(218210)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(374880) <> 0)
                            ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(374884) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(374888) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(374892)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(374896) <> 0)
                            Else
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(374900) - 1) {}
                                sourceRow = childRow
                                callArgs(App.ManifestKeyHolder.GetInt(374904)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(374908) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(374912)) = App.ManifestKeyHolder.GetInt(374916) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(374920) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(374924)) Then
                                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(374928)))))
                                End If
                            End If
                            ' Configured constants stand in for MR's two formatted values, keeping
                            ' the argument sequence the same as in the match branch.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374932) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(374936)) = App.ManifestKeyHolder.GetInt(374940)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(374944) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374948) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(374952)) = App.ManifestKeyHolder.GetInt(374956)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(374960) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374964) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(374968)) = gmd
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(374972) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(374976)) = App.ManifestKeyHolder.GetInt(374980) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(374984) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(374988)) Then
                                gmd = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(374992))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(374996) - 1) {}
                            sourceRow = childRow
                            callArgs(App.ManifestKeyHolder.GetInt(375000)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(375004) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(375008)) = App.ManifestKeyHolder.GetInt(375012) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(375016) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(375020)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(375024)))))
                            End If
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(375028) - 1) {}
                            sourceRow = childRow
                            callArgs(App.ManifestKeyHolder.GetInt(375032)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(375036) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(375040)) = App.ManifestKeyHolder.GetInt(375044) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(375048) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(375052)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(375056)))))
                            End If
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(375060) - 1) {}
                            sourceRow = childRow
                            callArgs(App.ManifestKeyHolder.GetInt(375064)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(375068) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(375072)) = App.ManifestKeyHolder.GetInt(375076) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(375080) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(375084)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(375088)))))
                            End If
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(375092) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(375096)) = ""
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(LN), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(375100) <> 0)
                        End If

                        ' NodePaths maps a cell value of the node to its full index path in
                        ' tgv_Taxonomy. An existing key is left untouched, so the first node with
                        ' a given value keeps the entry and later ones are not recorded.
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(375104) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(375108)) = App.ManifestKeyHolder.GetInt(375112)
                        ' The cell is read through a late-bound indexer with a one-element index
                        ' array, and the result is turned into a hash key.
                        If App.HashLookup.GetValue(NodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(375116) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(375120)) = App.ManifestKeyHolder.GetInt(375124)
                            App.HashAdder.AddEntry(NodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(LN))
                        End If
                        ' _elementLookup is keyed by the child's id, and the first node with a
                        ' given id stores its path. Any later node with the same id is instead
                        ' written to _logBuilder as id, separator, name, separator, the parent
                        ' node's cell value and a closing fragment.
                        If App.HashLookup.GetValue(_elementLookup, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            App.HashAdder.AddEntry(_elementLookup, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(LN))
                        Else
                            App.TextAppender.Append(_logBuilder, App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016)), App.ManifestDataHolder.GetString2(43338)), NName), App.ManifestDataHolder.GetString2(43338)), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(LN.Parent.Cells, App.ManifestKeyHolder.GetInt(375128)))), App.ManifestDataHolder.GetString2(58765)))
                        End If
                    Catch ex As Exception
                        App.ErrorLogger.LogException(ex)
                        Dim XZ As Exception = ex
                        App.ErrorHandler.Recover()
                    End Try
                    '_________________________________Đánh số thứ tự cho Tên chỉ tiêu_______________________________________________
                    If (If(ImageHas, 1, 0) = App.ManifestKeyHolder.GetInt(375132)) And (If(App.StringContains.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(27604)))), App.ManifestDataHolder.GetString2(297260)), 1, 0) = App.ManifestKeyHolder.GetInt(375136)) Then
                        ' Each of the three lookups clears its cell first, so a failed or empty
                        ' lookup leaves the cell blank rather than holding a stale value. Separate
                        ' Try blocks stop a failure in one lookup from blocking the other two.
                        Try
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(375140)), "")
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(375144) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(375148)) = App.ManifestKeyHolder.GetInt(375152)
                            ' Rows of an export-data table are matched with a filter built from a
                            ' fixed column name, the node's cell value, a second fixed column name
                            ' and App.AppSettings.DefaultDateFormat. The next two lookups differ
                            ' only in using DefaultNumberFormat and DefaultCurrencyFormat and in
                            ' their target cell.
                            Dim dr() As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(218233), App.AppSettings.DefaultDateFormat))
                            If dr.Length > App.ManifestKeyHolder.GetInt(375156) Then
                                ' The first matching row supplies the cell text. A second value
                                ' from it is stored through a two-argument late-bound indexer on
                                ' the node's cells, with a configured index as the first argument.
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(375160)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(375164)), App.ManifestDataHolder.GetString2(19943))))))
                                indexArgs = New Object(App.ManifestKeyHolder.GetInt(375168) - 1) {}
                                indexArgs(App.ManifestKeyHolder.GetInt(375172)) = App.ManifestKeyHolder.GetInt(375176)
                                indexArgs(App.ManifestKeyHolder.GetInt(375180)) = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(375184)), App.ManifestDataHolder.GetString2(218258)))))
                                App.LateIndexSetter.SetIndex(App.NodeAccessor.GetCells(LN), indexArgs, Nothing, App.ManifestKeyHolder.GetInt(375188) <> 0, App.ManifestKeyHolder.GetInt(375192) <> 0)
                            End If
                        Catch ex As Exception
                            ' A failed lookup is logged and recovered, leaving the cleared cell
                            ' empty.
                            App.ErrorLogger.LogException(ex)
                            Dim XZ As Exception = ex
                            App.ErrorHandler.Recover()
                        End Try
                        Try
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(375196)), "")
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(375200) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(375204)) = App.ManifestKeyHolder.GetInt(375208)
                            ' This lookup is the same as the first one but keyed with
                            ' DefaultNumberFormat.
                            Dim dr() As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(218233), App.AppSettings.DefaultNumberFormat))
                            If dr.Length > App.ManifestKeyHolder.GetInt(375212) Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(375216)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(375220)), App.ManifestDataHolder.GetString2(19943))))))
                                indexArgs = New Object(App.ManifestKeyHolder.GetInt(375224) - 1) {}
                                indexArgs(App.ManifestKeyHolder.GetInt(375228)) = App.ManifestKeyHolder.GetInt(375232)
                                indexArgs(App.ManifestKeyHolder.GetInt(375236)) = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(375240)), App.ManifestDataHolder.GetString2(218258)))))
                                App.LateIndexSetter.SetIndex(App.NodeAccessor.GetCells(LN), indexArgs, Nothing, App.ManifestKeyHolder.GetInt(375244) <> 0, App.ManifestKeyHolder.GetInt(375248) <> 0)
                            End If
                        Catch ex As Exception
                            App.ErrorLogger.LogException(ex)
                            Dim XZ As Exception = ex
                            App.ErrorHandler.Recover()
                        End Try

                        Try
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(375252)), "")
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(375256) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(375260)) = App.ManifestKeyHolder.GetInt(375264)
                            ' This lookup is the same again but keyed with DefaultCurrencyFormat.
                            Dim dr() As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(218233), App.AppSettings.DefaultCurrencyFormat))
                            If dr.Length > App.ManifestKeyHolder.GetInt(375268) Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(375272)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(375276)), App.ManifestDataHolder.GetString2(19943))))))
                                indexArgs = New Object(App.ManifestKeyHolder.GetInt(375280) - 1) {}
                                indexArgs(App.ManifestKeyHolder.GetInt(375284)) = App.ManifestKeyHolder.GetInt(375288)
                                indexArgs(App.ManifestKeyHolder.GetInt(375292)) = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(375296)), App.ManifestDataHolder.GetString2(218258)))))
                                App.LateIndexSetter.SetIndex(App.NodeAccessor.GetCells(LN), indexArgs, Nothing, App.ManifestKeyHolder.GetInt(375300) <> 0, App.ManifestKeyHolder.GetInt(375304) <> 0)
                            End If
                        Catch ex As Exception
                            App.ErrorLogger.LogException(ex)
                            Dim XZ As Exception = ex
                            App.ErrorHandler.Recover()
                        End Try
                    End If
                    '______________________________________________________________________________________________________________
                    RowSequence += App.ManifestKeyHolder.GetInt(375308)
                    ' RowSequence is a form field stepped once per placed child, before that
                    ' child's own children are visited, which gives a depth-first numbering. For
                    ' example, with a step of one and RowSequence at 10 when this level starts, a
                    ' first child gets 11, its only child gets 12 with parentSequence 11, and a
                    ' second child gets 13 with this call's parentSequence.
                    Dim rowValues As Object() = New Object(App.ManifestKeyHolder.GetInt(375312) - 1) {}
                    rowValues(App.ManifestKeyHolder.GetInt(375316)) = RowSequence
                    ' The id field and the second numeric field are stored through ToDouble and
                    ' not as the raw column values.
                    rowValues(App.ManifestKeyHolder.GetInt(375320)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016))))
                    ' parentSequence links this flat row to its parent's row in ResultTable.
                    rowValues(App.ManifestKeyHolder.GetInt(375324)) = parentSequence
                    rowValues(App.ManifestKeyHolder.GetInt(375328)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(128536))))
                    rowValues(App.ManifestKeyHolder.GetInt(375332)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130))
                    ' The parent node's cell value is also copied into the row, so a row can be
                    ' related to its parent by that value as well as by sequence.
                    rowValues(App.ManifestKeyHolder.GetInt(375336)) = App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(parentNode.Cells, App.ManifestKeyHolder.GetInt(375340)))
                    rowValues(App.ManifestKeyHolder.GetInt(375344)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(28060))
                    ' The value at keyPosition is read from the node's cells after all the
                    ' late-bound calls above, so it reflects any changes those calls made.
                    Dim keyPosition As Integer = App.ManifestKeyHolder.GetInt(375348)
                    indexArgs = New Object(App.ManifestKeyHolder.GetInt(375352) - 1) {}
                    indexArgs(App.ManifestKeyHolder.GetInt(375356)) = App.ManifestKeyHolder.GetInt(375360)
                    ' This reads the same kind of late-bound cell value that is used as the
                    ' NodePaths key.
                    rowValues(keyPosition) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing)
                    rowValues(App.ManifestKeyHolder.GetInt(375364)) = ""
                    rowValues(App.ManifestKeyHolder.GetInt(375368)) = ""
                    rowValues(App.ManifestKeyHolder.GetInt(375372)) = ""
                    ' The trailing columns get three empty strings and a configured value.
                    rowValues(App.ManifestKeyHolder.GetInt(375376)) = App.ManifestKeyHolder.GetInt(375380)
                    ' AddRow fills ResultTable's columns by position, so the array length and
                    ' every index must match that table's column order.
                    App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(ResultTable), rowValues)
                    ' This cell gets the raw name column value, not the trimmed NName.
                    App.CellSetter.SetValue(App.CellCollectionAccessor.GetCell(LN.Cells, App.ManifestKeyHolder.GetInt(375384)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130))))

                    ' AcceptChanges marks the new row as unchanged before the recursion adds
                    ' further rows, so ResultTable does not report these rows as added afterwards.
                    App.TableChangesAccepter.AcceptChanges(ResultTable)
                    ' The child's subtree is built here, with an empty filter and the child's own
                    ' sequence number as parentSequence. LN.HasChildren below is only meaningful
                    ' after this call returns.
                    Call BuildTreeLevel(childRow, LN, table, "", RowSequence)
                    If LN.HasChildren Then 'Kiểm tra xem có con không
                        ' A node that received children gets a default style with a default color.
                        ' It is then registered in NodePaths by its cell value, and in
                        ' _elementLookup under a cell-value key with _selectedTag as the stored
                        ' value rather than a path.
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(LN), App.NodeStyleColorProvider.CreateDefault())
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(375388) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(375392)) = App.ManifestKeyHolder.GetInt(375396)
                        If App.HashLookup.GetValue(NodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(375400) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(375404)) = App.ManifestKeyHolder.GetInt(375408)
                            App.HashAdder.AddEntry(NodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(LN))
                        End If
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(375412) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(375416)) = App.ManifestKeyHolder.GetInt(375420)
                        ' This key is a node cell value, not the id used for _elementLookup inside
                        ' the inner Try, so the same table holds entries of both kinds.
                        If App.HashLookup.GetValue(_elementLookup, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(375424) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(375428)) = App.ManifestKeyHolder.GetInt(375432)
                            App.HashAdder.AddEntry(_elementLookup, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing)), _selectedTag)
                        End If
                    Else
                        ' A childless node whose row is an image-bearing paragraph or note is
                        ' removed from the grid and skips the registration below. Its ResultTable
                        ' row, its RowSequence step and any NodePaths and _elementLookup entries
                        ' made in the inner Try stay in place.
                        If ImageHas = True Then
                            Dim q As Boolean = parentNode.Nodes.Remove(LN)
                            Continue For
                        End If
                        ' The remaining leaf nodes are registered the same way as parent nodes:
                        ' keyed by node cell values, with _selectedTag stored in _elementLookup.
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(375436) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(375440)) = App.ManifestKeyHolder.GetInt(375444)
                        If App.HashLookup.GetValue(NodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(375448) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(375452)) = App.ManifestKeyHolder.GetInt(375456)
                            App.HashAdder.AddEntry(NodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(LN))
                        End If
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(375460) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(375464)) = App.ManifestKeyHolder.GetInt(375468)
                        If App.HashLookup.GetValue(_elementLookup, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(375472) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(375476)) = App.ManifestKeyHolder.GetInt(375480)
                            App.HashAdder.AddEntry(_elementLookup, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(LN), indexArgs, Nothing)), _selectedTag)
                        End If
                    End If
                Catch ex As Exception
                    ' Any other exception while handling this child is logged and recovered, and
                    ' the loop moves on to the next child. Work already done for the child, such
                    ' as the added node or its ResultTable row, is not rolled back.
                    App.ErrorLogger.LogException(ex)
                    Dim XZ As Exception = ex
                    App.ErrorHandler.Recover()
                End Try
            Next
        Catch ec As Exception
            ' Reached only when selecting the children fails, since each child's handling has its
            ' own handler.
            App.ErrorLogger.LogException(ec)
            Dim XZ As Exception = ec
            App.ErrorHandler.Recover()
        End Try
    End Sub

#End Region
End Class
