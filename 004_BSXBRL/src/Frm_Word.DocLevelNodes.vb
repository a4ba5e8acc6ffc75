' Builds a tree-grid hierarchy under a parent node from the rows of a DataTable. Each row's id
' becomes the level value used to select that row's own children, so LoadChildNodes recurses depth
' first. For each row it adds a node, fills the node's cells from the row and from tables in the
' export DataSet, records the node's index path in NodePaths and _elementLookup, and appends a
' flat row to ResultTable. RowSequence is shared across the whole recursion and numbers rows in
' visit order, and each child stores its parent's number. Rows that match certain text tests are
' kept only when the export data has a row for their id, and they are removed again if they end up
' with no children.
Partial Public Class Frm_Word
    Inherits Form


#Region "system Methord"

    ''' <summary>
    ''' e is the parent node and DocLevel the parent id that child rows are filtered by. ChildIndex
    ''' is the parent's RowSequence, or 0 when the caller omits it. sheetId and strTabref are copied
    ''' unchanged into every ResultTable row and passed down the recursion.
    ''' </summary>
    Private Sub LoadChildNodes(e As AdvancedDataGridView.TreeGridNode, DocLevel As Integer, drv As DataTable, Optional ChildIndex As Integer = 0, Optional sheetId As String = "", Optional strTabref As String = "")
        ' The filter appends DocLevel to a fetched prefix, so the same table is queried again at
        ' each depth; when no rows match, the recursion ends at this node.
        If drv.Select(App.ManifestDataHolder.GetString2(26021) & CStr(DocLevel)).Length > 0 Then
            For Each dr As DataRow In drv.Select(App.ManifestDataHolder.GetString2(26021) & CStr(DocLevel))
                ' Each row runs in its own Try with an empty Catch. A failure skips the rest of
                ' that row, keeps any node already added, and moves on to the next row.
                Try
                    Dim isChooseFN As Boolean = False
                    ' isChooseFN is set when any tested column, after Clean and Normalize,
                    ' contains one of the listed fragments. Six tests read the same column and two
                    ' read other columns. Some fragments pass through NormalizeKey first, and the
                    ' others are compared as fetched.
                    If App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(79519))))).Contains(App.ManifestDataHolder.GetString2(129509)) Or App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(79519))))).Contains(App.ManifestDataHolder.GetString2(158501)) Or App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(79519))))).Contains(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135311))) Or App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(79519))))).Contains(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135176))) Or App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(79519))))).Contains(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158534))) Or App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(79519))))).Contains(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158565))) Or App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(128456))))).Contains(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(12221))) Or App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(388059))))).Contains(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(98544))) Then
                        isChooseFN = True
                        ' A matched row with no export row for its id is skipped entirely, so it
                        ' gets no node, no lookup entries and no ResultTable row.
                        If App.DataSetAccessor.GetTables(App.AppSettings.ExportData).Tables(App.ManifestDataHolder.GetString2(20559)).Select(App.ManifestDataHolder.GetString2(26326) & CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(26016))))).Length = 0 Then
                            Continue For
                        End If
                    End If

                    ' The new node is read back as the last entry of e.Nodes, so this step relies
                    ' on Add appending at the end.
                    Dim RootNode = e.Nodes.Add(dr(App.ManifestDataHolder.GetString2(21130)))
                    Dim mNode = e.Nodes(e.Nodes.Count - 1)
                    App.NodeTagSetter.SetTag(mNode, App.ListFactory.CreateStyle())

                    ' The row's id is the first value passed to the cells through a method invoked
                    ' by name; the calls below follow in a fixed order.
                    CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, dr(App.ManifestDataHolder.GetString2(26016)))

                    ' FN is the node's full path, built with an empty separator argument. It
                    ' serves as the key into the export table and is also stored in a cell.
                    Dim FN As String = tgv_Taxonomy.FullPath(mNode, "")
                    ' When the export table holds a row for this path, its two numeric columns are
                    ' formatted into the cells; otherwise two fixed integers from
                    ' ManifestKeyHolder take their place. Apart from that, both branches make the
                    ' same sequence of calls, so a change to one should be mirrored in the other.
                    If App.DataSetAccessor.GetTables(App.AppSettings.ExportData).Tables(App.ManifestDataHolder.GetString2(218055)).Select(App.ManifestDataHolder.GetString2(218078) & App.SessionState.ToStr(FN) & App.ManifestDataHolder.GetString2(12688)).Length > 0 Then
                        ' Only the first matching row is used when the path matches several rows.
                        Dim drexf_emp As DataRow = App.DataSetAccessor.GetTables(App.AppSettings.ExportData).Tables(App.ManifestDataHolder.GetString2(218055)).Select(App.ManifestDataHolder.GetString2(218078) & App.SessionState.ToStr(FN) & App.ManifestDataHolder.GetString2(12688))(0)
                        ' Two specific values of this column are replaced by fixed display
                        ' strings; any other value is passed through raw.
                        If App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(218176))))) = App.ManifestDataHolder.GetString2(218199) Then
                            CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, App.ManifestDataHolder.GetString2(218210))
                        ElseIf App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(218176))))) = App.ManifestDataHolder.GetString2(218215) Then
                            CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, App.ManifestDataHolder.GetString2(218228))
                        Else
                            CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr(App.ManifestDataHolder.GetString2(218176)))
                        End If
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, App.NumberConverter.Format(App.SessionState.Clean(drexf_emp(App.ManifestDataHolder.GetString2(19812)))))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, App.NumberConverter.Format(App.SessionState.Clean(drexf_emp(App.ManifestDataHolder.GetString2(21098)))))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, FN)
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr(App.ManifestDataHolder.GetString2(128439)))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr(App.ManifestDataHolder.GetString2(219702)))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, dr(App.ManifestDataHolder.GetString2(218176)))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, "")
                    Else
                        ' Same mapping as in the branch above, because this column's cell is
                        ' filled whether or not the export row exists.
                        If App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(218176))))) = App.ManifestDataHolder.GetString2(218199) Then
                            CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, App.ManifestDataHolder.GetString2(218210))
                        ElseIf App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(218176))))) = App.ManifestDataHolder.GetString2(218215) Then
                            CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, App.ManifestDataHolder.GetString2(218228))
                        Else
                            CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr(App.ManifestDataHolder.GetString2(218176)))
                        End If
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, App.ManifestKeyHolder.GetInt(372416))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, App.ManifestKeyHolder.GetInt(372432))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, FN)
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr(App.ManifestDataHolder.GetString2(128439)))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(32923), CallType.Method, dr(App.ManifestDataHolder.GetString2(219702)))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, dr(App.ManifestDataHolder.GetString2(218176)))
                        CallByName(App.NodeAccessor.GetCells(mNode), App.ManifestDataHolder.GetString2(218048), CallType.Method, "")
                    End If

                    ' A key is registered in NodePaths only when the lookup returns Nothing, so
                    ' the first node that produces it keeps its index path and later nodes are
                    ' ignored.
                    If NodePaths(App.KeyConverter.ToKey(App.NodeAccessor.GetCells(mNode)(App.ManifestKeyHolder.GetInt(372588)))) Is Nothing Then
                        NodePaths.Add(App.KeyConverter.ToKey(App.NodeAccessor.GetCells(mNode)(App.ManifestKeyHolder.GetInt(372600))), tgv_Taxonomy.FullIndexPath(mNode))
                    End If

                    ' _elementLookup maps the row id to the node's index path. A repeated id keeps
                    ' the first path and instead appends the id, the node text and the parent's
                    ' cell value, joined by a fetched separator, to _logBuilder.
                    If _elementLookup(dr(App.ManifestDataHolder.GetString2(26016))) Is Nothing Then
                        _elementLookup.Add(dr(App.ManifestDataHolder.GetString2(26016)), tgv_Taxonomy.FullIndexPath(mNode))
                    Else
                        _logBuilder.Append(dr(App.ManifestDataHolder.GetString2(26016)) & App.ManifestDataHolder.GetString2(43338) & dr(App.ManifestDataHolder.GetString2(21130)) & App.ManifestDataHolder.GetString2(43338) & mNode.Parent.Cells(App.ManifestKeyHolder.GetInt(372604)).Value & App.ManifestDataHolder.GetString2(58765))
                    End If

                    ' The date and number lookups below run only for rows that did not pass the
                    ' text tests.
                    If isChooseFN = False Then
                        Try
                            ' The cell is cleared first so that, when no row is found or the
                            ' lookup throws, it stays empty rather than holding an earlier value.
                            mNode.Cells(App.ManifestKeyHolder.GetInt(372608)).Value = ""

                            ' The filter combines a cell value with DefaultDateFormat. Only the
                            ' first match is copied, into one grid cell and one entry reached
                            ' through NodeAccessor.
                            If App.DataSetAccessor.GetTables(App.AppSettings.ExportData).Tables(App.ManifestDataHolder.GetString2(19827)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(mNode)(App.ManifestKeyHolder.GetInt(372620))) & App.ManifestDataHolder.GetString2(218233) & App.AppSettings.DefaultDateFormat).Length > 0 Then
                                Dim drv_emp As DataRow = App.DataSetAccessor.GetTables(App.AppSettings.ExportData).Tables(App.ManifestDataHolder.GetString2(19827)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(mNode)(App.ManifestKeyHolder.GetInt(372636))) & App.ManifestDataHolder.GetString2(218233) & App.AppSettings.DefaultDateFormat)(0)
                                mNode.Cells(App.ManifestKeyHolder.GetInt(372644)).Value = CStr(App.SessionState.Clean(drv_emp(App.ManifestDataHolder.GetString2(19943))))
                                App.NodeAccessor.GetCells(mNode)(App.ManifestKeyHolder.GetInt(372656)) = CStr(App.SessionState.Clean(drv_emp(App.ManifestDataHolder.GetString2(218258))))
                            End If

                        Catch ex As Exception
                        End Try

                        ' This repeats the lookup above, keyed on DefaultNumberFormat. It has its
                        ' own Try, so a failure in the date lookup does not stop this one.
                        Try
                            mNode.Cells(App.ManifestKeyHolder.GetInt(372672)).Value = ""

                            If App.DataSetAccessor.GetTables(App.AppSettings.ExportData).Tables(App.ManifestDataHolder.GetString2(19827)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(mNode)(App.ManifestKeyHolder.GetInt(372684))) & App.ManifestDataHolder.GetString2(218233) & App.AppSettings.DefaultNumberFormat).Length > 0 Then
                                Dim drvcmt As DataRow = App.DataSetAccessor.GetTables(App.AppSettings.ExportData).Tables(App.ManifestDataHolder.GetString2(19827)).Select(App.ManifestDataHolder.GetString2(12716) & App.SessionState.ToStr(App.NodeAccessor.GetCells(mNode)(App.ManifestKeyHolder.GetInt(372700))) & App.ManifestDataHolder.GetString2(218233) & App.AppSettings.DefaultNumberFormat)(0)
                                mNode.Cells(App.ManifestKeyHolder.GetInt(372708)).Value = CStr(App.SessionState.Clean(drvcmt(App.ManifestDataHolder.GetString2(19943))))
                                App.NodeAccessor.GetCells(mNode)(App.ManifestKeyHolder.GetInt(372720)) = CStr(App.SessionState.Clean(drvcmt(App.ManifestDataHolder.GetString2(218258))))
                            End If

                        Catch ex As Exception
                        End Try

                    End If

                    ' RowSequence is incremented before the recursive call, so numbering is depth
                    ' first. For example, a parent numbered 1 with children A and B, where A has
                    ' one child, gives A 2, A's child 3 and B 4.
                    RowSequence += 1

                    ' ChildIndex links this row to its parent's RowSequence. The row id and
                    ' another column are converted to Double for the table.
                    ResultTable.Rows.Add(RowSequence, App.DoubleConverter.ToDouble(dr(App.ManifestDataHolder.GetString2(26016))), ChildIndex, App.DoubleConverter.ToDouble(dr(App.ManifestDataHolder.GetString2(128536))), dr(App.ManifestDataHolder.GetString2(21130)), dr(App.ManifestDataHolder.GetString2(128399)), dr(App.ManifestDataHolder.GetString2(28060)), App.NodeAccessor.GetCells(mNode)(App.ManifestKeyHolder.GetInt(372784)), sheetId, "", strTabref, App.ManifestKeyHolder.GetInt(372804))
                    ' The cell value joins sheetId and the node text with a fetched separator.
                    App.CellSetter.Assign(mNode.Cells(App.ManifestKeyHolder.GetInt(372808)), sheetId & App.ManifestDataHolder.GetString2(59025) & dr(App.ManifestDataHolder.GetString2(21130)))
                    App.TableChangesAccepter.AcceptChanges(ResultTable)

                    ' The row's id, as an Integer, becomes DocLevel for the children, and the
                    ' current RowSequence becomes their ChildIndex. For example, a row with id 40
                    ' that is numbered 7 loads the rows selected with 40 appended to the filter,
                    ' and each of them records 7.
                    LoadChildNodes(mNode, App.IntConverter.ToInteger(dr(App.ManifestDataHolder.GetString2(26016))), drv, RowSequence, sheetId, strTabref)
                    ' Children are known only after the recursive call returns, so styling and
                    ' pruning must come after it.
                    If mNode.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(mNode), App.NodeStyleColorProvider.CreateDefault())
                    Else
                        If isChooseFN Then
                            ' A text-matched node with no children is removed from the grid. Its
                            ' ResultTable row and any NodePaths or _elementLookup entries added
                            ' above remain.
                            Dim asd = e.Nodes.Remove(mNode)
                        End If
                    End If

                Catch ex As Exception
                End Try


            Next
        End If
    End Sub


#End Region


End Class
