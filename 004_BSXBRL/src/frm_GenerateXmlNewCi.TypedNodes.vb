' Builds a tree-grid of taxonomy entries by recursing over a DataTable of parent and child rows.
' It fills each node's cells from its row and from lookup tables in AppSettings.ExportData, and
' appends a flat record per node to dt_taxonomy. AddTaxonomyNodes2 selects the children of one
' parent row, adds and fills a node for each child, then calls itself for that child, so the tree
' is built depth first. Form fields carry shared state: _rowSequence numbers nodes across all
' recursive calls, _sourcePath carries a value from one row to later ones, and PathByParentKey and
' PathByCode collect node paths once each subtree is finished. Exceptions are swallowed at several
' levels, so a failing row or lookup only skips its remaining steps and the build carries on.
Imports System.Data.SqlClient
Imports DevExpress.XtraSpreadsheet
Imports System.Security.Permissions
Imports AdvancedDataGridView
Imports DevExpress.Utils
Imports System.Net.Mail
Imports CefSharp
Imports CefSharp.WinForms
Imports App

Partial Public Class frm_GenerateXmlNewCi
    Inherits Form

    ''' <summary>
    ''' Adds one tree node under parentNode for each matching child of parentRow, then recurses into
    ''' each child. xbrlType narrows only the call where it is given, because recursive calls pass
    ''' an empty string and deeper levels use the plain parent filter. parentSequence is stored in
    ''' each child's dt_taxonomy record. A top-level caller gets the default 0, while recursive
    ''' calls pass the number just given to the parent, which links child records to their parent's
    ''' record.
    ''' </summary>
    Private Sub AddTaxonomyNodes2(parentRow As DataRow, parentNode As TreeGridNode, sourceTable As DataTable, Optional xbrlType As String = "", Optional parentSequence As Integer = 0)
        ' The outermost handler catches failures in the child selection itself. A failed select
        ' therefore adds no children, and the caller continues as if parentRow were a leaf.
        Try
            Dim childRows() As DataRow
            ' An empty xbrlType picks the plain filter: a fixed prefix joined to parentRow's value
            ' in the parent-link column. A non-empty xbrlType is first wrapped between two fixed
            ' pieces by FilterBuilder3, so the same parent value is combined with a type
            ' condition. Both branches read the same parentRow column and pass the same third
            ' argument to RowSelector.SelectRows.
            If App.StringComparer.CompareString(xbrlType, "", ManifestKeyHolder.GetInt(561124) <> 0) = 0 Then
                childRows = RowSelector.SelectRows(sourceTable, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(parentRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            Else
                childRows = RowSelector.SelectRows(sourceTable, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), xbrlType, ManifestDataHolder.GetString2(219551)), RowFieldReader.GetColumnValue(parentRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            End If

            ' Each child row has its own handler, so an exception ends work on that row only and
            ' later rows are still processed. A node already added for the failing row stays in
            ' the tree.
            For Each childRow As DataRow In childRows
                Try
                    ' removeIfEmpty is read from a fixed key on every row. It is used only at the
                    ' end, after recursion, to decide whether a node left with no children is
                    ' taken out again.
                    Dim removeIfEmpty As Boolean = CByte(ManifestKeyHolder.GetInt(561132)) <> 0
                    ' Several tests are combined here: a Contains test on the code column tied to
                    ' _isDirty, a NatureOfReport comparison tied to whether the code is in
                    ' _columnList, a WebCombo1 selected-index test paired with an equality check
                    ' on the code, and a final comparison of the normalized code. In VB, And binds
                    ' tighter than Or, and neither operator short-circuits, so every operand is
                    ' evaluated. A skipped row adds no node, no dt_taxonomy record and no
                    ' recursion, so its whole subtree is left out.
                    If BoolConverter2.ToBoolean(BoolConverter.Merge(BoolConverter.Merge(CObj(StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))))), ManifestDataHolder.GetString2(334142)) And If(_isDirty, 1, 0) = ManifestKeyHolder.GetInt(561136) Or App.StringComparer.CompareString(TextNormalizer.Normalize(NatureOfReport), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(107313)), ManifestKeyHolder.GetInt(561140) <> 0) = ManifestKeyHolder.GetInt(561144) And ListContainsChecker.Contains(_columnList, KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))))), BoolPairOperator.Apply(CObj(ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = ManifestKeyHolder.GetInt(561148)), ValueEqualityChecker.CompareValue(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130)), ManifestDataHolder.GetString2(127754), ManifestKeyHolder.GetInt(561152) <> 0))), CObj(App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(306243)), ManifestKeyHolder.GetInt(561156) <> 0) = ManifestKeyHolder.GetInt(561160)))) Then
                        Continue For
                    End If

                    ' Appends an empty row to parentNode's children. The node reference is read
                    ' back from the collection on the next statement.
                    parentNode.Nodes.Add("")
                    ' The node is taken by counting back from the collection's Count by a keyed
                    ' offset, and the rest of the loop treats it as the row just added. Nothing
                    ' may be inserted into parentNode.Nodes between these two statements.
                    Dim node As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(561164))
                    Dim nodeCode As String = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130)))
                    ' When this column matches the fixed text, _sourcePath is overwritten with the
                    ' row's path column and nodeCode is shortened. Rows that do not match leave
                    ' _sourcePath as the last matching row set it, possibly in another recursive
                    ' call. The mapping filter further down uses that carried-over value.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219576)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(561168) <> 0) = 0 Then
                        _sourcePath = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604)))
                        ' nodeCode keeps only the text starting a keyed offset past the marker's
                        ' position. The unshortened code is still in the row, and that raw column
                        ' is what the dt_taxonomy record stores.
                        nodeCode = StringConverter2.AsString(StringSlicer.Substring(nodeCode, IndexFinder.IndexOf(nodeCode, ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(561172)))
                    End If
                    ' The possibly shortened nodeCode is stored here and written again inside the
                    ' fill block below. The mapping lookup later filters by this same value.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561176)), nodeCode)
                    ' Each node's tag comes from its own ListFactory.CreateStyle call.
                    NodeTagSetter.SetTag(node, ListFactory.CreateStyle())

                    Dim balanceType As String
                    Dim copyRow As DataRow
                    Dim memberArgs() As Object
                    Dim callArgs() As Object
                    Dim copyBack() As Boolean

                    ' copyRow, callArgs and copyBack form a by-reference call pattern. The
                    ' argument value is read from the row, MemberInvoker.CallMember runs a named
                    ' member on the node's cells, and a copied-back argument is written into the
                    ' same column. copyRow holds the same DataRow reference as childRow, so the
                    ' write lands in childRow.
                    copyRow = childRow
                    callArgs = New Object(ManifestKeyHolder.GetInt(561180) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(561184)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(561188) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(561192)) = ManifestKeyHolder.GetInt(561196) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(561200) <> 0)
                    ' The write-back happens only when the copyBack entry comes back true. The
                    ' returned argument is unwrapped twice before it is stored.
                    If copyBack(ManifestKeyHolder.GetInt(561204)) Then
                        RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(561208)))))
                    End If
                    ' balanceType keys the summary lookup below. The later copy-back calls may
                    ' replace it with a value converted to String.
                    balanceType = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21113)))

                    ' Cell filling has its own handler. If any step fails, the rest of this block
                    ' is skipped, including FillNodeName, but the value lookups and the
                    ' dt_taxonomy record still run for this row.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561212)), nodeCode)
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561216)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604))))))
                        ' Looks up balanceType in a summary table of AppSettings.ExportData. When
                        ' more rows match than a keyed threshold, the node's numeric and label
                        ' cells come from the first selected row. Otherwise the Else branch fills
                        ' the same cells from fixed keyed values and the child row alone. The same
                        ' Select runs again on the next line to fetch the row, so the table must
                        ' not change between the two calls.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(balanceType), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(561220) Then
                            Dim summaryRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(balanceType), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(561224))
                            ' Makes a three-way choice on one child-row column. Each of two fixed
                            ' texts maps to a fixed replacement string passed to the same member.
                            ' Any other value is passed by reference, and a true copy-back writes
                            ' the result into that column of the row.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(561228) <> 0) = 0 Then
                                memberArgs = New Object(ManifestKeyHolder.GetInt(561232) - 1) {}
                                memberArgs(ManifestKeyHolder.GetInt(561236)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561240) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(561244) <> 0) = 0 Then
                                memberArgs = New Object(ManifestKeyHolder.GetInt(561248) - 1) {}
                                memberArgs(ManifestKeyHolder.GetInt(561252)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561256) <> 0)
                            Else
                                copyRow = childRow
                                callArgs = New Object(ManifestKeyHolder.GetInt(561260) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(561264)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(561268) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(561272)) = ManifestKeyHolder.GetInt(561276) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(561280) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(561284)) Then
                                    RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(561288)))))
                                End If
                            End If

                            ' Each call gets a freshly allocated argument array, so no value from
                            ' one call carries into the next. The two summary-row numbers are
                            ' formatted with NumberConverter.Format before being passed.
                            memberArgs = New Object(ManifestKeyHolder.GetInt(561292) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561296)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(summaryRow, ManifestDataHolder.GetString2(19812)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561300) <> 0)

                            memberArgs = New Object(ManifestKeyHolder.GetInt(561304) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561308)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(summaryRow, ManifestDataHolder.GetString2(21098)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561312) <> 0)

                            ' balanceType is passed by reference. If copyBack comes back true, the
                            ' local is replaced with the returned value converted to String, which
                            ' affects only later steps for this row.
                            callArgs = New Object(ManifestKeyHolder.GetInt(561316) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(561320)) = balanceType
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(561324) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(561328)) = ManifestKeyHolder.GetInt(561332) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(561336) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(561340)) Then
                                balanceType = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(561344))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            memberArgs = New Object(ManifestKeyHolder.GetInt(561348) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561352)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128439))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561356) <> 0)

                            memberArgs = New Object(ManifestKeyHolder.GetInt(561360) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561364)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219702))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561368) <> 0)

                            memberArgs = New Object(ManifestKeyHolder.GetInt(561372) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561376)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561380) <> 0)

                            memberArgs = New Object(ManifestKeyHolder.GetInt(561384) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561388)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(summaryRow, ManifestDataHolder.GetString2(148082)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561392) <> 0)

                            memberArgs = New Object(ManifestKeyHolder.GetInt(561396) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561400)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(96981)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561404) <> 0)

                            ' A non-empty path in the summary row is copied straight into a cell.
                            ' An empty path falls back to a cleaned copy of another cell's value
                            ' with five fixed substrings removed in sequence, each removal working
                            ' on the result of the previous one.
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(summaryRow, ManifestDataHolder.GetString2(27604))))), "", ManifestKeyHolder.GetInt(561408) <> 0) <> 0 Then
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561412)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(summaryRow, ManifestDataHolder.GetString2(27604))))))
                            Else
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561416)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561420)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' With no summary row, the same three-way choice on the child-row
                            ' column is made as in the summary branch, so both branches set that
                            ' value the same way.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(561424) <> 0) = 0 Then
                                memberArgs = New Object(ManifestKeyHolder.GetInt(561428) - 1) {}
                                memberArgs(ManifestKeyHolder.GetInt(561432)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561436) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(561440) <> 0) = 0 Then
                                memberArgs = New Object(ManifestKeyHolder.GetInt(561444) - 1) {}
                                memberArgs(ManifestKeyHolder.GetInt(561448)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561452) <> 0)
                            Else
                                copyRow = childRow
                                callArgs = New Object(ManifestKeyHolder.GetInt(561456) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(561460)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(561464) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(561468)) = ManifestKeyHolder.GetInt(561472) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(561476) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(561480)) Then
                                    RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(561484)))))
                                End If
                            End If

                            ' The two numeric slots that a summary row would supply get fixed
                            ' keyed values instead, so the node still receives entries when
                            ' balanceType has no match.
                            memberArgs = New Object(ManifestKeyHolder.GetInt(561488) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561492)) = ManifestKeyHolder.GetInt(561496)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561500) <> 0)

                            memberArgs = New Object(ManifestKeyHolder.GetInt(561504) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561508)) = ManifestKeyHolder.GetInt(561512)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561516) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(561520) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(561524)) = balanceType
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(561528) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(561532)) = ManifestKeyHolder.GetInt(561536) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(561540) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(561544)) Then
                                balanceType = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(561548))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' Three copy-back calls follow. Each passes one child-row column and
                            ' writes any returned value back into that column of childRow.
                            copyRow = childRow
                            callArgs = New Object(ManifestKeyHolder.GetInt(561552) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(561556)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(561560) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(561564)) = ManifestKeyHolder.GetInt(561568) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(561572) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(561576)) Then
                                RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(561580)))))
                            End If

                            copyRow = childRow
                            callArgs = New Object(ManifestKeyHolder.GetInt(561584) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(561588)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(561592) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(561596)) = ManifestKeyHolder.GetInt(561600) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(561604) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(561608)) Then
                                RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(561612)))))
                            End If

                            copyRow = childRow
                            callArgs = New Object(ManifestKeyHolder.GetInt(561616) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(561620)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(561624) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(561628)) = ManifestKeyHolder.GetInt(561632) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(561636) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(561640)) Then
                                RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(561644)))))
                            End If

                            ' A keyed value and the formatted child-row amount are passed here.
                            ' The summary branch instead takes its corresponding number from the
                            ' summary row.
                            memberArgs = New Object(ManifestKeyHolder.GetInt(561648) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561652)) = ManifestKeyHolder.GetInt(561656)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561660) <> 0)

                            memberArgs = New Object(ManifestKeyHolder.GetInt(561664) - 1) {}
                            memberArgs(ManifestKeyHolder.GetInt(561668)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(96981)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), memberArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(561672) <> 0)

                            ' This branch always derives the cell by stripping the five fixed
                            ' substrings, since there is no summary path to prefer.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561676)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561680)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If
                        ' FillNodeName is reached only when every earlier step of this block
                        ' succeeded, because any exception jumps past it.
                        FillNodeName(node)

                    Catch cellError As Exception

                    End Try

                    ' hasValue is a 0/1 flag held as a Decimal. Any lookup or sum below that finds
                    ' a row sets it to 1, and the flag is then stored in the dt_taxonomy record.
                    Dim hasValue As Decimal = 0D
                    Try
                        ' These two cells are cleared first, so they hold an empty string rather
                        ' than no value when nothing below sets them.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561684)), "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561688)), "")
                        ' The mapping lookup runs only when the checked cell is empty. Its filter
                        ' has six parts that alternate fixed text with nodeCode, _sourcePath and
                        ' AppSettings.DefaultDateFormat, joined by ArrayJoiner.JoinValues.
                        If App.StringComparer.CompareString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561692))))), "", ManifestKeyHolder.GetInt(561696) <> 0) = 0 Then
                            Dim filterParts() As String = New String(ManifestKeyHolder.GetInt(561700) - 1) {}
                            filterParts(ManifestKeyHolder.GetInt(561704)) = ManifestDataHolder.GetString2(12716)
                            filterParts(ManifestKeyHolder.GetInt(561708)) = SessionState.ToStr(nodeCode)
                            filterParts(ManifestKeyHolder.GetInt(561712)) = ManifestDataHolder.GetString2(360075)
                            filterParts(ManifestKeyHolder.GetInt(561716)) = SessionState.ToStr(_sourcePath)
                            filterParts(ManifestKeyHolder.GetInt(561720)) = ManifestDataHolder.GetString2(21329)
                            filterParts(ManifestKeyHolder.GetInt(561724)) = AppSettings.DefaultDateFormat
                            ' The mapped name is used only when the match count equals a keyed
                            ' value. Any other count, including zero matches, falls back to
                            ' nodeCode. The filter is rebuilt and selected again to fetch the row.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(filterParts)).Length = ManifestKeyHolder.GetInt(561728) Then
                                Dim lookupParts() As String = New String(ManifestKeyHolder.GetInt(561732) - 1) {}
                                lookupParts(ManifestKeyHolder.GetInt(561736)) = ManifestDataHolder.GetString2(12716)
                                lookupParts(ManifestKeyHolder.GetInt(561740)) = SessionState.ToStr(nodeCode)
                                lookupParts(ManifestKeyHolder.GetInt(561744)) = ManifestDataHolder.GetString2(360075)
                                lookupParts(ManifestKeyHolder.GetInt(561748)) = SessionState.ToStr(_sourcePath)
                                lookupParts(ManifestKeyHolder.GetInt(561752)) = ManifestDataHolder.GetString2(21329)
                                lookupParts(ManifestKeyHolder.GetInt(561756)) = AppSettings.DefaultDateFormat
                                Dim mappedRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(lookupParts))(ManifestKeyHolder.GetInt(561760))
                                ' An empty mapped column also falls back to nodeCode, so the cell
                                ' is never left blank on this path unless nodeCode itself is
                                ' empty.
                                If App.StringComparer.CompareString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mappedRow, ManifestDataHolder.GetString2(218258)))), "", ManifestKeyHolder.GetInt(561764) <> 0) <> 0 Then
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561768)), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mappedRow, ManifestDataHolder.GetString2(218258)))))
                                Else
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561772)), nodeCode)
                                End If
                            Else
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561776)), nodeCode)
                            End If
                        End If

                        Dim codeCompare As Integer = App.StringComparer.CompareString(TextNormalizer.Normalize(nodeCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(616104)), ManifestKeyHolder.GetInt(561780) <> 0)
                        ' Three Contains tests on the same column are each compared with a keyed
                        ' value and joined with And. All three must hold for the default style
                        ' colour; otherwise ForeColorProvider's colour is applied. After
                        ' recursion, a node with children gets the default colour again whatever
                        ' was chosen here.
                        If If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(561784) And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(561788) And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(561792) Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                        Else
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), ForeColorProvider.GetColor())
                        End If

                        ' Each year lookup has its own handler. A failure leaves that cell empty
                        ' but does not stop the other lookup or the sums that follow.
                        Try
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561796)), "")
                            Dim indexArgs() As Object = New Object(ManifestKeyHolder.GetInt(561800) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(561804)) = ManifestKeyHolder.GetInt(561808)
                            ' The filter combines a fixed prefix, the value read by index from a
                            ' node cell, and AppSettings.DefaultDateFormat. It is selected twice,
                            ' once to count the matches and once to take a row.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), indexArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat)).Length > ManifestKeyHolder.GetInt(561812) Then
                                indexArgs = New Object(ManifestKeyHolder.GetInt(561816) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(561820)) = ManifestKeyHolder.GetInt(561824)
                                Dim firstYearRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), indexArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))(ManifestKeyHolder.GetInt(561828))
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561832)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(firstYearRow, ManifestDataHolder.GetString2(19943))))))
                                hasValue = 1D
                            End If
                        Catch firstYearError As Exception

                        End Try

                        ' This lookup mirrors the previous one, differing only in using
                        ' AppSettings.DefaultNumberFormat and in its target cell.
                        Try
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561836)), "")
                            Dim indexArgs() As Object = New Object(ManifestKeyHolder.GetInt(561840) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(561844)) = ManifestKeyHolder.GetInt(561848)
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), indexArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat)).Length > ManifestKeyHolder.GetInt(561852) Then
                                indexArgs = New Object(ManifestKeyHolder.GetInt(561856) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(561860)) = ManifestKeyHolder.GetInt(561864)
                                Dim secondYearRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), indexArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))(ManifestKeyHolder.GetInt(561868))
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561872)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(secondYearRow, ManifestDataHolder.GetString2(19943))))))
                                hasValue = 1D
                            End If
                        Catch secondYearError As Exception

                        End Try

                        ' The sum starts from whatever the target cell holds after the lookups
                        ' above. Every matching row adds to that total, instead of one row being
                        ' picked.
                        Dim firstYearArgs() As Object = New Object(ManifestKeyHolder.GetInt(561876) - 1) {}
                        firstYearArgs(ManifestKeyHolder.GetInt(561880)) = ManifestKeyHolder.GetInt(561884)
                        Dim firstYearRows() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), firstYearArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                        For Each firstYearItem As DataRow In firstYearRows
                            ' Each pass writes the read cell's value plus this row's amount, both
                            ' parsed by DoubleConverter.ToDouble. For example, a cell holding 100
                            ' and a row amount of 40 write 140.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561892)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561896))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(firstYearItem, ManifestDataHolder.GetString2(21383)))))
                            ' A match alone sets the flag. A single matching row whose amount is 0
                            ' still leaves hasValue at 1.
                            hasValue = 1D
                        Next

                        ' This is the same accumulation, filtered with
                        ' AppSettings.DefaultNumberFormat instead of the date format and written
                        ' to a different cell.
                        Dim secondYearArgs() As Object = New Object(ManifestKeyHolder.GetInt(561904) - 1) {}
                        secondYearArgs(ManifestKeyHolder.GetInt(561908)) = ManifestKeyHolder.GetInt(561912)
                        Dim secondYearRows() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), secondYearArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))
                        For Each secondYearItem As DataRow In secondYearRows
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561920)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(561924))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(secondYearItem, ManifestDataHolder.GetString2(21383)))))
                            hasValue = 1D
                        Next
                    Catch valueError As Exception

                    End Try

                    ' _rowSequence is a form field shared by every recursive call. It is advanced
                    ' before recursion, so a parent's number is assigned before any of its
                    ' descendants' numbers.
                    _rowSequence += ManifestKeyHolder.GetInt(561932)
                    ' The record is filled slot by slot with keyed indexes: the sequence number,
                    ' the parent-link value, parentSequence, several raw child-row columns, a
                    ' parent cell, a node cell, hasValue and two formatted numbers.
                    ' RowAdder.AddRow receives the whole array, so the slot layout must match
                    ' dt_taxonomy's columns.
                    Dim taxonomyValues() As Object = New Object(ManifestKeyHolder.GetInt(561936) - 1) {}
                    taxonomyValues(ManifestKeyHolder.GetInt(561940)) = _rowSequence
                    taxonomyValues(ManifestKeyHolder.GetInt(561944)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))))
                    taxonomyValues(ManifestKeyHolder.GetInt(561948)) = parentSequence
                    taxonomyValues(ManifestKeyHolder.GetInt(561952)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128536))))
                    taxonomyValues(ManifestKeyHolder.GetInt(561956)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))
                    ' This value is read from parentNode's cell. At the top level it is whatever
                    ' the caller placed on the root node.
                    taxonomyValues(ManifestKeyHolder.GetInt(561960)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(561964)))
                    taxonomyValues(ManifestKeyHolder.GetInt(561968)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(28060))
                    Dim codeArgs() As Object = New Object(ManifestKeyHolder.GetInt(561976) - 1) {}
                    codeArgs(ManifestKeyHolder.GetInt(561980)) = ManifestKeyHolder.GetInt(561984)
                    taxonomyValues(ManifestKeyHolder.GetInt(561972)) = LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), codeArgs, Nothing)
                    taxonomyValues(ManifestKeyHolder.GetInt(561988)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(81708))
                    taxonomyValues(ManifestKeyHolder.GetInt(561992)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(81691))
                    taxonomyValues(ManifestKeyHolder.GetInt(561996)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(81672))
                    taxonomyValues(ManifestKeyHolder.GetInt(562000)) = hasValue
                    taxonomyValues(ManifestKeyHolder.GetInt(562004)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604))
                    taxonomyValues(ManifestKeyHolder.GetInt(562008)) = ManifestKeyHolder.GetInt(562012)
                    taxonomyValues(ManifestKeyHolder.GetInt(562016)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21098)))))
                    taxonomyValues(ManifestKeyHolder.GetInt(562020)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(19812)))))
                    ' The record is added before recursion, so in dt_taxonomy a parent's record
                    ' comes before its children's records.
                    RowAdder.AddRow(RowCollectionProvider.GetRows(dt_taxonomy), taxonomyValues)

                    ' Recursion passes an empty xbrlType and the current _rowSequence, which at
                    ' this point is the number just given to this node's record.
                    AddTaxonomyNodes2(childRow, node, sourceTable, "", _rowSequence)

                    Dim keyArgs() As Object
                    ' HasChildren is checked after recursion, so it counts only children that
                    ' survived skipping and removal deeper down. Removal cascades: with
                    ' removeIfEmpty set, a leaf is removed, and a parent whose only child was that
                    ' leaf also has no children when its own check runs, so it is removed too.
                    ' dt_taxonomy records for removed nodes stay.
                    If node.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                        keyArgs = New Object(ManifestKeyHolder.GetInt(562024) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(562028)) = ManifestKeyHolder.GetInt(562032)
                        ' An entry is added only when its key is absent, so for a duplicate key
                        ' the first node to finish its subtree keeps the entry. Registration
                        ' happens after recursion, so descendants register before their ancestors.
                        If HashLookup.GetValue(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), keyArgs, Nothing))) Is Nothing Then
                            keyArgs = New Object(ManifestKeyHolder.GetInt(562036) - 1) {}
                            keyArgs(ManifestKeyHolder.GetInt(562040)) = ManifestKeyHolder.GetInt(562044)
                            ' The stored value is tgv_Taxonomy.FullIndexPath(node), taken after
                            ' the node's children are already in place.
                            HashAdder.AddEntry(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), keyArgs, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                        End If
                        keyArgs = New Object(ManifestKeyHolder.GetInt(562048) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(562052)) = ManifestKeyHolder.GetInt(562056)
                        If HashLookup.GetValue(PathByCode, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), keyArgs, Nothing))) Is Nothing Then
                            keyArgs = New Object(ManifestKeyHolder.GetInt(562060) - 1) {}
                            keyArgs(ManifestKeyHolder.GetInt(562064)) = ManifestKeyHolder.GetInt(562068)
                            ' PathByCode receives _keyPrefix, a field this method never changes.
                            ' Every entry added during one pass through this method holds the same
                            ' value.
                            HashAdder.AddEntry(PathByCode, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), keyArgs, Nothing)), _keyPrefix)
                        End If
                    ElseIf removeIfEmpty Then
                        ' Removing the node does not undo its dt_taxonomy record or any values
                        ' written back into childRow.
                        parentNode.Nodes.Remove(node)
                    Else
                        ' A leaf that is kept is registered in both maps exactly as a parent would
                        ' be, but without being restyled.
                        keyArgs = New Object(ManifestKeyHolder.GetInt(562072) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(562076)) = ManifestKeyHolder.GetInt(562080)
                        If HashLookup.GetValue(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), keyArgs, Nothing))) Is Nothing Then
                            keyArgs = New Object(ManifestKeyHolder.GetInt(562084) - 1) {}
                            keyArgs(ManifestKeyHolder.GetInt(562088)) = ManifestKeyHolder.GetInt(562092)
                            HashAdder.AddEntry(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), keyArgs, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                        End If
                        keyArgs = New Object(ManifestKeyHolder.GetInt(562096) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(562100)) = ManifestKeyHolder.GetInt(562104)
                        If HashLookup.GetValue(PathByCode, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), keyArgs, Nothing))) Is Nothing Then
                            keyArgs = New Object(ManifestKeyHolder.GetInt(562108) - 1) {}
                            keyArgs(ManifestKeyHolder.GetInt(562112)) = ManifestKeyHolder.GetInt(562116)
                            HashAdder.AddEntry(PathByCode, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), keyArgs, Nothing)), _keyPrefix)
                        End If
                    End If
                Catch rowError As Exception

                End Try
            Next
        Catch loadError As Exception

        End Try
    End Sub

    End Class
