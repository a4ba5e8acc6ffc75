' Builds the taxonomy grid tree below one template row. It selects that row's child rows from the
' template table, adds a TreeGridNode under the given root for each child, fills the node's cells
' from metadata, balance and amount tables in ModelDataSet, records index paths, appends a row to
' dt_taxonomy, and then recurses into the child. When the row carries a marker, one of two values
' in a numeric field sends it down a different path: either BuildTaxonomyNodes builds the
' children, or the nodes are built inline. Either path returns early. Form fields hold state
' shared across calls: _rowCounter numbers nodes and dt_taxonomy rows in creation order,
' _itemIndexes and _conceptIndexes keep the first index path per key, and _xmlBuilder gathers a
' line for each repeated concept key.
Imports Ionic.Zip
Imports Microsoft.Win32
Imports mshtml
Imports SgmlReaderDll
Imports System.ComponentModel

Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.InteropServices

Partial Public Class frm_GenerateXml2015
    Inherits Form

    ''' <summary>
    ''' rw_morphline is the parent template row and elemRootNode is the grid node its children are
    ''' added under. dt_templateMorphLine is searched again for every level. calledName only changes
    ''' which filter picks the children. lvl is read only by the group branch, which passes it to
    ''' BuildTaxonomyNodes. The recursive call below passes the current _rowCounter as lvl and an
    ''' empty calledName, so nested levels always use the default filter.
    ''' </summary>
    Private Sub PopulateTaxonomyTree(ByVal rw_morphline As System.Data.DataRow, ByVal elemRootNode As AdvancedDataGridView.TreeGridNode, ByVal dt_templateMorphLine As DataTable, Optional ByVal calledName As String = "", Optional ByVal lvl As Integer = 0)

        ' The outer handler ends the whole call quietly on any exception that escapes the inner
        ' handlers. Nodes and dt_taxonomy rows added before the failure stay in the tree and
        ' table, so a failure mid-way leaves a partly built branch rather than an empty one.
        Try
            ' Scratch state for the late-bound calls below. lateArgs carries the arguments,
            ' copyBack flags which arguments may be written back, and argRow remembers which row a
            ' written-back value belongs to. Each call allocates fresh arrays before use, so no
            ' value carries over from one call to the next.
            Dim lateArgs As Object()
            Dim copyBack As Boolean()
            Dim argRow As DataRow
            Dim ars_morph() As Data.DataRow
            ' An empty calledName is the default, and it picks children by matching one column of
            ' the template table against the parent's key column. A non-empty calledName builds a
            ' filter around that name and still joins in the parent's key value. Both queries pass
            ' the same third argument to SelectRows, so children come back in the same order
            ' whichever filter is used.
            If App.StringComparer.CompareString(calledName, "", App.ManifestKeyHolder.GetInt(575660) <> 0) = 0 Then
                ' The parent's key value is converted by App.KeyConverter.ToKey before it goes
                ' into the filter text, so an empty or null key still yields a filter string. A
                ' filter that matches nothing leaves ars_morph empty, and the loop at the end then
                ' adds no nodes.
                ars_morph = App.RowSelector.SelectRows(dt_templateMorphLine, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
            Else
                ' The filter here is the text from FilterBuilder3 wrapping calledName, with the
                ' parent's key value appended to it by StringJoiner2. The combined value is turned
                ' back into text with StringConverter.ToText before it is handed to SelectRows as
                ' the row filter.
                ars_morph = App.RowSelector.SelectRows(dt_templateMorphLine, App.StringConverter.ToText(App.StringJoiner2.Join(App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(219526), calledName, App.ManifestDataHolder.GetString2(219551)), App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
            End If

            Dim row1 As Integer = App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(359927)))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(616177)), App.ManifestKeyHolder.GetInt(575664) <> 0)

            ' Only rows whose cleaned, normalized field contains the normalized marker enter the
            ' two special paths. Every other row skips straight to the generic child loop. The
            ' comparison uses TextNormalizer on both sides, so differences that the normalizer
            ' removes do not affect the match.
            If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(79502))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(373060))) Then
                ' _isDirty is a form field, so this value stays in place for the rest of this call
                ' and for any nested calls until something sets it again. If neither special path
                ' below applies, it is reassigned from a different key further down before the
                ' generic loop reads it.
                _isDirty = App.ManifestKeyHolder.GetInt(575668) <> 0

                ' The same formatted numeric field is compared here and again below against two
                ' different constants. A row matching this first constant takes the group path and
                ' returns before the second test is reached. A row matching neither constant falls
                ' through to the generic loop with _isDirty reset.
                If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(148082))))) = App.ManifestKeyHolder.GetConstant(575672) Then
                    Try
                        ' _activeTab comes from the key column of the element at index
                        ' GetInt(575680) in the rows selected for the parent's other key column.
                        ' When no such row exists, the indexing throws, the empty handler absorbs
                        ' it, and _activeTab keeps whatever value it had before this call.
                        _activeTab = App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(App.RowSelector.SelectRows(dt_templateMorphLine, App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26021), App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(28330))), App.ManifestDataHolder.GetString2(373087))), App.ManifestDataHolder.GetString2(128608))(App.ManifestKeyHolder.GetInt(575680)), App.ManifestDataHolder.GetString2(26016)))
                    Catch ex As Exception
                    End Try

                    ' Group rows are selected by a filter built from the parent's field
                    ' GetString2(96981), wrapped in two fixed fragments. Each group then
                    ' contributes its member keys, and those keys drive BuildTaxonomyNodes under
                    ' the same root node.
                    Dim groupRows As DataRow() = App.RowSelector.SelectRows(dt_templateMorphLine, App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(368745), App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(96981))), App.ManifestDataHolder.GetString2(12688))), App.ManifestDataHolder.GetString2(128608))
                    For Each groupRow As DataRow In groupRows
                        ' _expandedNodes is replaced with a new list for every group, so only the
                        ' current group's member keys are walked. After the loop finishes, the
                        ' field keeps the last group's members for any code that reads it later.
                        _expandedNodes = App.ListFactory.CreateStyle()
                        ' Members are the template rows whose filtered column matches this group's
                        ' key, read in the same order as every other query here.
                        Dim memberRows As DataRow() = App.RowSelector.SelectRows(dt_templateMorphLine, App.StringConverter.ToText(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26326), App.RowFieldReader.GetColumnValue(groupRow, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
                        For Each memberRow As DataRow In memberRows
                            ' Each member's key value is unwrapped with ValueUnwrapper before it
                            ' is stored, so the list holds plain values rather than wrappers.
                            App.ListIndexer.Add(_expandedNodes, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(memberRow, App.ManifestDataHolder.GetString2(26016))))
                        Next
                        ' Each stored key is converted to an Integer before the call. A member key
                        ' that cannot be converted throws here, and the outer handler then ends
                        ' the whole call without visiting the remaining members or groups.
                        For Each nodeItem As Object In _expandedNodes
                            Dim parentKey As Integer = App.IntConverter.ToInteger(nodeItem)
                            ' A one-argument index list for a late-bound read of the root node's
                            ' Cells collection. The value read back is cleaned and passed to
                            ' BuildTaxonomyNodes as its fourth argument, so every member in the
                            ' group receives the same root cell value.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(575696) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(575700)) = App.ManifestKeyHolder.GetInt(575704)
                            ' BuildTaxonomyNodes hangs the member's nodes under the root node
                            ' itself, not under a new child. It receives the caller's lvl
                            ' unchanged, an empty string, and the parent row's name column as
                            ' text, which ties the created nodes back to this template row.
                            BuildTaxonomyNodes(elemRootNode, parentKey, dt_templateMorphLine, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(elemRootNode), lateArgs, Nothing))), App.ManifestKeyHolder.GetInt(575708), lvl, "", App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(21130))))
                        Next
                        ' The style change is applied only when BuildTaxonomyNodes actually added
                        ' children. A group with no members leaves the root node's default cell
                        ' style as it was.
                        If elemRootNode.HasChildren Then
                            App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(elemRootNode), App.NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    ' Returning here skips both the second special path and the generic child
                    ' loop, so rows on the group path never get per-child nodes or dt_taxonomy
                    ' rows from this method.
                    Exit Sub
                End If

                ' Second special path: the children are built inline from template rows instead of
                ' by BuildTaxonomyNodes. Each line row gets a node, cell values, index entries and
                ' a dt_taxonomy row, and then has its own subtree built.
                If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(148082))))) = App.ManifestKeyHolder.GetConstant(575716) Then
                    ' Template rows are found with the same filter that was used for _activeTab:
                    ' the parent's column GetString2(28330), wrapped in fixed fragments. Every
                    ' matching template row is processed in turn.
                    Dim templateRows As DataRow() = App.RowSelector.SelectRows(dt_templateMorphLine, App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26021), App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(28330))), App.ManifestDataHolder.GetString2(373087))), App.ManifestDataHolder.GetString2(128608))
                    For Each templateRow As DataRow In templateRows
                        Dim templateLine As Integer = App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(templateRow, App.ManifestDataHolder.GetString2(128536)))
                        ' Line rows for one template row are selected through that row's
                        ' GetString2(96981) value, the same way groups were selected on the first
                        ' path.
                        Dim lineRows As DataRow() = App.RowSelector.SelectRows(dt_templateMorphLine, App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(368745), App.RowFieldReader.GetColumnValue(templateRow, App.ManifestDataHolder.GetString2(96981))), App.ManifestDataHolder.GetString2(12688))), App.ManifestDataHolder.GetString2(128608))
                        For Each lineRow As DataRow In lineRows
                            ' The new node is created from a value array whose only set entry is
                            ' the line row's name column. Any other entries are left as Nothing
                            ' for the cell writes below to fill.
                            Dim nodeValues As Object() = New Object(App.ManifestKeyHolder.GetInt(575732) - 1) {}
                            nodeValues(App.ManifestKeyHolder.GetInt(575736)) = App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(21130))
                            elemRootNode.Nodes.Add(nodeValues)
                            ' The node is read back from the root's Nodes collection by an offset
                            ' from the end, right after Add. Every later cell write and lookup for
                            ' this line goes through this reference.
                            Dim lineNode As AdvancedDataGridView.TreeGridNode = elemRootNode.Nodes(elemRootNode.Nodes.Count - App.ManifestKeyHolder.GetInt(575740))
                            ' Each node gets its own fresh list as its Tag, so lists are never
                            ' shared between nodes.
                            App.NodeTagSetter.SetTag(lineNode, App.ListFactory.CreateStyle())
                            ' This cell gets _rowCounter plus a key value, written before
                            ' _rowCounter is increased further down. The node's number is
                            ' therefore taken from the counter as it stood when the previous node
                            ' finished.
                            App.CellSetter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(575744)), _rowCounter + App.ManifestKeyHolder.GetInt(575748))

                            ' The member named by GetString2(218048) is invoked by name on the
                            ' node's Cells collection, with the line row's key value as its
                            ' argument. copyBack marks that argument as one that may be written
                            ' back. If its flag is still set after the call, the value left in
                            ' lateArgs is stored into the same row column, keeping the row in step
                            ' with the call.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(575752) - 1) {}
                            argRow = lineRow
                            lateArgs(App.ManifestKeyHolder.GetInt(575756)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(26016))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(575760) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(575764)) = App.ManifestKeyHolder.GetInt(575768) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(575772) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(575776)) Then
                                App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(575780)))))
                            End If

                            ' The path is taken after the node is attached under the root, so it
                            ' includes the parent chain. It serves as the lookup key into the
                            ' metadata table and is then passed into several of the calls below,
                            ' which may rewrite it.
                            Dim definitionPath As String = tgv_Taxonomy.FullPath(lineNode, "")
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(575784)), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(27604))))))

                            ' The metadata table is queried once here to count matches and again
                            ' on the next line to take one row, each time with the same filter
                            ' built from the node path. A node with no metadata row takes the else
                            ' branch, which uses fixed values instead.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(definitionPath), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(575788) Then
                                ' GetInt(575792) picks which of the matching metadata rows is
                                ' used. If several rows share the same path, the rest are ignored.
                                Dim metaRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(definitionPath), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(575792))

                                ' The line row's field GetString2(218176) is normalized and
                                ' compared against two fixed texts. Each of those two matches
                                ' sends its own fixed replacement text through the
                                ' GetString2(32923) call. Any other value is passed through as it
                                ' stands, with copy-back into the row.
                                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(575796) <> 0) = 0 Then
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(575800) - 1) {}
                                    lateArgs(App.ManifestKeyHolder.GetInt(575804)) = App.ManifestDataHolder.GetString2(218210)
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(575808) <> 0)
                                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(575812) <> 0) = 0 Then
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(575816) - 1) {}
                                    lateArgs(App.ManifestKeyHolder.GetInt(575820)) = App.ManifestDataHolder.GetString2(218228)
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(575824) <> 0)
                                Else
                                    ' This is the fall-through case. The row's own value goes
                                    ' through the call, and if the call writes it back, the row
                                    ' column is updated, so later reads of this field see the
                                    ' rewritten value.
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(575828) - 1) {}
                                    argRow = lineRow
                                    lateArgs(App.ManifestKeyHolder.GetInt(575832)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(575836) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(575840)) = App.ManifestKeyHolder.GetInt(575844) <> 0
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(575848) <> 0)
                                    If copyBack(App.ManifestKeyHolder.GetInt(575852)) Then
                                        App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(575856)))))
                                    End If
                                End If

                                ' Two numeric fields of the metadata row are formatted with
                                ' NumberConverter and sent through the GetString2(218048) call. A
                                ' DBNull field is cleaned by SessionState.Clean before it is
                                ' formatted.
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(575860) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(575864)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(metaRow, App.ManifestDataHolder.GetString2(19812)))))
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(575868) <> 0)

                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(575872) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(575876)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(metaRow, App.ManifestDataHolder.GetString2(21098)))))
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(575880) <> 0)

                                ' The path goes through the call with copy-back. When the flag
                                ' comes back set, the returned value is converted to String and
                                ' replaces definitionPath, so any later use in this block sees the
                                ' rewritten path.
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(575884) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(575888)) = definitionPath
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(575892) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(575896)) = App.ManifestKeyHolder.GetInt(575900) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(575904) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(575908)) Then
                                    definitionPath = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(575912))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                ' This and the next two calls each pass one line-row column with
                                ' copy-back and write any returned value into that same column of
                                ' lineRow, so the template table ends up holding the values the
                                ' calls produced.
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(575916) - 1) {}
                                argRow = lineRow
                                lateArgs(App.ManifestKeyHolder.GetInt(575920)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(575924) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(575928)) = App.ManifestKeyHolder.GetInt(575932) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(575936) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(575940)) Then
                                    App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(575944)))))
                                End If

                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(575948) - 1) {}
                                argRow = lineRow
                                lateArgs(App.ManifestKeyHolder.GetInt(575952)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(575956) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(575960)) = App.ManifestKeyHolder.GetInt(575964) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(575968) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(575972)) Then
                                    App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(575976)))))
                                End If

                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(575980) - 1) {}
                                argRow = lineRow
                                lateArgs(App.ManifestKeyHolder.GetInt(575984)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(575988) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(575992)) = App.ManifestKeyHolder.GetInt(575996) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576000) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(576004)) Then
                                    App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576008)))))
                                End If

                                ' The metadata row's numeric field, the same one tested on the
                                ' parent to choose this path, is formatted and sent through the
                                ' GetString2(32923) call.
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576012) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576016)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(metaRow, App.ManifestDataHolder.GetString2(148082)))))
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576020) <> 0)

                                ' A non-empty metadata text wins. When the metadata field is
                                ' empty, the cell's current value is taken instead, and five fixed
                                ' substrings are removed from it one after another by nested
                                ' Replace calls.
                                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(metaRow, App.ManifestDataHolder.GetString2(27604))))), "", App.ManifestKeyHolder.GetInt(576024) <> 0) <> 0 Then
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576028)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(metaRow, App.ManifestDataHolder.GetString2(27604))))))
                                Else
                                    ' The removals run in a fixed order. If a removal joins text
                                    ' into a new match for a pattern that has already been
                                    ' applied, that new match is left in place.
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576032)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576036)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                                End If
                            Else
                                ' No metadata row exists for this path. The same three-way choice
                                ' on field GetString2(218176) is made, and then fixed key values
                                ' are sent in place of the metadata values used by the other
                                ' branch.
                                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(576040) <> 0) = 0 Then
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(576044) - 1) {}
                                    lateArgs(App.ManifestKeyHolder.GetInt(576048)) = App.ManifestDataHolder.GetString2(218210)
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576052) <> 0)
                                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(576056) <> 0) = 0 Then
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(576060) - 1) {}
                                    lateArgs(App.ManifestKeyHolder.GetInt(576064)) = App.ManifestDataHolder.GetString2(218228)
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576068) <> 0)
                                Else
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(576072) - 1) {}
                                    argRow = lineRow
                                    lateArgs(App.ManifestKeyHolder.GetInt(576076)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576080) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(576084)) = App.ManifestKeyHolder.GetInt(576088) <> 0
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576092) <> 0)
                                    If copyBack(App.ManifestKeyHolder.GetInt(576096)) Then
                                        App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576100)))))
                                    End If
                                End If

                                ' Two fixed key values take the place of the two formatted
                                ' metadata numbers from the other branch, and they go through the
                                ' same GetString2(218048) member.
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576104) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576108)) = App.ManifestKeyHolder.GetInt(576112)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576116) <> 0)

                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576120) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576124)) = App.ManifestKeyHolder.GetInt(576128)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576132) <> 0)

                                ' The path may be rewritten here too; the same copy-back rule
                                ' applies as in the metadata branch.
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576136) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576140)) = definitionPath
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576144) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(576148)) = App.ManifestKeyHolder.GetInt(576152) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576156) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(576160)) Then
                                    definitionPath = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576164))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576168) - 1) {}
                                argRow = lineRow
                                lateArgs(App.ManifestKeyHolder.GetInt(576172)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576176) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(576180)) = App.ManifestKeyHolder.GetInt(576184) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576188) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(576192)) Then
                                    App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576196)))))
                                End If

                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576200) - 1) {}
                                argRow = lineRow
                                lateArgs(App.ManifestKeyHolder.GetInt(576204)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576208) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(576212)) = App.ManifestKeyHolder.GetInt(576216) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576220) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(576224)) Then
                                    App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576228)))))
                                End If

                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576232) - 1) {}
                                argRow = lineRow
                                lateArgs(App.ManifestKeyHolder.GetInt(576236)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576240) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(576244)) = App.ManifestKeyHolder.GetInt(576248) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576252) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(576256)) Then
                                    App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576260)))))
                                End If

                                ' A fixed key value takes the place of the formatted metadata
                                ' number used by the other branch.
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576264) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576268)) = App.ManifestKeyHolder.GetInt(576272)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(lineNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576276) <> 0)

                                ' With no metadata text available, this cell is always derived
                                ' from its current value with the five substrings removed.
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576280)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576284)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                            End If

                            ' FillRootNodeCells runs after every type and path cell has been set
                            ' on the node, and before the index lookups below read those cells.
                            FillRootNodeCells(lineNode)

                            ' Three Contains checks on the same flag field are each turned into 1
                            ' or 0 and compared with their own key values. The results are
                            ' combined with the non-short-circuit And, so all three checks always
                            ' run, and the style is applied only when all three comparisons hold.
                            If (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)), 1, 0) = App.ManifestKeyHolder.GetInt(576288)) And (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158472)), 1, 0) = App.ManifestKeyHolder.GetInt(576292)) And (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)), 1, 0) = App.ManifestKeyHolder.GetInt(576296)) Then
                                App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(lineNode), App.NodeStyleColorProvider.CreateDefault())
                            End If

                            Dim isTotalLine As Boolean = App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576300))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(368631)))

                            ' The node's cell at index GetInt(576312) is read through late binding
                            ' and used as the key. Only the first node with a given key stores its
                            ' index path in _itemIndexes. Later nodes with the same key leave the
                            ' entry unchanged and are not reported.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576304) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576308)) = App.ManifestKeyHolder.GetInt(576312)
                            If App.HashLookup.GetValue(_itemIndexes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode), lateArgs, Nothing))) Is Nothing Then
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576316) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576320)) = App.ManifestKeyHolder.GetInt(576324)
                                App.HashAdder.AddEntry(_itemIndexes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode), lateArgs, Nothing)), tgv_Taxonomy.FullIndexPath(lineNode))
                            End If

                            ' _conceptIndexes is keyed on the template row's key column. The first
                            ' node for a key records its full index path. A key met again keeps
                            ' the first path and produces a text line instead.
                            If App.HashLookup.GetValue(_conceptIndexes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                                App.HashAdder.AddEntry(_conceptIndexes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(lineNode))
                            Else
                                ' The text line joins the row key, its name and the parent node's
                                ' cell value, separated by the same fixed text and ended with
                                ' another fixed text. It is added to the shared _xmlBuilder and
                                ' not written anywhere in this method.
                                App.TextAppender.Append(_xmlBuilder, App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(26016)), App.ManifestDataHolder.GetString2(43338)), App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(21130))), App.ManifestDataHolder.GetString2(43338)), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(lineNode.Parent.Cells, App.ManifestKeyHolder.GetInt(576328)))), App.ManifestDataHolder.GetString2(58765)))
                            End If

                            ' The balance cell is cleared first, so a failed or empty lookup
                            ' leaves it blank rather than holding a stale value. The lookup
                            ' filters the balance table by the node's cell value together with
                            ' DefaultDateFormat. Any exception from the filter or the indexing is
                            ' discarded, and processing of the line continues.
                            Try
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576332)), "")
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576336) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576340)) = App.ManifestKeyHolder.GetInt(576344)
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat)).Length > App.ManifestKeyHolder.GetInt(576348) Then
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(576352) - 1) {}
                                    lateArgs(App.ManifestKeyHolder.GetInt(576356)) = App.ManifestKeyHolder.GetInt(576360)
                                    Dim balanceRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))(App.ManifestKeyHolder.GetInt(576364))
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576368)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(balanceRow, App.ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try

                            ' The same lookup is repeated with DefaultNumberFormat in the filter
                            ' and writes a different cell. The two lookups are independent, so one
                            ' can find a row while the other leaves its cell blank.
                            Try
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576372)), "")
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576376) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576380)) = App.ManifestKeyHolder.GetInt(576384)
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat)).Length > App.ManifestKeyHolder.GetInt(576388) Then
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(576392) - 1) {}
                                    lateArgs(App.ManifestKeyHolder.GetInt(576396)) = App.ManifestKeyHolder.GetInt(576400)
                                    Dim balanceRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))(App.ManifestKeyHolder.GetInt(576404))
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576408)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(balanceRow, App.ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try

                            ' Every matching amount row is added to the node's cell as a Double.
                            ' For example, a cell holding 100 and two matching rows carrying 20
                            ' and 30 ends at 150. Because the cell is not reset before the loop,
                            ' the total includes whatever value the cell held. A non-numeric
                            ' amount throws and ends the whole call through the outer handler.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576412) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576416)) = App.ManifestKeyHolder.GetInt(576420)
                            Dim dateAmountRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))
                            For Each amountRow As DataRow In dateAmountRows
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576428)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576432))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(amountRow, App.ManifestDataHolder.GetString2(21383)))))
                            Next

                            ' The same accumulation is repeated with DefaultNumberFormat in the
                            ' filter, into its own target cell.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576440) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576444)) = App.ManifestKeyHolder.GetInt(576448)
                            Dim numberAmountRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))
                            For Each amountRow As DataRow In numberAmountRows
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576456)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576460))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(amountRow, App.ManifestDataHolder.GetString2(21383)))))
                            Next

                            ' The counter is increased once per line node, before the row is
                            ' built. The dt_taxonomy row therefore carries the updated count,
                            ' while this node's earlier cell carries the count from before the
                            ' increase.
                            _rowCounter += App.ManifestKeyHolder.GetInt(576468)
                            ' The row values are placed by key-value indexes into an array sized
                            ' by a key value. That layout has to match the column order of
                            ' dt_taxonomy for AddRow to put each value in the right column.
                            Dim taxonomyValues As Object() = New Object(App.ManifestKeyHolder.GetInt(576472) - 1) {}
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576476)) = _rowCounter
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576480)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(26016))))
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576488) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576492)) = App.ManifestKeyHolder.GetInt(576496)
                            ' The parent node's Cells collection is read through late binding, so
                            ' each dt_taxonomy row records a value of the node it hangs under.
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576484)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode.Parent), lateArgs, Nothing)
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576500)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(128536))))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576504)) = App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(21130))
                            ' The root node's cell value is copied unchanged into every row built
                            ' under this root.
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576508)) = App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(elemRootNode.Cells, App.ManifestKeyHolder.GetInt(576512)))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576516)) = App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(28060))
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576524) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576528)) = App.ManifestKeyHolder.GetInt(576532)
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576520)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(lineNode), lateArgs, Nothing)
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576536)) = ""
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576540)) = ""
                            ' The parent template row's name, not the line row's name, is stored
                            ' here, so rows can be grouped by the template row they came from.
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576544)) = App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(21130))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576548)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(lineNode.Cells, App.ManifestKeyHolder.GetInt(576552))))))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576556)) = App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(27604))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(576560)) = App.CellAccessor.GetValue(App.CellCollectionAccessor.GetCell(lineNode.Parent.Cells, App.ManifestKeyHolder.GetInt(576564)))
                            ' AcceptChanges runs after every single row, so dt_taxonomy never
                            ' holds pending additions, and a later RejectChanges cannot remove the
                            ' rows added here.
                            App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_taxonomy), taxonomyValues)
                            App.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                            ' BuildTaxonomyNodes builds the subtree beneath this line node. It
                            ' receives the line row's key and the template row's
                            ' GetString2(128536) value converted to Integer, and the updated
                            ' _rowCounter as its level.
                            BuildTaxonomyNodes(lineNode, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(lineRow, App.ManifestDataHolder.GetString2(26016))), dt_templateMorphLine, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(templateRow, App.ManifestDataHolder.GetString2(128536))), _rowCounter, "", App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(rw_morphline, App.ManifestDataHolder.GetString2(21130))))
                            ' The style change is applied only when BuildTaxonomyNodes actually
                            ' added children under the line node.
                            If lineNode.HasChildren Then
                                App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(lineNode), App.NodeStyleColorProvider.CreateDefault())
                            End If
                        Next
                    Next
                    ' Returning here means rows on the inline path never reach the generic child
                    ' loop and are not recursed into by this method.
                    Exit Sub
                End If

                ' Rows that carry the marker but match neither constant get _isDirty set from a
                ' different key value, and then continue into the generic loop like unmarked rows.
                _isDirty = App.ManifestKeyHolder.GetInt(576576) <> 0
            End If

            ' Every child row goes through its own handler, so an exception on one child abandons
            ' only that child's remaining steps. The loop then moves on to the next child, even if
            ' the failed child's node was already added to the tree.
            For Each rw_morphline_int As DataRow In ars_morph
                Try
                    Dim block_ConditionSatisfied As Boolean = App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(CObj((App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(334142)) And If(_isDirty, 1, 0) = App.ManifestKeyHolder.GetInt(576584)) Or (App.StringComparer.CompareString(App.TextNormalizer.Normalize(NatureOfReport), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(107313)), App.ManifestKeyHolder.GetInt(576588) <> 0) = App.ManifestKeyHolder.GetInt(576592) And App.ListContainsChecker.Contains(_columnList, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(21130)))))), App.BoolPairOperator.Apply(CObj(App.ComboSelectedIndexReader.GetValue(WebCombo1) = App.ManifestKeyHolder.GetInt(576596)), App.ValueEqualityChecker.Compare(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(127754), App.ManifestKeyHolder.GetInt(576600) <> 0))))

                    ' The node is added with an empty value and read back by an offset from the
                    ' end of the collection. Its real name is written into a cell afterwards,
                    ' because the name may first need trimming.
                    elemRootNode.Nodes.Add("")
                    Dim childElemNode As AdvancedDataGridView.TreeGridNode = elemRootNode.Nodes(elemRootNode.Nodes.Count - App.ManifestKeyHolder.GetInt(576604))
                    Dim definitionName As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(21130)))
                    ' When the row's type field equals a fixed text, the row's path column becomes
                    ' _savePath, and the name is cut to the text that follows a fixed marker.
                    ' _savePath is a form field, so later children that are not of this type keep
                    ' reusing the last value set.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(219576)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(576608) <> 0) = 0 Then
                        _savePath = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(27604)))
                        ' The name keeps the part that begins a key-value offset after where
                        ' IndexFinder finds the marker. If IndexFinder returns a position that
                        ' makes that start invalid, Substring throws, and this child is skipped by
                        ' its handler.
                        definitionName = App.StringConverter2.AsString(App.StringSlicer.Substring(definitionName, App.IndexFinder.IndexOf(definitionName, App.ManifestDataHolder.GetString2(26361)) + App.ManifestKeyHolder.GetInt(576612)))
                    End If
                    ' The possibly trimmed name goes into this cell now and again inside the try
                    ' block below, so the cell is set even if that block fails early.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(576616)), definitionName)
                    App.NodeTagSetter.SetTag(childElemNode, App.ListFactory.CreateStyle())
                    ' As on the inline path, the node number is _rowCounter plus a key value,
                    ' taken before the counter is increased for this child.
                    App.CellSetter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(576620)), _rowCounter + App.ManifestKeyHolder.GetInt(576624))

                    ' The child row's key goes through the GetString2(218048) call with copy-back
                    ' into the row's key column, the same pattern used for line rows.
                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(576628) - 1) {}
                    argRow = rw_morphline_int
                    lateArgs(App.ManifestKeyHolder.GetInt(576632)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576636) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(576640)) = App.ManifestKeyHolder.GetInt(576644) <> 0
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576648) <> 0)
                    If copyBack(App.ManifestKeyHolder.GetInt(576652)) Then
                        App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576656)))))
                    End If

                    ' The path is computed once the node is attached. It is the lookup key for the
                    ' metadata table and may be rewritten by the calls that follow.
                    Dim definitionPath As String = tgv_Taxonomy.FullPath(childElemNode, "")
                    ' A failure anywhere in this block abandons the remaining cell formatting and
                    ' indexing for the child. The node stays in the tree, and processing continues
                    ' with the second try block and the dt_taxonomy row.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(576660)), definitionName)
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(576664)), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(27604))))))

                        ' The metadata lookup runs twice with the same filter, once to count and
                        ' once to take one row. With no match, the else branch uses fixed key
                        ' values instead.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(definitionPath), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(576668) Then
                            Dim rwMetaAxis As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(definitionPath), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(576672))

                            ' The type field is matched against two fixed texts, each with its own
                            ' fixed replacement. Any other value is sent as it stands with
                            ' copy-back into the row.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(576676) <> 0) = 0 Then
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576680) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576684)) = App.ManifestDataHolder.GetString2(218210)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576688) <> 0)
                            ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(576692) <> 0) = 0 Then
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576696) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576700)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576704) <> 0)
                            Else
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576708) - 1) {}
                                argRow = rw_morphline_int
                                lateArgs(App.ManifestKeyHolder.GetInt(576712)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576716) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(576720)) = App.ManifestKeyHolder.GetInt(576724) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576728) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(576732)) Then
                                    App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576736)))))
                                End If
                            End If

                            ' The metadata row's two formatted numeric fields are sent through the
                            ' GetString2(218048) call, in the same order as on the inline path.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576740) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576744)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rwMetaAxis, App.ManifestDataHolder.GetString2(19812)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576748) <> 0)

                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576752) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576756)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rwMetaAxis, App.ManifestDataHolder.GetString2(21098)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576760) <> 0)

                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576764) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576768)) = definitionPath
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576772) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(576776)) = App.ManifestKeyHolder.GetInt(576780) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576784) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(576788)) Then
                                definitionPath = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576792))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' This branch differs from the inline path here. The two line-row
                            ' columns are sent already cleaned, without copy-back, so the template
                            ' row is not updated by these calls. The else branch of this loop
                            ' still uses copy-back for the same columns.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576796) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576800)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(128439))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576804) <> 0)

                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576808) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576812)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(219702))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576816) <> 0)

                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576820) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576824)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(218176))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576828) <> 0)

                            ' The metadata row's formatted numeric field goes through the
                            ' GetString2(218048) member here, whereas the inline path sends it
                            ' through the GetString2(32923) member.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576832) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576836)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rwMetaAxis, App.ManifestDataHolder.GetString2(148082)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576840) <> 0)

                            ' A non-empty metadata text is used directly. Otherwise the cell's
                            ' current value is taken with five fixed substrings removed, exactly
                            ' as on the inline path.
                            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rwMetaAxis, App.ManifestDataHolder.GetString2(27604))))), "", App.ManifestKeyHolder.GetInt(576844) <> 0) <> 0 Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(576848)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rwMetaAxis, App.ManifestDataHolder.GetString2(27604))))))
                            Else
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(576852)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(576856)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' Without metadata, the type choice is repeated, and then fixed key
                            ' values stand in for the metadata numbers.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(576860) <> 0) = 0 Then
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576864) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576868)) = App.ManifestDataHolder.GetString2(218210)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576872) <> 0)
                            ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(576876) <> 0) = 0 Then
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576880) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(576884)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576888) <> 0)
                            Else
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(576892) - 1) {}
                                argRow = rw_morphline_int
                                lateArgs(App.ManifestKeyHolder.GetInt(576896)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576900) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(576904)) = App.ManifestKeyHolder.GetInt(576908) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576912) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(576916)) Then
                                    App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576920)))))
                                End If
                            End If

                            ' Two fixed key values stand in for the two formatted metadata numbers
                            ' and use the same member.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576924) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576928)) = App.ManifestKeyHolder.GetInt(576932)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576936) <> 0)

                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576940) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576944)) = App.ManifestKeyHolder.GetInt(576948)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(576952) <> 0)

                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576956) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(576960)) = definitionPath
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576964) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(576968)) = App.ManifestKeyHolder.GetInt(576972) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(576976) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(576980)) Then
                                definitionPath = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(576984))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' The two line columns go through the calls with copy-back in this
                            ' branch, so the row may be updated, unlike in the metadata branch
                            ' above.
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(576988) - 1) {}
                            argRow = rw_morphline_int
                            lateArgs(App.ManifestKeyHolder.GetInt(576992)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(576996) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(577000)) = App.ManifestKeyHolder.GetInt(577004) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(577008) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(577012)) Then
                                App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(577016)))))
                            End If

                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(577020) - 1) {}
                            argRow = rw_morphline_int
                            lateArgs(App.ManifestKeyHolder.GetInt(577024)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(577028) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(577032)) = App.ManifestKeyHolder.GetInt(577036) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(577040) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(577044)) Then
                                App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(577048)))))
                            End If

                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(577052) - 1) {}
                            argRow = rw_morphline_int
                            lateArgs(App.ManifestKeyHolder.GetInt(577056)) = App.RowFieldReader.GetColumnValue(argRow, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(577060) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(577064)) = App.ManifestKeyHolder.GetInt(577068) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(577072) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(577076)) Then
                                App.RowValueWriter.SetRowValue(argRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(lateArgs(App.ManifestKeyHolder.GetInt(577080)))))
                            End If

                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(577084) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(577088)) = App.ManifestKeyHolder.GetInt(577092)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childElemNode), Nothing, App.ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(577096) <> 0)

                            ' Without metadata, this cell is always derived from its current value
                            ' with the five substrings removed.
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577100)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577104)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                        End If

                        ' FillRootNodeCells runs after the type and path cells are set and before
                        ' the index keys are read from those cells.
                        FillRootNodeCells(childElemNode)

                        Dim isTotalLine As Boolean = App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577108))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(368631)))

                        ' As for line nodes, only the first node with a given cell key stores its
                        ' index path in _itemIndexes; later duplicates are ignored.
                        lateArgs = New Object(App.ManifestKeyHolder.GetInt(577112) - 1) {}
                        lateArgs(App.ManifestKeyHolder.GetInt(577116)) = App.ManifestKeyHolder.GetInt(577120)
                        If App.HashLookup.GetValue(_itemIndexes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode), lateArgs, Nothing))) Is Nothing Then
                            lateArgs = New Object(App.ManifestKeyHolder.GetInt(577124) - 1) {}
                            lateArgs(App.ManifestKeyHolder.GetInt(577128)) = App.ManifestKeyHolder.GetInt(577132)
                            App.HashAdder.AddEntry(_itemIndexes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode), lateArgs, Nothing)), tgv_Taxonomy.FullIndexPath(childElemNode))
                        End If

                        ' The first node for a concept key records its index path. A repeated key
                        ' keeps the first path and adds a line to _xmlBuilder built from the key,
                        ' the possibly trimmed name and the parent's cell value.
                        If App.HashLookup.GetValue(_conceptIndexes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            App.HashAdder.AddEntry(_conceptIndexes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(childElemNode))
                        Else
                            App.TextAppender.Append(_xmlBuilder, App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(26016)), App.ManifestDataHolder.GetString2(43338)), definitionName), App.ManifestDataHolder.GetString2(43338)), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childElemNode.Parent.Cells, App.ManifestKeyHolder.GetInt(577136)))), App.ManifestDataHolder.GetString2(58765)))
                        End If
                    Catch ex As Exception
                    End Try

                    ' This second block is independent of the first. It still runs when formatting
                    ' failed, but it then sees whatever cell values were set before that failure.
                    Try
                        ' Both cells are cleared before any lookup, so they end up blank unless a
                        ' lookup below fills them.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577140)), "")
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577144)), "")

                        ' The static-text lookup runs only when the checked cell is still empty
                        ' after the clears above. Otherwise that cell keeps its earlier value.
                        If App.StringComparer.CompareString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577148))))), "", App.ManifestKeyHolder.GetInt(577152) <> 0) = 0 Then
                            ' The filter is made by joining six parts: the name, _savePath and
                            ' DefaultDateFormat, each placed after its own fixed fragment. A
                            ' _savePath left over from an earlier child therefore also narrows
                            ' this lookup.
                            Dim filterParts As String() = New String(App.ManifestKeyHolder.GetInt(577156) - 1) {}
                            filterParts(App.ManifestKeyHolder.GetInt(577160)) = App.ManifestDataHolder.GetString2(12716)
                            filterParts(App.ManifestKeyHolder.GetInt(577164)) = App.SessionState.ToStr(definitionName)
                            filterParts(App.ManifestKeyHolder.GetInt(577168)) = App.ManifestDataHolder.GetString2(360075)
                            filterParts(App.ManifestKeyHolder.GetInt(577172)) = App.SessionState.ToStr(_savePath)
                            filterParts(App.ManifestKeyHolder.GetInt(577176)) = App.ManifestDataHolder.GetString2(21329)
                            filterParts(App.ManifestKeyHolder.GetInt(577180)) = App.AppSettings.DefaultDateFormat
                            ' Static text is taken only when the number of matching rows equals
                            ' the key value GetInt(577184). Any other count, including none,
                            ' writes the name instead. The same six parts are built again for the
                            ' query that fetches the row.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.ArrayJoiner.JoinValues(filterParts)).Length = App.ManifestKeyHolder.GetInt(577184) Then
                                Dim rowFilterParts As String() = New String(App.ManifestKeyHolder.GetInt(577188) - 1) {}
                                rowFilterParts(App.ManifestKeyHolder.GetInt(577192)) = App.ManifestDataHolder.GetString2(12716)
                                rowFilterParts(App.ManifestKeyHolder.GetInt(577196)) = App.SessionState.ToStr(definitionName)
                                rowFilterParts(App.ManifestKeyHolder.GetInt(577200)) = App.ManifestDataHolder.GetString2(360075)
                                rowFilterParts(App.ManifestKeyHolder.GetInt(577204)) = App.SessionState.ToStr(_savePath)
                                rowFilterParts(App.ManifestKeyHolder.GetInt(577208)) = App.ManifestDataHolder.GetString2(21329)
                                rowFilterParts(App.ManifestKeyHolder.GetInt(577212)) = App.AppSettings.DefaultDateFormat
                                Dim staticTextRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.ArrayJoiner.JoinValues(rowFilterParts))(App.ManifestKeyHolder.GetInt(577216))
                                ' A non-empty static text is written to the cell. An empty one
                                ' falls back to the name, so the cell is never left blank once
                                ' this lookup has run.
                                If App.StringComparer.CompareString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(staticTextRow, App.ManifestDataHolder.GetString2(218258)))), "", App.ManifestKeyHolder.GetInt(577220) <> 0) <> 0 Then
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577224)), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(staticTextRow, App.ManifestDataHolder.GetString2(218258)))))
                                Else
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577228)), definitionName)
                                End If
                            Else
                                ' When the count does not match, the name goes into the same cell
                                ' that the static text would have filled.
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577232)), definitionName)
                            End If
                        End If

                        ' The same three Contains checks as on the inline path decide whether this
                        ' child gets balance cells and the default node style. Otherwise it gets
                        ' the ForeColorProvider colour and no balance lookup.
                        If (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)), 1, 0) = App.ManifestKeyHolder.GetInt(577236)) And (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158472)), 1, 0) = App.ManifestKeyHolder.GetInt(577240)) And (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)), 1, 0) = App.ManifestKeyHolder.GetInt(577244)) Then
                            ' Each balance cell is cleared before its own lookup, which uses
                            ' DefaultDateFormat or DefaultNumberFormat in the filter. A failure
                            ' leaves that one cell blank without stopping the other lookup.
                            Try
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577248)), "")
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(577252) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(577256)) = App.ManifestKeyHolder.GetInt(577260)
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat)).Length > App.ManifestKeyHolder.GetInt(577264) Then
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(577268) - 1) {}
                                    lateArgs(App.ManifestKeyHolder.GetInt(577272)) = App.ManifestKeyHolder.GetInt(577276)
                                    Dim balanceRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))(App.ManifestKeyHolder.GetInt(577280))
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577284)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(balanceRow, App.ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try

                            Try
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577288)), "")
                                lateArgs = New Object(App.ManifestKeyHolder.GetInt(577292) - 1) {}
                                lateArgs(App.ManifestKeyHolder.GetInt(577296)) = App.ManifestKeyHolder.GetInt(577300)
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat)).Length > App.ManifestKeyHolder.GetInt(577304) Then
                                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(577308) - 1) {}
                                    lateArgs(App.ManifestKeyHolder.GetInt(577312)) = App.ManifestKeyHolder.GetInt(577316)
                                    Dim balanceRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))(App.ManifestKeyHolder.GetInt(577320))
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577324)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(balanceRow, App.ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try

                            ' The default style is applied only on the flagged path, after both
                            ' balance cells have been attempted.
                            App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(childElemNode), App.NodeStyleColorProvider.CreateDefault())
                        Else
                            ' Children without all three flags get the colour from
                            ' ForeColorProvider instead of the default style.
                            App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(childElemNode), App.ForeColorProvider.GetColor())
                        End If

                        ' Every matching amount row is added as a Double to the cell's current
                        ' value, which is not reset first. A non-numeric amount ends this second
                        ' block for the child and skips the number-format totals below.
                        lateArgs = New Object(App.ManifestKeyHolder.GetInt(577328) - 1) {}
                        lateArgs(App.ManifestKeyHolder.GetInt(577332)) = App.ManifestKeyHolder.GetInt(577336)
                        Dim dateAmountRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))
                        For Each amountRow As DataRow In dateAmountRows
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577344)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577348))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(amountRow, App.ManifestDataHolder.GetString2(21383)))))
                        Next

                        lateArgs = New Object(App.ManifestKeyHolder.GetInt(577356) - 1) {}
                        lateArgs(App.ManifestKeyHolder.GetInt(577360)) = App.ManifestKeyHolder.GetInt(577364)
                        Dim numberAmountRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode), lateArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))
                        For Each amountRow As DataRow In numberAmountRows
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577372)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childElemNode.Cells, App.ManifestKeyHolder.GetInt(577376))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(amountRow, App.ManifestDataHolder.GetString2(21383)))))
                        Next
                    Catch ex As Exception
                    End Try

                    ' The counter moves on once per child, even when either try block failed, so
                    ' the numbering stays one step per created node.
                    _rowCounter += App.ManifestKeyHolder.GetInt(577384)
                    Dim taxonomyValues As Object() = New Object(App.ManifestKeyHolder.GetInt(577388) - 1) {}
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577392)) = _rowCounter
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577396)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(26016))))
                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(577404) - 1) {}
                    lateArgs(App.ManifestKeyHolder.GetInt(577408)) = App.ManifestKeyHolder.GetInt(577412)
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577400)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode.Parent), lateArgs, Nothing)
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577416)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(128536))))
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577420)) = App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(21130))
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577424)) = App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(elemRootNode.Cells, App.ManifestKeyHolder.GetInt(577428)))
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577432)) = App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(28060))
                    lateArgs = New Object(App.ManifestKeyHolder.GetInt(577440) - 1) {}
                    lateArgs(App.ManifestKeyHolder.GetInt(577444)) = App.ManifestKeyHolder.GetInt(577448)
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577436)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childElemNode), lateArgs, Nothing)
                    ' Three empty strings and a fixed key value fill the remaining columns. The
                    ' row ends with the child's path column and a value of the parent node, in the
                    ' same column order as the line rows.
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577452)) = ""
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577456)) = ""
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577460)) = ""
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577464)) = App.ManifestKeyHolder.GetInt(577468)
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577472)) = App.RowFieldReader.GetColumnValue(rw_morphline_int, App.ManifestDataHolder.GetString2(27604))
                    taxonomyValues(App.ManifestKeyHolder.GetInt(577476)) = App.CellAccessor.GetValue(App.CellCollectionAccessor.GetCell(childElemNode.Parent.Cells, App.ManifestKeyHolder.GetInt(577480)))
                    ' AcceptChanges runs after every row, so no additions remain pending in
                    ' dt_taxonomy.
                    App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_taxonomy), taxonomyValues)
                    App.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                    ' The recursion passes the child row and its new node as the next parent and
                    ' root, with an empty calledName and the updated _rowCounter as the level.
                    ' Each nested call therefore selects grandchildren with the default filter.
                    PopulateTaxonomyTree(rw_morphline_int, childElemNode, dt_templateMorphLine, "", _rowCounter)
                    ' The style change is applied only when the recursive call added children to
                    ' this node.
                    If childElemNode.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(childElemNode), App.NodeStyleColorProvider.CreateDefault())
                    End If

                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

    End Sub

End Class
