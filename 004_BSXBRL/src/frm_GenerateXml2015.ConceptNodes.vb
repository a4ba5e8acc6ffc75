' Recursively builds the taxonomy tree grid from a flat table of label rows, where each row's
' "ref" names its parent concept. For each matching row it adds a child node and fills its cells
' from the label row, and from a taxonomy row and a relationship row when they are found. It then
' records index paths in _itemIndexes and _conceptIndexes, sets an English label and appends a
' flat row to dt_taxonomy. Finally it recurses with the row's conceptname as the next ref.
' _rowCounter is shared across all calls, so nodes and dt_taxonomy rows are numbered in
' depth-first order.
Imports System.IO
Imports System.Text
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports unvell.ReoGrid
Imports App

Partial Public Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recursion stops when no row of sourceTable has ref equal to refId. parentRowId carries the
    ''' parent's row number into each new dt_taxonomy row, and groupText is only passed on to the
    ''' recursive calls.
    ''' </summary>
    Private Sub AddTaxonomyNodes(ByVal parentNode As AdvancedDataGridView.TreeGridNode, ByVal refId As Integer, ByVal sourceTable As DataTable, Optional ByVal parentRowId As Integer = 0, Optional ByVal groupText As String = "", Optional ByVal sectionText As String = "")
        If sourceTable.Select("ref = '" & Convert.ToString(refId) & "'").Length > 0 Then
            For Each iLabel As DataRow In sourceTable.Select("ref = '" & Convert.ToString(refId) & "'")
                ' An exception abandons the rest of this row's work, including its subtree, but
                ' the loop moves on to the next row. A node already added stays in the grid.
                Try
                    Dim newNode = parentNode.Nodes.Add(New Object() {iLabel.Item("LineDescription")})
                    ' The node just added is the last one in the parent's Nodes, so it is fetched
                    ' by that index.
                    Dim childNode As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - 1)
                    childNode.SetValues(DGNames.Name.xe())
                    childNode.Cells(Fld.Name.V).Value = _rowCounter + 1
                    ' The node's full path is used three ways: as a LIKE pattern against taxonomy
                    ' names, as the Resourceid cell, and as the exact pathstring key into
                    ' Relationship.
                    Dim fName = tgv_Taxonomy.FullPath(childNode, "")
                    childNode.Cells(DGNames.NameSpace.xe).Value = Trim(Path.GetFileNameWithoutExtension(iLabel.Item("NameSpace")))
                    Dim iTaxNode As DataRow
                    ' When several taxonomy names contain the path, only the first match is used.
                    If ModelDataSet.Tables(T.ndtTaxonomy).Select("name like '%" & fName & "%'").Length > 0 Then
                        iTaxNode = ModelDataSet.Tables(T.ndtTaxonomy).Select("name like '%" & fName & "%'")(0)
                        childNode.Cells(DGNames.fileName.xe).Value = (iTaxNode.Item(Fld.filepath.V))
                        childNode.Cells(DGNames.tr.xe).Value = Trim(iLabel.Item(Fld.ContentType.V))
                        childNode.Cells(DGNames.Resource.xe).Value = Trim(iLabel.Item(Fld.actualmapping.V))
                        childNode.Cells(DGNames.NormalItem.xe).Value = Trim(iLabel.Item(Fld.NormalItem.V))
                        childNode.Cells(DGNames.NormalValue.xe).Value = Trim(iLabel.Item(Fld.NormalValue.V))
                        childNode.Cells(DGNames.Concept.xe).Value = Trim(iLabel.Item(Fld.ConceptDescriptionSRS.V))
                        childNode.Cells(DGNames.Comment.xe).Value = Trim(iLabel.Item(Fld.comment.V))

                        childNode.Cells(DGNames.labelRole.xe).Value = iTaxNode.Item(Fld.actualterm.V)
                        childNode.Cells(DGNames.Resourceid.xe).Value = fName
                        Dim file = ModelDataSet.Tables(T.Relationship).Select("pathstring='" & childNode.Cells(DGNames.Resourceid.xe).Value & "'")
                        childNode.Cells(DGNames.elementName.xe).Value = Trim(iLabel.Item(Fld.ActualTag.V))
                        If file.Length > 0 Then
                            iTaxNode = file(0)
                            ' The checks run in order and the first match wins. For example, a
                            ' definition containing both "Presentation" and "Calculation" sets
                            ' only DefaultPresentation, and one containing none of the three words
                            ' sets DefaultDisclosures.
                            If (StringMatcher.Contains(iTaxNode.Item("definition"), "Presentation") = True) Then
                                childNode.Cells(DGNames.DefaultPresentation.xe).Value = "True"
                            ElseIf StringMatcher.Contains(iTaxNode.Item("definition"), "General") = True Then
                                childNode.Cells(DGNames.DefaultGeneral.xe).Value = "True"
                            ElseIf StringMatcher.Contains(iTaxNode.Item("definition"), "Calculation") = True Then
                                childNode.Cells(DGNames.Defaultcalculation.xe).Value = "True"
                            Else
                                childNode.Cells(DGNames.DefaultDisclosures.xe).Value = "True"
                            End If
                        End If
                        childNode.Cells(DGNames.Filename.xe).Value = Trim(iTaxNode.Item(Fld.filepath.V))
                        childNode.Cells(DGNames.labelRole.xe).Value = iTaxNode.Item(Fld.actualterm.V)
                        childNode.Cells(DGNames.role.xe).Value = Trim(iLabel.Item("RoleId"))
                        childNode.Cells(DGNames.fileName.xe).Value = Trim(iLabel.Item(Fld.filepath.V))
                        childNode.Cells(DGNames.DTS.xe).Value = Trim(iLabel.Item(Fld.textfiletype.V))
                        childNode.Cells(DGNames.Resource.xe).Value = iLabel.Item(Fld.actualmapping.V)
                    Else
                        ' With no taxonomy match, the flag comes from the label's actualmapping
                        ' text. Here no Disclosures default is set when none of the three words
                        ' appear.
                        If StringMatcher.Contains(TextNormalizer.Normalize(iLabel.Item(Fld.actualmapping.V)), "Presentation") = True Then
                            childNode.Cells(DGNames.DefaultPresentation.xe).Value = "True"
                        ElseIf StringMatcher.Contains(TextNormalizer.Normalize(iLabel.Item(Fld.actualmapping.V)), "General") = True Then
                            childNode.Cells(DGNames.DefaultGeneral.xe).Value = "True"
                        ElseIf StringMatcher.Contains(TextNormalizer.Normalize(iLabel.Item(Fld.actualmapping.V)), "Calculation") = True Then
                            childNode.Cells(DGNames.Defaultcalculation.xe).Value = "True"
                        End If
                        childNode.Cells(DGNames.tr.xe).Value = ""
                        childNode.Cells(DGNames.tr.xe).Value = ""
                        childNode.Cells(DGNames.fileName.xe).Value = Trim(iLabel.Item(Fld.filepath.V))
                        childNode.Cells(DGNames.Resourceid.xe).Value = fName
                        childNode.Cells(DGNames.Resource.xe).Value = Trim(iLabel.Item(Fld.actualmapping.V))
                        childNode.Cells(DGNames.DTS.xe).Value = Trim(iLabel.Item(Fld.textfiletype.V))
                    End If

                    FillRootNodeCells(childNode)
                    ' The style is applied only when the mapping contains all three words:
                    ' balance, credit and debit.
                    If StringMatcher.Contains(TextNormalizer.Normalize(iLabel.Item("actualmapping")), "balance") = True And StringMatcher.Contains(TextNormalizer.Normalize(iLabel.Item("actualmapping")), "credit") = True And StringMatcher.Contains(TextNormalizer.Normalize(iLabel.Item("actualmapping")), "debit") = True Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(childNode), NodeStyleColorProvider.CreateDefault())
                    End If
                    ' Only the first node seen for a given Tag keeps its index path.
                    If _itemIndexes(childNode.Tag) Is Nothing Then
                        _itemIndexes(childNode.Tag) = tgv_Taxonomy.FullIndexPath(childNode)
                    End If
                    ' A repeated concept keeps the index path of its first node. Each repeat is
                    ' logged to _xmlBuilder as "concept===description===parent cell 1===" followed
                    ' by a newline.
                    If _conceptIndexes(iLabel.Item("conceptname")) Is Nothing Then
                        _conceptIndexes(iLabel.Item("conceptname")) = tgv_Taxonomy.FullIndexPath(childNode)
                    Else
                        _xmlBuilder.Append(iLabel.Item("conceptname") & "===" & iLabel.Item("LineDescription") & "===" & parentNode.Cells(1).Value & "===" & vbNewLine)
                    End If
                    ' Cell 0 first held LineDescription and is cleared here. It is then set to the
                    ' English VALUE from the Language table for the concept in cell 1, so a
                    ' concept with no English row shows an empty cell 0.
                    Try
                        childNode.Cells(0).Value = ""
                        Dim iLabels = ModelDataSet.Tables(T.Language)
                        If iLabels.Select("conceptname='" & childNode.Cells(1).Value & "' and lan='en'").Length > 0 Then
                            Dim dr = ModelDataSet.Tables(T.Language).Select("conceptname='" & childNode.Cells(1).Value & "' and lan='en'")(0)
                            childNode.Cells(0).Value = Trim(dr.Item("VALUE"))
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        childNode.Cells(0).Value = ""
                        Dim iLabels = ModelDataSet.Tables(T.Language)
                        If iLabels.Select("conceptname='" & childNode.Cells(1).Value & "' and lan='en'").Length > 0 Then
                            Dim dr = ModelDataSet.Tables(T.Language).Select("conceptname='" & childNode.Cells(1).Value & "' and lan='en'")(0)
                            childNode.Cells(0).Value = Trim(dr.Item("VALUE"))
                        End If
                    Catch ex As Exception
                    End Try

                    ' The counter is bumped only now, after the node cell was given _rowCounter +
                    ' 1, so the dt_taxonomy row number equals the node's number. For example, a
                    ' counter of 4 gives the node 5, and the row is also 5.
                    _rowCounter += 1
                    Dim nr = New Object() {_rowCounter, Trim(iLabel.Item("conceptname")), Trim(iLabel.Item("LineDescription")), Trim(iLabel.Item("arcncName")), iTaxNode.Item("arcncName"), Path.GetFileNameWithoutExtension(iLabel.Item("NameSpace")),
                        Trim(iLabel.Item("labelrolE")), iLabel.Item("actualTag"), (iLabel.Item(Fld.ContentType.V)), fName, Trim(DirectCast(parentNode.Parent.Cells(0), DataGridViewCell).Value), parentRowId,
                        parentNode.Cells(DGNames.Resource.xe).Value, Trim(iLabel.Item("actuallabel")), sectionText, Nothing, childNode.Cells(DGNames.Resourceid.xe).Value, childNode.Cells(DGNames.fileName.xe).Value, iLabel.Item(Fld.ConceptDescriptionSRS.V), childNode.Parent.Cells(DGNames.DepthId.xe).Value}
                    Dim newRow = dt_taxonomy.Rows.Add(nr)
                    ' Accepting changes after each add leaves every dt_taxonomy row in the
                    ' Unchanged state.
                    TableChangesAccepter.AcceptChanges(dt_taxonomy)
                    ' The children are the rows whose ref equals this concept name, which is
                    ' converted to the Integer refId. The new row's number becomes their
                    ' parentRowId.
                    AddTaxonomyNodes(childNode, iLabel.Item("conceptname"), sourceTable, _rowCounter, groupText, sectionText)
                    ' This runs after the recursion, so the style goes only to nodes that actually
                    ' received children.
                    If childNode.HasChildren = True Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(childNode), NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub
End Class
