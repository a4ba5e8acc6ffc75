' Builds a tree grid from a taxonomy table, one level per call, and calls itself on each new node
' so that one call fills a whole subtree. For every row that the nodeId filter selects, it adds a
' child node and fills its cells through late-bound calls and lookups in ExportData tables. It
' then records the node's index path in PathByParentKey and PathByCode and appends a matching row
' to dt_taxonomy before descending. Rows tied to Parent_Id go to AddTaxonomyNodes whenever
' HasPrecisionValue rejects the parent's cell, whichever branch runs. The form fields
' _rowSequence, _changedList, PathBuilder and both path tables are shared across the whole
' recursion, and exceptions are swallowed at three nested levels.
Imports System.ComponentModel
Imports Ionic.Zip
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Security.Cryptography.X509Certificates
Imports DevExpress.XtraSpreadsheet.Commands
Imports AdvancedDataGridView
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Data
Imports unvell.ReoGrid.CellTypes

Partial Public Class frm_GenerateXmlNewCi
    Inherits Form


    ''' <summary>
    ''' Parent_Id, Taxo_Root_Path and UniqueID_Parent are passed down unchanged at every level of
    ''' recursion. l_cnt receives the current _rowSequence and is only forwarded to
    ''' AddTaxonomyNodes. nodeId selects which rows become children of parentNode.
    ''' </summary>
    Private Sub BuildTaxonomyNodes(parentNode As AdvancedDataGridView.TreeGridNode, nodeId As Integer, ByVal dtTaxonomyetail As DataTable, ByVal Parent_Id As Integer, Optional l_cnt As Integer = 0, Optional Taxo_Root_Path As String = "", Optional UniqueID_Parent As String = "")
        ' The outer catch is empty. Any failure outside the per-row Try, such as in the Standard
        ' block, ends this call silently and leaves the nodes built so far in place.
        Try
            Dim Standard As DataRow()
            Dim DetailAxis_row As DataRow()

            ' The same nodeId filter is used again at the loop below. When it selects no rows,
            ' only the Else branch runs, and that is where recursion stops for this node.
            If AppHelpers.RowSelector2.Select(dtTaxonomyetail, AppHelpers.ManifestDataHolder.GetString2(26021) & nodeId).Length > AppHelpers.EnumLookup.GetInt(563952) Then
                If Not HasPrecisionValue(CInt(AppHelpers.DoubleConverter.ToDouble(AppHelpers.NodeAccessor.GetCells(parentNode)(AppHelpers.EnumLookup.GetInt(563964))))) Then
                    ' Rows are selected by a filter built around Parent_Id, not nodeId. Because
                    ' Parent_Id never changes in recursion, each nested call whose parent passes
                    ' this check selects the same Standard rows again.
                    Standard = AppHelpers.RowSelector.SelectRows(dtTaxonomyetail, AppHelpers.ManifestDataHolder.GetString2(368745) & Parent_Id & AppHelpers.ManifestDataHolder.GetString2(368760), AppHelpers.ManifestDataHolder.GetString2(128608))

                    '************** Child Finding Important*****************
                    For Each row As DataRow In Standard
                        ' _changedList is a form field replaced for every Standard row. When the
                        ' loop below begins, it holds only the ids collected for that row's
                        ' children.
                        _changedList = AppHelpers.ListFactory.CreateStyle()
                        ' This filter is written out in full. It takes the children of the current
                        ' Standard row, sorted by the same sort string used for Standard.
                        DetailAxis_row = AppHelpers.RowSelector.SelectRows(dtTaxonomyetail, CStr("ParentID=" & AppHelpers.RowFieldReader.GetColumnValue(row, "Id")), AppHelpers.ManifestDataHolder.GetString2(128608))
                        For Each row2 As DataRow In DetailAxis_row

                            ' The returned index is not used. Only the side effect of adding the
                            ' Id to _changedList matters.
                            Dim cc As Integer = AppHelpers.ListIndexer.AddItem(_changedList, AppHelpers.RowFieldReader.GetColumnValue(row2, "Id"))
                        Next
                        ' Each id is converted to Integer by the For Each. An Id that cannot
                        ' convert throws, and the outer catch then abandons the rest of this call.
                        For Each childId As Integer In _changedList
                            ' Every child is added under parentNode itself. The text of one parent
                            ' cell is passed as a string and another parent cell is cleaned and
                            ' passed as a value.
                            AddTaxonomyNodes(parentNode, childId, dtTaxonomyetail, AppHelpers.SessionState.Clean(AppHelpers.NodeAccessor.GetCells(parentNode)(AppHelpers.EnumLookup.GetInt(563988))), AppHelpers.EnumLookup.GetInt(563992), l_cnt, CStr(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(parentNode.Cells, AppHelpers.EnumLookup.GetInt(563996)))), UniqueID_Parent)
                        Next
                        ' The styling call runs once per Standard row, after that row's children
                        ' are added. It passes the parent's default cell style and a fresh
                        ' NodeStyleColorProvider value to ChildNodeAdder.
                        If parentNode.HasChildren Then
                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(parentNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    '************** End Child Finding Important*****************
                End If

                ' Each selected row becomes one child node. The per-row Try below means a failing
                ' row is skipped while the rows after it are still processed.
                For Each row As DataRow In AppHelpers.RowSelector2.Select(dtTaxonomyetail, AppHelpers.ManifestDataHolder.GetString2(26021) & nodeId)
                    ' A failure after the node has been added leaves it in the tree with only the
                    ' cells filled so far. The node then gets no dt_taxonomy row and no recursion.
                    Try
                        Dim node_other As AdvancedDataGridView.TreeGridNode

                        ' The row's tag is the only value given when the node is created; every
                        ' other cell is filled afterwards.
                        node_other = parentNode.Nodes.Add(AppHelpers.RowFieldReader.GetColumnValue(row, "tag"))


                        ' node_other is re-read by position counted from the end of
                        ' parentNode.Nodes. Anything that inserts into that collection between
                        ' these two lines would change which node receives the cells below.
                        node_other = parentNode.Nodes.Item(parentNode.Nodes.Count - AppHelpers.EnumLookup.GetInt(564016))
                        ' Each node gets its own new list from ListFactory as its Tag, so nodes do
                        ' not share one instance.
                        AppHelpers.NodeTagSetter.SetTag(node_other, AppHelpers.ListFactory.CreateStyle())
                        ' This is written before _rowSequence is incremented further down. The
                        ' value here is therefore based on the sequence number of the previous
                        ' node.
                        AppHelpers.CellSetter.SetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564020)), _rowSequence + AppHelpers.EnumLookup.GetInt(564024))
                        ' CallByName resolves the method name at run time on the cell collection.
                        ' A name that does not resolve raises MissingMemberException, and the
                        ' per-row catch swallows it.
                        CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(218048), CallType.Method, AppHelpers.RowFieldReader.GetColumnValue(row, "Id"))

                        ' The node's full path, read after the node is attached, serves as the
                        ' UniqueID key for the ExportData lookup.
                        Dim Taxo_Root_Path_Check As String = tgv_Taxonomy.FullPath(node_other, "")
                        ' The row's GAAP value is keyed and normalized into a cell before any
                        ' lookup. The branch below may then write GAAP text again.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564060)), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, "GAAP")))))
                        ' The path is placed inside single quotes in the filter. The same Select
                        ' is repeated on the next line, so any change to the filter must be made
                        ' in both places.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(218055)), "UniqueID='" & AppHelpers.SessionState.ToStr(Taxo_Root_Path_Check) & "'").Length > AppHelpers.EnumLookup.GetInt(564064) Then
                            ' Only one matching row, at a fixed index, is used. Any other rows
                            ' with the same UniqueID are ignored.
                            Dim rowy As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(218055)), "UniqueID='" & AppHelpers.SessionState.ToStr(Taxo_Root_Path_Check) & "'")(AppHelpers.EnumLookup.GetInt(564068))

                            ' Two normalized values are translated into fixed replacements, and
                            ' anything else is passed through raw. The Else branch repeats this
                            ' mapping, so both copies must change together.
                            If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176))))) = AppHelpers.ManifestDataHolder.GetString2(218199) Then
                                CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.ManifestDataHolder.GetString2(218210))
                            ElseIf AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176))))) = AppHelpers.ManifestDataHolder.GetString2(218215) Then
                                CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.ManifestDataHolder.GetString2(218228))
                            Else
                                CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176)))
                            End If

                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(218048), CallType.Method, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rowy, AppHelpers.ManifestDataHolder.GetString2(19812)))))
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(218048), CallType.Method, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rowy, AppHelpers.ManifestDataHolder.GetString2(21098)))))
                            ' The node's full path goes into the cells at the same point in both
                            ' branches.
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(218048), CallType.Method, Taxo_Root_Path_Check)
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(128439)))
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(219702)))
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(218048), CallType.Method, AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176)))
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rowy, AppHelpers.ManifestDataHolder.GetString2(148082)))))

                            ' A non-empty GAAP value from the ExportData row wins. Otherwise, text
                            ' from another cell is cleaned by removing five substrings.
                            If AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rowy, "GAAP"))) <> "" Then
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564304)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rowy, "GAAP"))))
                            Else
                                ' The Replace calls are nested, so the removals run from the
                                ' innermost outward, each removing every occurrence of one
                                ' substring.
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564308)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564312))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' This branch runs when no ExportData row has this node's path as its
                            ' UniqueID, so only values from the taxonomy row are used.
                            If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176))))) = AppHelpers.ManifestDataHolder.GetString2(218199) Then
                                CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.ManifestDataHolder.GetString2(218210))
                            ElseIf AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176))))) = AppHelpers.ManifestDataHolder.GetString2(218215) Then
                                CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.ManifestDataHolder.GetString2(218228))
                            Else
                                CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176)))
                            End If

                            ' A fixed integer is passed here where the other branch passes a
                            ' formatted value read from rowy.
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(218048), CallType.Method, AppHelpers.EnumLookup.GetInt(564388))
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(218048), CallType.Method, AppHelpers.EnumLookup.GetInt(564404))
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(218048), CallType.Method, Taxo_Root_Path_Check)
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(128439)))
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(219702)))
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(218048), CallType.Method, AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176)))
                            CallByName(AppHelpers.NodeAccessor.GetCells(node_other), AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.EnumLookup.GetInt(564548))
                            ' Without an ExportData row there is no GAAP fallback test. The cell
                            ' is always filled from the cleaned text of another cell.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564556)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564560))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                        End If
                        ' FillNodeName runs after both branches, so it sees the cells exactly as
                        ' they were just written.
                        FillNodeName(node_other)

                        ' One column is tested three times with Contains, and each result is
                        ' mapped to 1 or 0 and compared with an expected integer. Because And does
                        ' not short-circuit, all three tests are evaluated, and styling happens
                        ' only if all three match.
                        If (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(79519))))), AppHelpers.ManifestDataHolder.GetString2(129509)), 1, 0) = AppHelpers.EnumLookup.GetInt(564564)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(79519))))), AppHelpers.ManifestDataHolder.GetString2(158472)), 1, 0) = AppHelpers.EnumLookup.GetInt(564568)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(79519))))), AppHelpers.ManifestDataHolder.GetString2(158501)), 1, 0) = AppHelpers.EnumLookup.GetInt(564572)) Then
                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(node_other), AppHelpers.NodeStyleColorProvider.CreateDefault())
                        End If

                        Dim isKeyMatched As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564576))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368631)))
                        ' Only the first node for a given key stores its index path. Later nodes
                        ' with the same key leave the entry unchanged.
                        If AppHelpers.HashLookup.GetValue(PathByParentKey, AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(node_other)(AppHelpers.EnumLookup.GetInt(564588)))) Is Nothing Then
                            AppHelpers.HashAdder.AddEntry(PathByParentKey, AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(node_other)(AppHelpers.EnumLookup.GetInt(564600))), tgv_Taxonomy.FullIndexPath(node_other))
                        End If
                        ' The first node for each Id keeps its index path. If the same Id appears
                        ' under a second parent, for example Id 17 twice, the second occurrence is
                        ' logged to PathBuilder instead of being stored.
                        If AppHelpers.HashLookup.GetValue(PathByCode, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, "Id"))) Is Nothing Then
                            AppHelpers.HashAdder.AddEntry(PathByCode, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, "Id")), tgv_Taxonomy.FullIndexPath(node_other))
                        Else
                            ' The log line records the Id, the tag and a cell of the parent,
                            ' joined by one separator and ending with a terminator string.
                            AppHelpers.TextAppender.Append(PathBuilder, AppHelpers.RowFieldReader.GetColumnValue(row, "Id") & AppHelpers.ManifestDataHolder.GetString2(43338) & AppHelpers.RowFieldReader.GetColumnValue(row, "tag") & AppHelpers.ManifestDataHolder.GetString2(43338) & AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Parent.Cells, AppHelpers.EnumLookup.GetInt(564604))) & AppHelpers.ManifestDataHolder.GetString2(58765))
                        End If

                        ' The cell is cleared first, so an exception or a missing match leaves it
                        ' empty rather than holding a stale value.
                        Try
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564608)), "")
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.ManifestDataHolder.GetString2(12716) & AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node_other)(AppHelpers.EnumLookup.GetInt(564620))) & AppHelpers.ManifestDataHolder.GetString2(21329) & AppHelpers.AppSettings.Original).Length > AppHelpers.EnumLookup.GetInt(564624) Then
                                Dim originalRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.ManifestDataHolder.GetString2(12716) & AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node_other)(AppHelpers.EnumLookup.GetInt(564636))) & AppHelpers.ManifestDataHolder.GetString2(21329) & AppHelpers.AppSettings.Original)(AppHelpers.EnumLookup.GetInt(564640))
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564644)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalRow, AppHelpers.ManifestDataHolder.GetString2(19943)))))
                            End If
                        Catch ex As Exception
                        End Try
                        ' This mirrors the Original lookup above, using AppSettings.Current and
                        ' writing to its own cell.
                        Try
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564648)), "")
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.ManifestDataHolder.GetString2(12716) & AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node_other)(AppHelpers.EnumLookup.GetInt(564660))) & AppHelpers.ManifestDataHolder.GetString2(21329) & AppHelpers.AppSettings.Current).Length > AppHelpers.EnumLookup.GetInt(564664) Then
                                Dim currentRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.ManifestDataHolder.GetString2(12716) & AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node_other)(AppHelpers.EnumLookup.GetInt(564676))) & AppHelpers.ManifestDataHolder.GetString2(21329) & AppHelpers.AppSettings.Current)(AppHelpers.EnumLookup.GetInt(564680))
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564684)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(currentRow, AppHelpers.ManifestDataHolder.GetString2(19943)))))
                            End If
                        Catch ex As Exception
                        End Try

                        For Each originalSumRow As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.ManifestDataHolder.GetString2(12716) & AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node_other)(AppHelpers.EnumLookup.GetInt(564696))) & AppHelpers.ManifestDataHolder.GetString2(21329) & AppHelpers.AppSettings.Original)
                            ' Each matching row's amount is added to the value read from the cell
                            ' at that moment. If the read and written cell are the same, a start
                            ' of 100 with rows of 40 and 25 gives 165. The values go through
                            ' ToDouble, so they are summed as whole numbers.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564704)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564708)))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(originalSumRow, AppHelpers.ManifestDataHolder.GetString2(21383))))
                        Next
                        ' This is the Current counterpart of the loop above. These loops do not
                        ' reset the cell, so the total is added onto whatever the cell already
                        ' holds.
                        For Each currentSumRow As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.ManifestDataHolder.GetString2(12716) & AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node_other)(AppHelpers.EnumLookup.GetInt(564724))) & AppHelpers.ManifestDataHolder.GetString2(21329) & AppHelpers.AppSettings.Current)
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564732)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564736)))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(currentSumRow, AppHelpers.ManifestDataHolder.GetString2(21383))))
                        Next

                        ' The sequence grows per node in depth-first order: a node's number is
                        ' taken before any of its descendants are numbered.
                        _rowSequence += AppHelpers.EnumLookup.GetInt(564744)
                        AppHelpers.RowAdder.AddRow(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy), New Object() {
                            _rowSequence,
                            AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(row, "Id")),
                            AppHelpers.NodeAccessor.GetCells(node_other.Parent)(AppHelpers.EnumLookup.GetInt(564772)),
                            AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(128536))),
                            AppHelpers.RowFieldReader.GetColumnValue(row, "tag"),
                            AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(128399)),
                            AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(28060)),
                            AppHelpers.NodeAccessor.GetCells(node_other)(AppHelpers.EnumLookup.GetInt(564804)),
                            Taxo_Root_Path,
                            "",
                            UniqueID_Parent,
                            AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Cells, AppHelpers.EnumLookup.GetInt(564824))))),
                            AppHelpers.RowFieldReader.GetColumnValue(row, "GAAP"),
                            AppHelpers.CellAccessor.GetValue(AppHelpers.CellCollectionAccessor.GetCell(node_other.Parent.Cells, AppHelpers.EnumLookup.GetInt(564836)))})
                        ' AcceptChanges runs after each added row, so the new rows carry the
                        ' Unchanged state. Any later code that looks for added rows with
                        ' GetChanges will not find them.
                        AppHelpers.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                        ' The recursion passes the new node and its Id as nodeId, with the current
                        ' _rowSequence as l_cnt. It stops at a node whose Id selects no rows at
                        ' the top test, so relations in the table that loop back would recurse
                        ' until the stack runs out.
                        BuildTaxonomyNodes(node_other, CInt(AppHelpers.RowFieldReader.GetColumnValue(row, "Id")), dtTaxonomyetail, Parent_Id, _rowSequence, Taxo_Root_Path, UniqueID_Parent)
                        ' The new node is styled after its whole subtree has been built, and only
                        ' if the recursion gave it children.
                        If node_other.HasChildren Then
                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(node_other), AppHelpers.NodeStyleColorProvider.CreateDefault())
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Else
                ' When nodeId selects no rows, this block still adds the Parent_Id children
                ' through AddTaxonomyNodes, in the same way as the first branch.
                If Not HasPrecisionValue(CInt(AppHelpers.DoubleConverter.ToDouble(AppHelpers.NodeAccessor.GetCells(parentNode)(AppHelpers.EnumLookup.GetInt(564852))))) Then
                    Standard = AppHelpers.RowSelector.SelectRows(dtTaxonomyetail, AppHelpers.ManifestDataHolder.GetString2(368745) & Parent_Id & AppHelpers.ManifestDataHolder.GetString2(368760), AppHelpers.ManifestDataHolder.GetString2(128608))

                    '************** Child Finding Important*****************
                    For Each row As DataRow In Standard
                        ' The shared _changedList is replaced here as well, so a nested call
                        ' leaves it holding the last list it built.
                        _changedList = AppHelpers.ListFactory.CreateStyle()
                        DetailAxis_row = AppHelpers.RowSelector.SelectRows(dtTaxonomyetail, CStr("ParentID=" & AppHelpers.RowFieldReader.GetColumnValue(row, "Id")), AppHelpers.ManifestDataHolder.GetString2(128608))
                        For Each row2 As DataRow In DetailAxis_row

                            Dim cc As Integer = AppHelpers.ListIndexer.AddItem(_changedList, AppHelpers.RowFieldReader.GetColumnValue(row2, "Id"))
                        Next
                        For Each childId As Integer In _changedList
                            ' The arguments match the first branch, with the parent cell indexes
                            ' taken from separate EnumLookup entries.
                            AddTaxonomyNodes(parentNode, childId, dtTaxonomyetail, AppHelpers.SessionState.Clean(AppHelpers.NodeAccessor.GetCells(parentNode)(AppHelpers.EnumLookup.GetInt(564876))), AppHelpers.EnumLookup.GetInt(564880), l_cnt, CStr(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(parentNode.Cells, AppHelpers.EnumLookup.GetInt(564884)))), UniqueID_Parent)
                        Next
                        If parentNode.HasChildren Then
                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(parentNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                End If

            End If


        Catch ex As Exception
        End Try
    End Sub


End Class
