' Builds and styles the child nodes of the tgv_Taxonomy tree from a detail DataTable.
' PopulateNodes recurses down to the leaves of a node and gives each leaf one child per detail row
' whose colid field equals icol. It fills each child's cells by CallByName and enriches them from
' tables in the export dataset. It then records the child in ResultTable and NodePaths, and
' sometimes in NodeList, before recursing with the row's type value as the next icol. RowSequence,
' ResultTable, NodePaths and NodeList are form-level state shared across the whole recursion, so
' one top-level call can change them many times.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports BSXBRL.ProjectClass
Imports BSXBRL.xbrlModelClass
Imports DevExpress.Spreadsheet
Imports AdvancedDataGridView
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Drawing
Imports CefSharp
Imports Newtonsoft.Json
Imports DevExpress.XtraEditors
Imports DevExpress.Office.History
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Utils.Commands
Imports DevExpress.Office.Commands
Imports DevExpress.Office.XtraCommands
Imports DevExpress.XtraBars
Imports DevExpress.XtraSpreadsheet.Menu
Imports Microsoft.Web.WebUtilClient

Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the font of one cell, whose index is looked up, with a font built from a looked-up
    ''' family, size and integer style cast to FontStyle. Any failure, such as a bad index or style
    ''' value, is swallowed and leaves the old font in place.
    ''' </summary>
    Private Sub SetNodeFontStyle(e As TreeGridNode)
        Try
            e.Cells(App.ManifestKeyHolder.GetInt(369984)).Style.Font = New System.Drawing.Font(App.ManifestDataHolder.GetString2(33193), App.ManifestKeyHolder.DecodeFloat(369988), CType(App.ManifestKeyHolder.GetInt(369992), System.Drawing.FontStyle))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same as SetNodeFontStyle but uses the two-argument Font constructor, so the style is
    ''' Regular, and it reads a different cell index.
    ''' </summary>
    Private Sub SetNodeFont(e As TreeGridNode)
        Try
            e.Cells(App.ManifestKeyHolder.GetInt(369996)).Style.Font = New System.Drawing.Font(App.ManifestDataHolder.GetString2(33193), App.ManifestKeyHolder.DecodeFloat(370000))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' icol is the value matched against colid.FieldName. rowid is written into the new cells.
    ''' searchCol only matters for the two-row case. strnumofRowCount goes into ResultTable as the
    ''' parent's sequence. strrowID and strcolname are passed unchanged to every level.
    ''' </summary>
    Private Sub PopulateNodes(e As TreeGridNode, icol As Integer, currDetailTable As DataTable, rowid As String, Optional ByVal searchCol As Integer = 2, Optional ByVal strnumofRowCount As Integer = 0, Optional ByVal strrowID As String = "", Optional ByVal strcolname As String = "")
        ' Only leaves receive new children. A node that already has children just passes the same
        ' icol and rowid to each child, so every existing leaf below it gets the same set of rows.
        If e.HasChildren Then
            For Each x In e.Nodes
                PopulateNodes(x, icol, currDetailTable, rowid, searchCol, strnumofRowCount, strrowID, strcolname)
                If x.HasChildren Then
                    ' After a child's subtree is filled, a default style is added through
                    ' ChildNodeAdder for each child that ended up with children.
                    App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(x), App.NodeStyleColorProvider.CreateDefault())
                End If
            Next
        Else
            ' The filter is built by concatenation, so icol is inserted into the expression as
            ' text. With exactly one match, that row adds no node: the same node is processed
            ' again with the row's type value as icol. For example, icol 5 matching one row whose
            ' type is 12 repeats the call with icol 12.
            If currDetailTable.Select(colid.FieldName & "=" & icol).Length = 1 Then
                PopulateNodes(e, currDetailTable.Select(colid.FieldName & "=" & icol)(0).Item(TypeColumnName), currDetailTable, rowid, searchCol, strnumofRowCount, strrowID, strcolname)
                If e.HasChildren Then
                    App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(e), App.NodeStyleColorProvider.CreateDefault())
                End If
                ' Leaving here keeps the single row from also being added by the loop below.
                Exit Sub
            End If
            ' Two matches with the default searchCol hand the node to LoadChildNodes from
            ' RootIndex, passing its context code cell. With any other searchCol, two matches fall
            ' through to the loop.
            If currDetailTable.Select(colid.FieldName & "=" & icol).Length = 2 And searchCol = 2 Then
                LoadChildNodes(e, RootIndex, currDetailTable, strnumofRowCount, e.Cells(contextCodeColumnIndex).Value, strcolname)
                Exit Sub
            End If
            ' Reached with zero rows, which leaves the node unchanged, or with three or more rows,
            ' or two rows and a non-default searchCol.
            For Each dr As DataRow In currDetailTable.Select(colid.FieldName & "=" & icol)
                ' A failure inside one row skips the rest of that row silently. Steps already
                ' done, such as the added node, stay in place, and the loop continues with the
                ' next row.
                Try
                    ' The node is created from the row's colNo value and then fetched again as the
                    ' last node in the collection.
                    Dim addedNode = e.Nodes.Add(dr.Item(colNo.FieldName))
                    Dim newNode = e.Nodes(e.Nodes.Count - 1)
                    App.NodeTagSetter.SetTag(newNode, App.ListFactory.CreateStyle())

                    ' CallByName calls a method, chosen by name at run time, on the node's cell
                    ' collection. Two method names alternate through the sequence below. Both
                    ' branches make the same number of calls in the same order and differ only in
                    ' values, so a change to one branch usually needs the same change in the
                    ' other.
                    CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, dr.Item(TypeColumnName))

                    ' cp is the tree path of the new node. It is both the ReportPartID filter key
                    ' and a value written into the cells.
                    Dim cp = Me.tgv_Taxonomy.FullPath(newNode, "")
                    ' A matching report-part row supplies two values (NormalName and another
                    ' field) for the cells. Without a match, the else branch writes two looked-up
                    ' integers in their place.
                    If App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)).Select(ReportPartID.FieldName & "=" & App.SessionState.ToStr(cp) & App.ManifestDataHolder.GetString2(12688)).Length > 0 Then
                        Dim drp = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)).Select(ReportPartID.FieldName & "=" & App.SessionState.ToStr(cp) & App.ManifestDataHolder.GetString2(12688))(0)
                        ' When the cleaned mapping type equals a constant, rowid is written as is.
                        ' Two specific rowid values are replaced by fixed strings, and any other
                        ' rowid is written unchanged through the second method. The constant
                        ' compared here differs from the one in the else branch.
                        If App.NumberConverter.Format(App.SessionState.Clean(dr.Item(DataMappingType))) = App.ManifestKeyHolder.GetConstant(370080) Then
                            CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, rowid)
                        ElseIf App.TextNormalizer.Normalize(App.StringConverter2.AsString(rowid)) = App.ManifestDataHolder.GetString2(368621) Then
                            CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, App.ManifestDataHolder.GetString2(218228))
                        ElseIf App.TextNormalizer.Normalize(App.StringConverter2.AsString(rowid)) = App.ManifestDataHolder.GetString2(368626) Then
                            CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, App.ManifestDataHolder.GetString2(218210))
                        Else
                            CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, rowid)
                        End If
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, App.NumberConverter.Format(App.SessionState.Clean(drp.Item(NormalName))))
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, App.NumberConverter.Format(App.SessionState.Clean(drp.Item(App.ManifestDataHolder.GetString2(21098)))))
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, cp)
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr.Item(App.ManifestDataHolder.GetString2(128439)))
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr.Item(DataMappingType))
                        ' rowid is written a second time, after the row's own field and its
                        ' mapping type, and then an empty value closes the sequence.
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, rowid)
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, "")
                    Else
                        If App.NumberConverter.Format(App.SessionState.Clean(dr.Item(DataMappingType))) = App.ManifestKeyHolder.GetConstant(370348) Then
                            CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, rowid)
                        ElseIf App.TextNormalizer.Normalize(App.StringConverter2.AsString(rowid)) = App.ManifestDataHolder.GetString2(368621) Then
                            CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, App.ManifestDataHolder.GetString2(218228))
                        ElseIf App.TextNormalizer.Normalize(App.StringConverter2.AsString(rowid)) = App.ManifestDataHolder.GetString2(368626) Then
                            CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, App.ManifestDataHolder.GetString2(218210))
                        Else
                            CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, rowid)
                        End If
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, App.ManifestKeyHolder.GetInt(370460))
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, App.ManifestKeyHolder.GetInt(370476))
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, cp)
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr.Item(App.ManifestDataHolder.GetString2(128439)))
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr.Item(DataMappingType))
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, rowid)
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, "")
                    End If

                    ' Runs only when the normalized row field contains either of two substrings.
                    ' The two loops read the same export table with the same cell key; one filter
                    ' ends with DefaultDateFormat and the other with DefaultNumberFormat.
                    If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(dr.Item(App.ManifestDataHolder.GetString2(79519))))), App.ManifestDataHolder.GetString2(129509)) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(dr.Item(App.ManifestDataHolder.GetString2(79519))))), App.ManifestDataHolder.GetString2(158472)) Then
                        Dim ff As Double = App.ManifestKeyHolder.GetConstant(370624)
                        Dim ht As Double = App.ManifestKeyHolder.GetConstant(370632)
                        For Each prevRow As DataRow In App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370648))) & App.ManifestDataHolder.GetString2(21329) & App.AppSettings.DefaultDateFormat)
                            ' Each iteration overwrites ff, so only the last matching row counts.
                            ' For example, a cell value of 100 and matching row values 5 then 7
                            ' give ff = 107. With no match, ff keeps its constant.
                            ff = App.DoubleConverter.ToDouble(newNode.Cells(App.ManifestKeyHolder.GetInt(370656)).Value) + App.DoubleConverter.ToDouble(prevRow.Item(App.ManifestDataHolder.GetString2(21383)))
                        Next
                        For Each currRow As DataRow In App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370672))) & App.ManifestDataHolder.GetString2(21329) & App.AppSettings.DefaultNumberFormat)
                            ht = App.DoubleConverter.ToDouble(newNode.Cells(App.ManifestKeyHolder.GetInt(370680)).Value) + App.DoubleConverter.ToDouble(currRow.Item(App.ManifestDataHolder.GetString2(21383)))
                        Next
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, ff)
                        CallByName(App.NodeAccessor.GetCells(newNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, ht)
                        ' NodeList only receives nodes that passed the substring test above.
                        App.ListIndexer.AddItem(NodeList, newNode)
                    End If

                    ' The first node seen for a key keeps its path in NodePaths, and later nodes
                    ' with the same key do not replace it.
                    If NodePaths(App.KeyConverter.ToKey(App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370760)))) Is Nothing Then
                        App.HashAdder.AddEntry(NodePaths, App.KeyConverter.ToKey(App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370772))), tgv_Taxonomy.FullIndexPath(newNode))
                    End If

                    ' Clears the previous-period note cell and then, if enough matching note rows
                    ' exist, copies the text and a second field from the row at a looked-up index.
                    ' Its own Try means a failed lookup leaves the cell cleared without stopping
                    ' the node.
                    Try
                        App.CellWriter.SetValue(newNode.Cells(App.ManifestKeyHolder.GetInt(370776)), "")
                        If App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370788))) & App.ManifestDataHolder.GetString2(218233) & App.AppSettings.DefaultDateFormat).Length > App.ManifestKeyHolder.GetInt(370792) Then
                            Dim prevNote As DataRow = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370804))) & App.ManifestDataHolder.GetString2(218233) & App.AppSettings.DefaultDateFormat)(App.ManifestKeyHolder.GetInt(370808))
                            App.CellWriter.SetValue(newNode.Cells(App.ManifestKeyHolder.GetInt(370812)), App.StringConverter2.AsString(App.SessionState.Clean(prevNote.Item(App.ManifestDataHolder.GetString2(19943)))))
                            App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370824)) = App.StringConverter2.AsString(App.SessionState.Clean(prevNote.Item(App.ManifestDataHolder.GetString2(218258))))
                        End If
                    Catch ex As Exception
                    End Try

                    ' Same as the block above, but the filter ends with DefaultNumberFormat and
                    ' the values go to the current-period cells.
                    Try
                        App.CellWriter.SetValue(newNode.Cells(App.ManifestKeyHolder.GetInt(370840)), "")
                        If App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370852))) & App.ManifestDataHolder.GetString2(218233) & App.AppSettings.DefaultNumberFormat).Length > App.ManifestKeyHolder.GetInt(370856) Then
                            Dim currNote As DataRow = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370868))) & App.ManifestDataHolder.GetString2(218233) & App.AppSettings.DefaultNumberFormat)(App.ManifestKeyHolder.GetInt(370872))
                            App.CellWriter.SetValue(newNode.Cells(App.ManifestKeyHolder.GetInt(370876)), App.StringConverter2.AsString(App.SessionState.Clean(currNote.Item(App.ManifestDataHolder.GetString2(19943)))))
                            App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370888)) = App.StringConverter2.AsString(App.SessionState.Clean(currNote.Item(App.ManifestDataHolder.GetString2(218258))))
                        End If
                    Catch ex As Exception
                    End Try

                    ' RowSequence is incremented before the Add, so this row gets the new value.
                    ' That value is also passed to the recursion, so children record it as their
                    ' parent: 10 becomes 11, and the children store 11.
                    RowSequence += App.ManifestKeyHolder.GetInt(370904)
                    ' The argument order must match the ResultTable column order. strnumofRowCount
                    ' here is the parent's sequence, not this row's.
                    ResultTable.Rows.Add(RowSequence, App.DoubleConverter.ToDouble(dr.Item(TypeColumnName)), strnumofRowCount, App.DoubleConverter.ToDouble(dr.Item(App.ManifestDataHolder.GetString2(128536))), dr.Item(colNo.FieldName), dr.Item(App.ManifestDataHolder.GetString2(128399)), dr.Item(App.ManifestDataHolder.GetString2(28060)), App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370952)), "", strrowID, strcolname, App.ManifestKeyHolder.GetInt(370972))
                    ' The cell holds strrowID, a looked-up separator and the row's colNo value,
                    ' linking the node to its ResultTable row.
                    App.CellSetter.SetCellValue(newNode.Cells(App.ManifestKeyHolder.GetInt(370976)), strrowID & App.ManifestDataHolder.GetString2(59025) & dr.Item(colNo.FieldName))
                    ' Accepting changes after every row leaves all ResultTable rows in the
                    ' Unchanged state, so later code cannot see them as newly added.
                    App.TableChangesAccepter.AcceptChanges(ResultTable)

                    ' The row's type value becomes the next icol and a cleaned cell value becomes
                    ' the next rowid. The tree's depth follows these type chains, which must end
                    ' for the recursion to stop.
                    PopulateNodes(newNode, dr.Item(TypeColumnName), currDetailTable, App.SessionState.Clean(App.NodeAccessor.GetCells(newNode)(App.ManifestKeyHolder.GetInt(370988))), searchCol, RowSequence, strrowID, strcolname)
                    If newNode.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(newNode), App.NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

End Class
