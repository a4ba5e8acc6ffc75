' Builds a tree grid of taxonomy nodes from a DataTable, one level per call, and recurses for each
' new node. LoadNodes selects the rows of tbl whose key column equals ns, adds a child
' TreeGridNode for each row, and fills its cells from that row and from a row in another table of
' _dataSet whose column matches the node's full path. It then adds amounts from a roles table into
' a cell, records the node in _conceptNodes and _elementNodes, and appends a row to _dataTable
' stamped with the shared _rowCounter. It recurses with the row's own id as the next key and the
' new counter as k. When no rows match and the parent's cell holds a configured string, it instead
' gathers child ids into _childRows and hands each one to PopulateNodes. The tables, hashtables,
' _pathBuilder and counter it uses are all reached as fields, so they must exist before the first
' call.
Imports BrasatiaDownload
Imports System.Web
Imports Ionic.Zip
Imports System.Text
Imports WeifenLuo.WinFormsUI.Docking
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports WinHTMLEditor
Imports System.ComponentModel
Imports System.Reflection
Imports System.Resources
Imports System.Text.RegularExpressions.Regex
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports WebControlCS
Imports RemoteClass.clsMain
Imports AdvancedDataGridView

Partial Public Class Frm_Design
    Inherits Form

    ''' <summary>
    ''' Child ids gathered for one row of the fallback branch. A fresh list replaces it for each
    ''' such row, and it is then enumerated As Integer, so every value added to it must convert to
    ''' Integer or the For Each throws.
    ''' </summary>
    Private _childRows As ArrayList

    ''' <summary>
    ''' Fills node from tbl. ns is the key that the children's key column must equal. d filters the
    ''' fallback selection. k is written into every _dataTable row made at this level, and on
    ''' recursion the new row's _rowCounter is passed as k, so each row records the counter of the
    ''' row that produced it. role and labelnm are copied unchanged into each row and passed down to
    ''' every level.
    ''' </summary>
    Private Sub LoadNodes(ByVal node As TreeGridNode, ByVal ns As Integer, ByVal tbl As DataTable, ByVal d As Integer, Optional ByVal k As Integer = 0, Optional ByVal role As String = "", Optional ByVal labelnm As String = "")
        ' The same selection runs twice: once here to test its count against a value from
        ' ManifestKeyHolder, and again on the next line to get the rows. Any change to the filter
        ' must be made in both places, or the test and the loop disagree.
        If App.RowSelector2.Select(tbl, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(ns))).Length > App.ManifestKeyHolder.GetInt(444624) Then
            Dim lstnode() As DataRow = App.RowSelector2.Select(tbl, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(ns)))
            ' Walks the matching rows with start and step read from ManifestKeyHolder. Each row
            ' becomes one child node, processed inside its own Try.
            For i As Integer = App.ManifestKeyHolder.GetInt(444628) To lstnode.Length - 1 Step App.ManifestKeyHolder.GetInt(445392)
                Dim nd As DataRow = lstnode(i)
                ' The Catch traces a failure at any step, which ends only this row's work, and
                ' the loop moves on. The node already added by Nodes.Add stays in the tree
                ' with whatever cells were set before the failure, and no row is added to
                ' _dataTable for it.
                Try
                    Dim target As Object
                    Dim memberName As String
                    Dim args As Object()
                    Dim copyBack As Boolean()
                    Dim copyRow As DataRow
                    Dim total As Double

                    ' The row is added to the grid as a value array whose size and slot come from
                    ' ManifestKeyHolder. The chosen slot holds one field of the row, which becomes
                    ' the node's visible text.
                    Dim addArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(444632) - 1) {}
                    addArgs(App.ManifestKeyHolder.GetInt(444636)) = App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(21130))
                    Dim sa As TreeGridNode = node.Nodes.Add(addArgs)

                    ' Takes the last node in node.Nodes as the one just created, which relies on
                    ' Nodes.Add appending at the end. Every later step works on nextNode through
                    ' this lookup.
                    Dim nextNode As TreeGridNode = node.Nodes(node.Nodes.Count - App.ManifestKeyHolder.GetInt(444640))
                    ' Gives the node a new object from ListFactory as its Tag before any cell is
                    ' filled.
                    App.NodeTagSetter.SetTag(nextNode, App.ListFactory.CreateStyle())

                    ' Calls a named member of the node's cells collection through MemberInvoker,
                    ' passing the row's id field. copyBack marks that argument as by-reference. If
                    ' the invoker reports it changed, the returned value is unwrapped twice and
                    ' written back into the same column of nd. Many later calls repeat this
                    ' pattern, so the invoked member can update the source row as well as the
                    ' grid.
                    target = App.NodeAccessor.GetCells(nextNode)
                    memberName = App.ManifestDataHolder.GetString2(218048)
                    args = New Object(App.ManifestKeyHolder.GetInt(444644) - 1) {}
                    copyRow = nd
                    args(App.ManifestKeyHolder.GetInt(444648)) = App.RowFieldReader.GetColumnValue(copyRow, App.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(444652) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(444656)) = App.ManifestKeyHolder.GetInt(444660) <> 0
                    App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(444664) <> 0)
                    If copyBack(App.ManifestKeyHolder.GetInt(444668)) Then
                        App.RowValueWriter.SetRowValue(copyRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(444672)))))
                    End If

                    ' Full path of the new node in tgv_Taxonomy. It serves as the lookup key into
                    ' the other table of _dataSet and is also written into one of the node's
                    ' cells.
                    Dim link As String = tgv_Taxonomy.FullPath(nextNode, "")

                    ' Copies one field of nd straight into a cell chosen by index, before the
                    ' branch that decides where the remaining cells come from.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(444676)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(27604))))

                    ' Looks for rows in a named table of _dataSet whose column equals this node's
                    ' path. If the count exceeds the configured threshold, the cells come from the
                    ' first such row (nd1). Otherwise they are filled with configured defaults in
                    ' the Else branch.
                    If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(CObj(link)), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(444680) Then
                        ' The selection is repeated and a single row is taken by a configured
                        ' index. If that index is not below the number of rows found, this throws
                        ' and the Catch ends the row's work.
                        Dim nd1 As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(CObj(link)), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(444684))

                        ' A field of nd is cleaned and normalized, then compared in turn with two
                        ' configured strings. An equal match writes a matching fixed string into
                        ' the cell. Any other value is passed through as it stands, with
                        ' copy-back. Both branches of the path lookup make this same three-way
                        ' choice.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(444688) <> 0) = 0 Then
                            target = App.NodeAccessor.GetCells(nextNode)
                            memberName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(444692) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(444696)) = App.ManifestDataHolder.GetString2(218210)
                            App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(444700) <> 0)
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(444704) <> 0) = 0 Then
                            target = App.NodeAccessor.GetCells(nextNode)
                            memberName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(444708) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(444712)) = App.ManifestDataHolder.GetString2(218228)
                            App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(444716) <> 0)
                        Else
                            ' Fallback of the three-way choice: the raw field of nd is handed to
                            ' the member. A copy-back writes any change into nd under the same
                            ' column.
                            target = App.NodeAccessor.GetCells(nextNode)
                            memberName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(444720) - 1) {}
                            copyRow = nd
                            args(App.ManifestKeyHolder.GetInt(444724)) = App.RowFieldReader.GetColumnValue(copyRow, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(444728) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(444732)) = App.ManifestKeyHolder.GetInt(444736) <> 0
                            App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(444740) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(444744)) Then
                                App.RowValueWriter.SetRowValue(copyRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(444748)))))
                            End If
                        End If

                        ' Two cells are filled from columns of nd1. Each value goes through Clean
                        ' and then NumberConverter.Format, so they show the formatted text rather
                        ' than the raw column value.
                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(218048)
                        args = New Object(App.ManifestKeyHolder.GetInt(444752) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(444756)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd1, App.ManifestDataHolder.GetString2(19812)))))
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(444760) <> 0)

                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(218048)
                        args = New Object(App.ManifestKeyHolder.GetInt(444764) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(444768)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd1, App.ManifestDataHolder.GetString2(21098)))))
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(444772) <> 0)

                        ' Writes the node path into a cell. If the member reports a change, link
                        ' is replaced by that value converted to String through ValueTypeChanger.
                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(218048)
                        args = New Object(App.ManifestKeyHolder.GetInt(444776) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(444780)) = link
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(444784) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(444788)) = App.ManifestKeyHolder.GetInt(444792) <> 0
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(444796) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(444800)) Then
                            link = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(444804))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If

                        ' Three more fields of nd are passed to the cells collection, each with
                        ' copy-back. A member that edits its argument therefore also edits the
                        ' source row, which the recursion below reads again for this row's id.
                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(32923)
                        args = New Object(App.ManifestKeyHolder.GetInt(444808) - 1) {}
                        copyRow = nd
                        args(App.ManifestKeyHolder.GetInt(444812)) = App.RowFieldReader.GetColumnValue(copyRow, App.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(444816) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(444820)) = App.ManifestKeyHolder.GetInt(444824) <> 0
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(444828) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(444832)) Then
                            App.RowValueWriter.SetRowValue(copyRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(444836)))))
                        End If

                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(32923)
                        args = New Object(App.ManifestKeyHolder.GetInt(444840) - 1) {}
                        copyRow = nd
                        args(App.ManifestKeyHolder.GetInt(444844)) = App.RowFieldReader.GetColumnValue(copyRow, App.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(444848) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(444852)) = App.ManifestKeyHolder.GetInt(444856) <> 0
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(444860) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(444864)) Then
                            App.RowValueWriter.SetRowValue(copyRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(444868)))))
                        End If

                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(218048)
                        args = New Object(App.ManifestKeyHolder.GetInt(444872) - 1) {}
                        copyRow = nd
                        args(App.ManifestKeyHolder.GetInt(444876)) = App.RowFieldReader.GetColumnValue(copyRow, App.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(444880) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(444884)) = App.ManifestKeyHolder.GetInt(444888) <> 0
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(444892) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(444896)) Then
                            App.RowValueWriter.SetRowValue(copyRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(444900)))))
                        End If

                        ' One more column of nd1 is cleaned, formatted and written to a cell
                        ' through the second member name.
                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(32923)
                        args = New Object(App.ManifestKeyHolder.GetInt(444904) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(444908)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd1, App.ManifestDataHolder.GetString2(148082)))))
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(444912) <> 0)

                        ' Chooses the text for one cell. If nd1's column is not empty after
                        ' cleaning, that text is used; otherwise the cell's own current value is
                        ' reread. Either way, five configured substrings are then removed one
                        ' after another, so a later removal also sees text joined by an earlier
                        ' one.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd1, App.ManifestDataHolder.GetString2(27604))))), "", App.ManifestKeyHolder.GetInt(444916) <> 0) <> 0 Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(444920)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd1, App.ManifestDataHolder.GetString2(27604))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                        Else
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(444924)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(444928)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                        End If
                    Else
                        ' No row in the other table matched the path. The same three-way choice on
                        ' nd's field runs first, and then the cells that nd1 would have supplied
                        ' get fixed values from ManifestKeyHolder instead.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(444932) <> 0) = 0 Then
                            target = App.NodeAccessor.GetCells(nextNode)
                            memberName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(444936) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(444940)) = App.ManifestDataHolder.GetString2(218210)
                            App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(444944) <> 0)
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(444948) <> 0) = 0 Then
                            target = App.NodeAccessor.GetCells(nextNode)
                            memberName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(444952) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(444956)) = App.ManifestDataHolder.GetString2(218228)
                            App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(444960) <> 0)
                        Else
                            target = App.NodeAccessor.GetCells(nextNode)
                            memberName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(444964) - 1) {}
                            copyRow = nd
                            args(App.ManifestKeyHolder.GetInt(444968)) = App.RowFieldReader.GetColumnValue(copyRow, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(444972) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(444976)) = App.ManifestKeyHolder.GetInt(444980) <> 0
                            App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(444984) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(444988)) Then
                                App.RowValueWriter.SetRowValue(copyRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(444992)))))
                            End If
                        End If

                        ' These two cells get numbers from ManifestKeyHolder in place of the
                        ' formatted nd1 values used when a path match exists.
                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(218048)
                        args = New Object(App.ManifestKeyHolder.GetInt(444996) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(445000)) = App.ManifestKeyHolder.GetInt(445004)
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(445008) <> 0)

                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(218048)
                        args = New Object(App.ManifestKeyHolder.GetInt(445012) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(445016)) = App.ManifestKeyHolder.GetInt(445020)
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(445024) <> 0)

                        ' Path cell with copy-back, as in the matched branch. A changed argument
                        ' replaces link as a String.
                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(218048)
                        args = New Object(App.ManifestKeyHolder.GetInt(445028) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(445032)) = link
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(445036) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(445040)) = App.ManifestKeyHolder.GetInt(445044) <> 0
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(445048) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(445052)) Then
                            link = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(445056))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If

                        ' The same three copy-back calls as in the matched branch, so nd is
                        ' updated in the same way whether or not a path match existed.
                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(32923)
                        args = New Object(App.ManifestKeyHolder.GetInt(445060) - 1) {}
                        copyRow = nd
                        args(App.ManifestKeyHolder.GetInt(445064)) = App.RowFieldReader.GetColumnValue(copyRow, App.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(445068) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(445072)) = App.ManifestKeyHolder.GetInt(445076) <> 0
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(445080) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(445084)) Then
                            App.RowValueWriter.SetRowValue(copyRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(445088)))))
                        End If

                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(32923)
                        args = New Object(App.ManifestKeyHolder.GetInt(445092) - 1) {}
                        copyRow = nd
                        args(App.ManifestKeyHolder.GetInt(445096)) = App.RowFieldReader.GetColumnValue(copyRow, App.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(445100) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(445104)) = App.ManifestKeyHolder.GetInt(445108) <> 0
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(445112) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(445116)) Then
                            App.RowValueWriter.SetRowValue(copyRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(445120)))))
                        End If

                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(218048)
                        args = New Object(App.ManifestKeyHolder.GetInt(445124) - 1) {}
                        copyRow = nd
                        args(App.ManifestKeyHolder.GetInt(445128)) = App.RowFieldReader.GetColumnValue(copyRow, App.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(445132) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(445136)) = App.ManifestKeyHolder.GetInt(445140) <> 0
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(445144) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(445148)) Then
                            App.RowValueWriter.SetRowValue(copyRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(445152)))))
                        End If

                        ' A configured number stands in for the nd1 column used by the matched
                        ' branch.
                        target = App.NodeAccessor.GetCells(nextNode)
                        memberName = App.ManifestDataHolder.GetString2(32923)
                        args = New Object(App.ManifestKeyHolder.GetInt(445156) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(445160)) = App.ManifestKeyHolder.GetInt(445164)
                        App.MemberInvoker.CallMember(target, Nothing, memberName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(445168) <> 0)

                        ' With no nd1 to read, this cell always keeps its own current value after
                        ' the same five substrings are removed.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445172)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445176)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                    End If

                    ' Runs only after every cell of the node is filled, so it sees the final
                    ' values of both branches.
                    UpdateNodeSummary(nextNode)

                    ' Each Contains test on the same field of nd is turned into 1 or 0 and
                    ' compared with a configured number. And does not short-circuit, so both tests
                    ' always run, and a throw in either one goes to the Catch.
                    Dim blTaxoClick As Boolean = (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)), 1, 0) = App.ManifestKeyHolder.GetInt(445180)) And (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158472)), 1, 0) = App.ManifestKeyHolder.GetInt(445184))

                    ' Reads a cell through the late-bound indexer and uses it as the key into
                    ' _conceptNodes. Only the first node seen for a key stores its index path, so
                    ' later nodes with the same key never overwrite it.
                    target = App.NodeAccessor.GetCells(nextNode)
                    args = New Object(App.ManifestKeyHolder.GetInt(445188) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(445192)) = App.ManifestKeyHolder.GetInt(445196)
                    If App.HashLookup.GetValue(_conceptNodes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(target, args, Nothing))) Is Nothing Then
                        target = App.NodeAccessor.GetCells(nextNode)
                        args = New Object(App.ManifestKeyHolder.GetInt(445200) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(445204)) = App.ManifestKeyHolder.GetInt(445208)
                        ' The indexer is read a second time for the key rather than reusing the
                        ' first read, so both reads must give the same value for the lookup and
                        ' the insert to agree.
                        App.HashAdder.AddEntry(_conceptNodes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(target, args, Nothing)), tgv_Taxonomy.FullIndexPath(nextNode))
                    End If
                    ' _elementNodes keeps the index path of the first node seen for each row id. A
                    ' repeated id does not replace it. Instead a line is appended to _pathBuilder
                    ' joining the id, a separator, the label field, a separator, the parent's cell
                    ' text and a terminator, one line per repeat.
                    If App.HashLookup.GetValue(_elementNodes, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                        App.HashAdder.AddEntry(_elementNodes, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(nextNode))
                    Else
                        ' nextNode.Parent is the node passed in, so its cells are always there to
                        ' read. The joined values are converted by StringJoiner2, so a null field
                        ' still yields a line.
                        App.TextAppender.Append(_pathBuilder, App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(26016)), App.ManifestDataHolder.GetString2(43338)), App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(21130))), App.ManifestDataHolder.GetString2(43338)), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nextNode.Parent.Cells, App.ManifestKeyHolder.GetInt(445212)))), App.ManifestDataHolder.GetString2(58765)))
                    End If

                    ' Selects the roles table rows whose filter column matches a cell of this
                    ' node, with the date format passed to the filter builder. The loop adds each
                    ' row's amount to the value read from a cell and writes the sum to the target
                    ' cell. When both indexes name the same cell this accumulates: a cell of 100
                    ' with two rows of 20 and 5 ends at 125.
                    Dim rolesTable As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130))
                    Dim roleFilter As String = App.ManifestDataHolder.GetString2(12716)
                    target = App.NodeAccessor.GetCells(nextNode)
                    args = New Object(App.ManifestKeyHolder.GetInt(445216) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(445220)) = App.ManifestKeyHolder.GetInt(445224)
                    Dim drow() As DataRow = App.RowSelector2.Select(rolesTable, App.FilterBuilder2.BuildFilter(roleFilter, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(target, args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))
                    For r As Integer = App.ManifestKeyHolder.GetInt(445228) To drow.Length - 1 Step App.ManifestKeyHolder.GetInt(445240)
                        Dim drr As DataRow = drow(r)
                        ' The cell is reread on each pass, so each sum builds on what the previous
                        ' pass wrote. Any text in the cell or the row that DoubleConverter cannot
                        ' convert throws, and the row's remaining steps are skipped.
                        Dim totalCell As DataGridViewCell = App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445232))
                        total = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445236))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(21383))))
                        App.CellWriter.SetValue(totalCell, App.DoubleBoxer.Box(total))
                    Next

                    rolesTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130))
                    roleFilter = App.ManifestDataHolder.GetString2(12716)
                    target = App.NodeAccessor.GetCells(nextNode)
                    args = New Object(App.ManifestKeyHolder.GetInt(445244) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(445248)) = App.ManifestKeyHolder.GetInt(445252)
                    ' If the same selection finds more rows than the configured threshold, one
                    ' cell is rewritten with FormatDefaultValue applied to another cell's text.
                    ' This runs after the sums so that it formats the final total.
                    If App.RowSelector2.Select(rolesTable, App.FilterBuilder2.BuildFilter(roleFilter, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(target, args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat)).Length > App.ManifestKeyHolder.GetInt(445256) Then
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445260)), FormatDefaultValue(App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445264))))))
                    End If

                    ' Same selection, summing and reformatting as above, but the filter is built
                    ' with the default number format instead of the date format, so it can match a
                    ' different set of rows.
                    rolesTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130))
                    roleFilter = App.ManifestDataHolder.GetString2(12716)
                    target = App.NodeAccessor.GetCells(nextNode)
                    args = New Object(App.ManifestKeyHolder.GetInt(445268) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(445272)) = App.ManifestKeyHolder.GetInt(445276)
                    Dim drow2() As DataRow = App.RowSelector2.Select(rolesTable, App.FilterBuilder2.BuildFilter(roleFilter, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(target, args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))
                    For r2 As Integer = App.ManifestKeyHolder.GetInt(445280) To drow2.Length - 1 Step App.ManifestKeyHolder.GetInt(445292)
                        Dim drr2 As DataRow = drow2(r2)
                        Dim totalCell2 As DataGridViewCell = App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445284))
                        total = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445288))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr2, App.ManifestDataHolder.GetString2(21383))))
                        App.CellWriter.SetValue(totalCell2, App.DoubleBoxer.Box(total))
                    Next

                    rolesTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130))
                    roleFilter = App.ManifestDataHolder.GetString2(12716)
                    target = App.NodeAccessor.GetCells(nextNode)
                    args = New Object(App.ManifestKeyHolder.GetInt(445296) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(445300)) = App.ManifestKeyHolder.GetInt(445304)
                    If App.RowSelector2.Select(rolesTable, App.FilterBuilder2.BuildFilter(roleFilter, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(target, args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat)).Length > App.ManifestKeyHolder.GetInt(445308) Then
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445312)), FormatDefaultValue(App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445316))))))
                    End If

                    ' _rowCounter is shared by every level of the recursion. It is raised before
                    ' this node's row is written and before the children are loaded, so counters
                    ' follow depth-first order, and each child receives its parent's new value as
                    ' k.
                    _rowCounter += App.ManifestKeyHolder.GetInt(445320)

                    Dim rows As DataRowCollection = App.RowCollectionProvider.GetRows(_dataTable)
                    ' One value array per node, with every slot index taken from
                    ' ManifestKeyHolder. The id and one other field of nd go through
                    ' DoubleConverter, so a non-numeric value throws. In that case the node stays
                    ' in the grid with no row in _dataTable.
                    Dim rowValues As Object() = New Object(App.ManifestKeyHolder.GetInt(445324) - 1) {}
                    rowValues(App.ManifestKeyHolder.GetInt(445328)) = _rowCounter
                    rowValues(App.ManifestKeyHolder.GetInt(445332)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(26016))))
                    rowValues(App.ManifestKeyHolder.GetInt(445336)) = k
                    rowValues(App.ManifestKeyHolder.GetInt(445340)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(128536))))
                    rowValues(App.ManifestKeyHolder.GetInt(445344)) = App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(21130))
                    rowValues(App.ManifestKeyHolder.GetInt(445348)) = App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(128399))
                    rowValues(App.ManifestKeyHolder.GetInt(445352)) = App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(28060))
                    Dim valueIndex As Integer = App.ManifestKeyHolder.GetInt(445356)
                    target = App.NodeAccessor.GetCells(nextNode)
                    args = New Object(App.ManifestKeyHolder.GetInt(445360) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(445364)) = App.ManifestKeyHolder.GetInt(445368)
                    ' This slot takes a cell value read through the late-bound indexer, exactly as
                    ' it stands after the summing steps above.
                    rowValues(valueIndex) = App.LateIndexReader.InvokeGet(target, args, Nothing)
                    rowValues(App.ManifestKeyHolder.GetInt(445372)) = role
                    ' One slot is always written as an empty string. role and labelnm pass through
                    ' unchanged from the caller.
                    rowValues(App.ManifestKeyHolder.GetInt(445376)) = ""
                    rowValues(App.ManifestKeyHolder.GetInt(445380)) = labelnm
                    ' The last slot holds a cell value after Clean and NumberConverter.Format, so
                    ' the stored text matches what the grid shows.
                    rowValues(App.ManifestKeyHolder.GetInt(445384)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nextNode.Cells, App.ManifestKeyHolder.GetInt(445388))))))
                    Dim newRow As DataRow = App.RowAdder.AddRow(rows, rowValues)
                    ' Accepting changes after each add leaves every new row Unchanged, so
                    ' _dataTable's row states show no added rows. Callers cannot use them to see
                    ' what this load inserted.
                    App.TableChangesAccepter.AcceptChanges(_dataTable)

                    ' Recurses with nd's id as the next parent key and the new counter as k. The
                    ' data must form a tree: an id that leads back to an ancestor would recurse
                    ' until the stack overflows, and the Catch does not stop that.
                    LoadNodes(nextNode, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(26016))), tbl, d, _rowCounter, role, labelnm)

                    ' Only after the children are loaded does HasChildren reflect them, so the
                    ' style call for parent nodes must stay after the recursion.
                    If nextNode.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(nextNode), App.NodeStyleColorProvider.CreateDefault())
                    End If

                Catch ex As Exception
                    ' Logs the row index, the parent key and the full exception, then lets the
                    ' loop go on to the next row.
                    System.Diagnostics.Trace.TraceError("LoadNodes: row " & i.ToString() & " under key " & ns.ToString() & " was not fully loaded. " & ex.ToString())
                End Try
            Next
        Else
            ' Fallback when too few rows match ns. It acts only when a cell of node, read through
            ' the late-bound indexer and cleaned, equals a configured string. Otherwise the node
            ' is left as a leaf.
            Dim rootTarget As Object = App.NodeAccessor.GetCells(node)
            Dim rootArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(445396) - 1) {}
            rootArgs(App.ManifestKeyHolder.GetInt(445400)) = App.ManifestKeyHolder.GetInt(445404)
            If App.StringComparer.CompareString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(rootTarget, rootArgs, Nothing))), App.ManifestDataHolder.GetString2(134871), App.ManifestKeyHolder.GetInt(445408) <> 0) = 0 Then
                ' Selects rows of tbl by a filter built around d, sorted by a configured column,
                ' so the rows are processed in that order.
                Dim nd() As DataRow = App.RowSelector.SelectRows(tbl, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(368745), App.IndexFormatter.ToText(d), App.ManifestDataHolder.GetString2(368760)), App.ManifestDataHolder.GetString2(128608))
                For j As Integer = App.ManifestKeyHolder.GetInt(445412) To nd.Length - 1 Step App.ManifestKeyHolder.GetInt(445444)
                    Dim ndd As DataRow = nd(j)
                    ' A new list for each selected row, so ids gathered for one row never mix with
                    ' those of the next.
                    _childRows = App.ListFactory.CreateStyle()
                    ' The filter text is a configured prefix joined with the row's id. The
                    ' matching rows, sorted the same way, supply the ids added to _childRows.
                    Dim abcd() As DataRow = App.RowSelector.SelectRows(tbl, App.StringConverter.ToText(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26326), App.RowFieldReader.GetColumnValue(ndd, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
                    For m As Integer = App.ManifestKeyHolder.GetInt(445416) To abcd.Length - 1 Step App.ManifestKeyHolder.GetInt(445420)
                        Dim nddd As DataRow = abcd(m)
                        Dim iid As Integer = App.ListIndexer.AddItem(_childRows, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nddd, App.ManifestDataHolder.GetString2(26016))))
                    Next

                    ' Each gathered id goes to PopulateNodes together with node, tbl, a cleaned
                    ' cell of node, a configured number, k, the text of another cell of node and
                    ' labelnm. role is not passed along on this path.
                    For Each idd As Integer In _childRows
                        Dim childTarget As Object = App.NodeAccessor.GetCells(node)
                        Dim childArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(445424) - 1) {}
                        childArgs(App.ManifestKeyHolder.GetInt(445428)) = App.ManifestKeyHolder.GetInt(445432)
                        PopulateNodes(node, idd, tbl, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(childTarget, childArgs, Nothing))), App.ManifestKeyHolder.GetInt(445436), k, App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(445440)))), labelnm)
                    Next

                    ' Applies the parent style once per selected row, after that row's
                    ' PopulateNodes calls, so repeated rows apply it again to the same node.
                    If node.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(node), App.NodeStyleColorProvider.CreateDefault())
                    End If
                Next
            End If
        End If
    End Sub
End Class
