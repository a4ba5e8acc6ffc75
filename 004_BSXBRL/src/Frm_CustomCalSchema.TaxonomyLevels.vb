' Grows the taxonomy tree grid from a flat DataTable in which a row's member-name column holds a
' parent id and its dimension-depth column holds the row's own id, so selecting on one id returns
' that node's children. BuildTaxonomyLevel follows this parent-child chain, and when a
' level-heading node has no children it hands each level row's child ids to BuildTaxonomyNodes,
' which grafts them onto the leaves beneath that node. Both methods give each new node an
' ArrayList tag and shade nodes gray. Each new node also adds a row to _schemaTable, numbered by
' the shared _rowCounter, whose value is passed down as the children's row_open_close so each
' child row carries its parent's row number. _hashtable3 keeps the first index path seen for each
' id.
Imports AdvancedDataGridView
Imports CustomSchema.clscuschaxis
Imports BSXBRL.Mapper_Class.Arc
Imports BSXBRL.Mapper_Class
Imports BSXBRL.Mapper_Class.LinkBase
Imports BSXBRL.Mapper_Class.RenderSchema
Imports BSXBRL.Mapper_Class.LinkBase.RelationShipLink
Imports System.Text

Partial Public Class Frm_CustomCalSchema
    Inherits Form


    ''' <summary>
    ''' Applies the children of id cmbIndex to the leaves under chngNode; a node that already has
    ''' children only passes the call down, so once one call has grown a level, the next call on the
    ''' same node adds its rows under each new leaf.
    ''' </summary>
    Private Sub BuildTaxonomyNodes(ByVal chngNode As TreeGridNode, ByVal cmbIndex As Integer, ByVal dtRow As DataTable, ByVal current_dim_dt As String, Optional ByVal row_type As Integer = 2, Optional ByVal row_open_close As Integer = 0, Optional ByVal mlndCatName As String = "", Optional ByVal mlndOrientation As String = "")
        If chngNode.HasChildren Then
            For Each chind_node As TreeGridNode In chngNode.Nodes
                ' The parent row number, category name and orientation go down with the leaves.
                BuildTaxonomyNodes(chind_node, cmbIndex, dtRow, current_dim_dt, row_type, row_open_close, mlndCatName, mlndOrientation)
                If chind_node.HasChildren Then
                    ' Shading comes after the recursion, since only then is it known whether the
                    ' child gained children.
                    chind_node.DefaultCellStyle.BackColor = Color.LightGray
                End If
            Next
        Else
            ' A single match is not turned into a node: the same leaf is kept and that row's own
            ' id is swapped in, so if only the row with depth 12 lists 5 as its parent, a call
            ' with 5 acts like a call with 12.
            If dtRow.Select(Constants.mcontCol_MemberName & " = " & cmbIndex.ToString).Length = 1 Then
                BuildTaxonomyNodes(chngNode, CInt(dtRow.Select(Constants.mcontCol_MemberName & " = " & cmbIndex.ToString)(0)(Constants.mcontCol_DimensionDepth)), dtRow, current_dim_dt, row_type, row_open_close, mlndCatName, mlndOrientation)
                If chngNode.HasChildren Then
                    chngNode.DefaultCellStyle.BackColor = Color.LightGray
                End If
            Else
                ' At a leaf of a level-built tree (row_type 3) with no child rows, the work goes
                ' to LoadChildNodes from _rootLevel, with the leaf's own text as category name.
                If dtRow.Select(Constants.mcontCol_MemberName & " = " & cmbIndex.ToString).Length = 0 And row_type = 3 Then
                    LoadChildNodes(chngNode, _rootLevel, dtRow, row_open_close, CStr(chngNode.Cells(0).Value), mlndOrientation)
                Else
                    ' Reached with two or more matches, or with none when row_type is not 3, in
                    ' which case nothing is added.
                    For Each rowMbr As DataRow In dtRow.Select(Constants.mcontCol_MemberName & " = " & cmbIndex.ToString)

                        Try
                            Dim nde As TreeGridNode = chngNode.Nodes.Add(rowMbr(Constants.mcontCol_DomainMember))

                            ' The new node is read back as the last entry of the parent's
                            ' collection, which is where Add put it.
                            Dim nde_1 As TreeGridNode = chngNode.Nodes.Item(chngNode.Nodes.Count - 1)

                            ' Tag entries are read by index: 0 own id, 1 header kind, 2 and 3
                            ' empty, 4 full path, 5 member name, 6 dimension; entry 1 is also
                            ' passed down as the children's current_dim_dt.
                            nde_1.Tag = New ArrayList

                            nde_1.Tag.Add(rowMbr(Constants.mcontCol_DimensionDepth)) 'Row Id

                            ' A row whose dimension value equals COL keeps the inherited header
                            ' kind; otherwise a column or row axis name becomes the matching
                            ' header constant, and any other value is kept as given.
                            If Val(Convert.ToString(rowMbr(Constants.mcontCol_Dimension))) = AxisOrienation.COL Then
                                nde_1.Tag.Add(current_dim_dt)
                            ElseIf current_dim_dt.Trim.ToLower = Constants.StringConst.ColAxis Then
                                nde_1.Tag.Add(Constants.StringConst.ColHeader)
                            ElseIf current_dim_dt.Trim.ToLower = Constants.StringConst.RowAxis Then
                                nde_1.Tag.Add(Constants.StringConst.RowHeader)
                            Else
                                nde_1.Tag.Add(current_dim_dt)
                            End If

                            nde_1.Tag.Add("")
                            nde_1.Tag.Add("")
                            ' The path is taken only after the node is attached, so it includes
                            ' all its ancestors.
                            nde_1.Tag.Add(tgv_taxonomy.FullPath(nde_1, "")) 'Tag XBRL LOC
                            nde_1.Tag.Add(rowMbr(Constants.mcontCol_DomainMemberName))
                            nde_1.Tag.Add(rowMbr(Constants.mcontCol_Dimension)) 'Dimension

                            ' Gray marks concepts that are neither abstract nor axis; both tests
                            ' always run, as And does not short-circuit.
                            If Convert.ToString(rowMbr(Constants.mcontCol_TaxonomyConcept)).Trim.ToLower.Contains(Constants.StringConst.Abstract) = False And Convert.ToString(rowMbr(Constants.mcontCol_TaxonomyConcept)).Trim.ToLower.Contains(Constants.StringConst.Axis) = False Then
                                nde_1.DefaultCellStyle.BackColor = Color.LightGray
                            End If

                            ' Only the first node seen for an id keeps its index path; later nodes
                            ' with the same id leave the entry as it is.
                            If _hashtable3.Item(CStr(nde_1.Tag(0))) Is Nothing Then
                                _hashtable3.Add(CStr(nde_1.Tag(0)), tgv_taxonomy.FullIndexPath(nde_1))
                            End If
                            _rowCounter += 1
                            Dim cmb As DataRowCollection = _schemaTable.Rows
                            ' The row takes the just-incremented counter as its own number and
                            ' row_open_close as its parent's; the ninth value stays empty and the
                            ' tenth and eleventh hold category and orientation.
                            Dim rw_Item_Factt As DataRow = cmb.Add(_rowCounter, Val(rowMbr(Constants.mcontCol_DimensionDepth)), row_open_close, Val(rowMbr(Constants.mcontCol_Ordinal)), rowMbr(Constants.mcontCol_DomainMember), rowMbr(Constants.mcontCol_Label), rowMbr(Constants.mcontCol_Name), nde_1.Tag(4), "", mlndCatName, mlndOrientation, Val(Convert.ToString(nde_1.Cells(Constants.CheckBoxColumnIndex).Value)))
                            _schemaTable.AcceptChanges()
                            ' Passing _rowCounter as row_open_close makes this row the parent of
                            ' the rows its children add; it is read right after this row's add,
                            ' before deeper calls raise it.
                            BuildTaxonomyNodes(nde_1, CInt(rowMbr(Constants.mcontCol_DimensionDepth)), dtRow, Convert.ToString(nde_1.Tag(1)), row_type, _rowCounter, mlndCatName, mlndOrientation)
                            If nde_1.HasChildren Then
                                nde_1.DefaultCellStyle.BackColor = Color.LightGray
                            End If


                        Catch ex As Exception
                        End Try
                    Next

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the children of id cmbIndex directly under chngNode, whether or not it already has
    ''' children, and recurses with each child's own id, carrying levelIndex, context and
    ''' aggregation text unchanged.
    ''' </summary>
    Private Sub BuildTaxonomyLevel(ByVal chngNode As TreeGridNode, ByVal cmbIndex As Integer, ByVal dtRow As DataTable, ByVal levelIndex As Integer, Optional ByVal row_open_close As Integer = 0, Optional ByVal text_context As String = "", Optional ByVal text_agr_func As String = "")
        Dim newRow As DataRow()
        Dim indxCnt As Integer
        Dim newNode As TreeGridNode
        If dtRow.Select(Constants.mcontCol_MemberName & " = " & cmbIndex.ToString).Length > 0 Then
            newRow = dtRow.Select(Constants.mcontCol_MemberName & " = " & cmbIndex.ToString)
            For indxCnt = 0 To newRow.Length - 1
                Dim tRow As DataRow = newRow(indxCnt)
                Try
                    Dim nde As TreeGridNode
                    nde = chngNode.Nodes.Add(tRow(Constants.mcontCol_DomainMember))

                    newNode = chngNode.Nodes.Item(chngNode.Nodes.Count - 1)
                    newNode.Tag = New ArrayList

                    newNode.Tag.Add(tRow(Constants.mcontCol_DimensionDepth)) 'Row Id

                    ' Here the header kind comes from the row's own orientation column rather than
                    ' from the parent, and the raw orientation is also kept as an eighth tag
                    ' entry.
                    If Convert.ToString(tRow(Constants.mcontCol_Orientation)).Trim.ToLower = Constants.StringConst.RowType Then
                        newNode.Tag.Add(Constants.StringConst.RowHeader)
                    ElseIf Convert.ToString(tRow(Constants.mcontCol_Orientation)).Trim.ToLower = Constants.StringConst.ColType Then
                        newNode.Tag.Add(Constants.StringConst.ColHeader)
                    Else
                        newNode.Tag.Add(tRow(Constants.mcontCol_Orientation))
                    End If

                    newNode.Tag.Add("")
                    newNode.Tag.Add("")
                    newNode.Tag.Add(tgv_taxonomy.FullPath(newNode, "")) 'Tag XBRL LOC
                    newNode.Tag.Add(tRow(Constants.mcontCol_DomainMemberName))
                    newNode.Tag.Add(tRow(Constants.mcontCol_Dimension)) 'Dimension
                    newNode.Tag.Add(tRow(Constants.mcontCol_Orientation))

                    If Convert.ToString(tRow(Constants.mcontCol_TaxonomyConcept)).Trim.ToLower.Contains(Constants.StringConst.Abstract) = False And Convert.ToString(tRow(Constants.mcontCol_TaxonomyConcept)).Trim.ToLower.Contains(Constants.StringConst.Axis) = False Then
                        newNode.DefaultCellStyle.BackColor = Color.LightGray
                    End If

                    If _hashtable3.Item(CStr(newNode.Tag(0))) Is Nothing Then
                        _hashtable3.Add(CStr(newNode.Tag(0)), tgv_taxonomy.FullIndexPath(newNode))
                    End If

                    ' Unlike _hashtable3, this key is the raw cell value rather than its string
                    ' form; a repeated id is not registered again but logged to _duplicateBuilder
                    ' as id, member and parent text.
                    If _expandedNodes.Item(tRow(Constants.mcontCol_DimensionDepth)) Is Nothing Then
                        _expandedNodes.Add(tRow(Constants.mcontCol_DimensionDepth), tgv_taxonomy.FullIndexPath(newNode))
                    Else
                        _duplicateBuilder.Append(tRow(Constants.mcontCol_DimensionDepth) & Constants.StringConst.Separator & tRow(Constants.mcontCol_DomainMember) & Constants.StringConst.Separator & newNode.Parent.Cells(0).Value & Constants.StringConst.NewLine)
                    End If

                    _rowCounter += 1
                    Dim cmb As DataRowCollection = _schemaTable.Rows

                    ' Here the ninth and eleventh values carry context and aggregation text and
                    ' the tenth is empty, whereas BuildTaxonomyNodes leaves the ninth empty.
                    Dim rw_Item_Factt As DataRow = cmb.Add(_rowCounter, Val(tRow(Constants.mcontCol_DimensionDepth)), row_open_close, Val(tRow(Constants.mcontCol_Ordinal)), tRow(Constants.mcontCol_DomainMember), tRow(Constants.mcontCol_Label), tRow(Constants.mcontCol_Name), newNode.Tag(4), text_context, "", text_agr_func, Val(Convert.ToString(newNode.Cells(Constants.CheckBoxColumnIndex).Value)))
                    _schemaTable.AcceptChanges()

                    BuildTaxonomyLevel(newNode, CInt(tRow(Constants.mcontCol_DimensionDepth)), dtRow, levelIndex, _rowCounter, text_context, text_agr_func)
                    If newNode.HasChildren Then
                        newNode.DefaultCellStyle.BackColor = Color.LightGray
                    End If

                Catch ex As Exception
                    ' A failing row is skipped; a node already added for it stays in the tree.
                    Continue For
                End Try

            Next
        Else
            ' With no child rows, only a node tagged as a level heading grows further;
            ' chngNode.Tag must already hold at least two entries here.
            If Convert.ToString(chngNode.Tag(1)) = Constants.StringConst.LevelHeading Then
                Dim levelRows As DataRow() = dtRow.Select(Constants.StringConst.LevelFilterPrefix & levelIndex.ToString & Constants.StringConst.LevelFilterSuffix, Constants.StringConst.SortOrder)
                For Each levelRow As DataRow In levelRows
                    ' The shared list is rebuilt for each level row, so it holds only that row's
                    ' child ids, in SortOrder.
                    _arrayList3 = New ArrayList
                    For Each childRow As DataRow In dtRow.Select(Constants.StringConst.ParentFilterPrefix & levelRow(Constants.mcontCol_DimensionDepth), Constants.StringConst.SortOrder)
                        _arrayList3.Add(childRow(Constants.mcontCol_DimensionDepth))
                    Next
                    For Each childId As Integer In _arrayList3
                        ' With row_type 3 and the heading's text as category; once the first id
                        ' has grown nodes, later ids land under those leaves, and text_agr_func
                        ' serves as the orientation.
                        BuildTaxonomyNodes(chngNode, childId, dtRow, Convert.ToString(chngNode.Tag(1)), 3, row_open_close, CStr(chngNode.Cells(0).Value), text_agr_func)
                    Next
                    If chngNode.HasChildren Then
                        chngNode.DefaultCellStyle.BackColor = Color.LightGray
                    End If
                Next
            End If
        End If
    End Sub
End Class
