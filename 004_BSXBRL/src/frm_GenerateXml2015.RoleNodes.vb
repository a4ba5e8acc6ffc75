' Builds the taxonomy tree grid recursively from a table of taxonomy rows. For a parent row it
' selects the child rows whose Parent equals that row's SRNO, ordered by Srno, and adds a grid
' node for each child that passes the filter. It also appends a matching row to dt_taxonomy and
' then recurses into that child, so the tree is built depth first. The shared counter _rowCounter
' gives each added node its id. _itemIndexes and _conceptIndexes keep one index path and file
' prefix per first-cell value.
Imports WebControlCS
Imports System.Math

Partial Public Class frm_GenerateXml2015
    Inherits Form

    Private Sub PopulateTreeNodes(row As DataRow, ByVal trg As AdvancedDataGridView.TreeGridNode, ByVal taxonomyRows As DataTable, Optional ByVal roleType As String = "", Optional ByVal totalSibling As Integer = 0)
        Try

            Dim drChields() As DataRow
            If roleType = "" Then
                drChields = taxonomyRows.Select("[Parent]=" & CDec(row("SRNO")) & "", "Srno")
            Else
                ' The RoleType filter only applies at the level where roleType is passed, because
                ' the recursive call below passes an empty roleType.
                drChields = taxonomyRows.Select("RoleType='" & "" & roleType & "" & "' AND [Parent]=" & CDec(row("SRNO")) & "", "Srno")
            End If

            For Each drChild As DataRow In drChields
                ' A failure on one child is shown here; that child is skipped and its siblings
                ' are still processed.
                Try
                    Dim addchild As Boolean = True

                    ' VB's And binds tighter than Or, so this reads as (Not(...) And (index 1 Or
                    ' srno "12013")) Or statement "4022". A row with statement "4022" is therefore
                    ' always added.
                    If Not (CDec(drChild("ispure")) = 1 Or (NatureOfReport = "Financial Statements of Companies (other than Banking Companies)" And CDec(drChild("rik")) = 0) Or _columnList.Count = 0) And (WebCombo1.SelectedIndex = 1 Or drChild("srno") = "12013") Or drChild("statement") = "4022" Then
                        Dim nn As AdvancedDataGridView.TreeGridNode
                        nn = trg.Nodes.Add(CStr(drChild("refNo")))
                        ' The node just added is the last one in Nodes, so this is the same node
                        ' as nn.
                        Dim trgChild As AdvancedDataGridView.TreeGridNode = trg.Nodes(trg.Nodes.Count - 1)

                        Dim html As String = CStr(drChild("Tag"))

                        If CStr(drChild("Domain")).ToUpper = "YES" Then
                            _savePath = CStr(drChild("RoleType"))
                            ' IndexOf returns -1 when Tag has no "<b>", and Insert then throws.
                            ' The inner Catch shows the error and skips that child.
                            html = CType(drChild("Tag"), String).Insert(CType(drChild("Tag"), String).IndexOf("<b>"), "<b> <ShowDomainName> </b>")
                        End If
                        trgChild.Cells.Item(1).Value = html

                        ' The counter is raised before the row is added, so the new row's id
                        ' equals _rowCounter. That same value is passed to the children as their
                        ' totalSibling, so each child's third column holds its parent's id.
                        _rowCounter += 1
                        Dim nodeDr As DataRow = dt_taxonomy.Rows.Add(_rowCounter, CStr(drChild("srno")), totalSibling, CStr(drChild("label")),
                                                                     trgChild.Cells(0).Value, NullNot(drChild("srNumber")), drChild("Balance"), CStr(drChild("refNo")), CStr(drChild("elementName")),
                                                                     CDec(drChild("isAbstract")), CStr(CDec(drChild("isAdditional"))), CStr(CDec(drChild("ispure"))), CStr(drChild("SchemaInstanceId")),
                                                                     CStr(drChild("InstanceId")), CStr(CDec(drChild("ForOfficeUse"))), IIf(MultiPeriods = True, 1, 0), RoleId, CStr(drChild("periodType")))

                        PopulateTreeNodes(drChild, trgChild, taxonomyRows, "", _rowCounter)

                        If trgChild.HasChildren = True Then
                            ' The Is Nothing check keeps the first entry for a key, so a later
                            ' node with the same first-cell value does not overwrite it.
                            If _itemIndexes(CStr(trgChild.Cells(0).Value)) Is Nothing Then
                                _itemIndexes.Add(CStr(trgChild.Cells(0).Value), tgv_Taxonomy.FullIndexPath(trgChild))
                            End If
                            If _conceptIndexes(CStr(trgChild.Cells(0).Value)) Is Nothing Then
                                _conceptIndexes.Add(CStr(trgChild.Cells(0).Value), _filePrefix)
                            End If
                        Else
                            If addchild = False Then
                                trg.Nodes.Remove(trgChild)
                            Else
                                If _itemIndexes(CStr(trgChild.Cells(0).Value)) Is Nothing Then
                                    _itemIndexes.Add(CStr(trgChild.Cells(0).Value), tgv_Taxonomy.FullIndexPath(trgChild))
                                End If
                                If _conceptIndexes(CStr(trgChild.Cells(0).Value)) Is Nothing Then
                                    _conceptIndexes.Add(CStr(trgChild.Cells(0).Value), _filePrefix)
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Next
        Catch ex As Exception
            ' LoadTaxonomyTree drops exceptions, so a failed child selection is shown here rather
            ' than leaving this subtree silently missing.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
