' Builds a tree grid from a flat entity table by recursively attaching, under each node, the rows
' whose parententityid equals that node's entity id. Each new node carries a positional property
' list in its Tag. It takes its display text from the "ValueTable" row matching its full path and
' its summary label from rows matching its entity id, and it sums default-unit values into its
' cells. Along the way it records index paths in _conceptNodes and _elementNodes and appends one
' row per node to _dataTable under the shared _rowCounter. UpdateNodeSummary must run after Tag(0)
' is set, because it filters on it.
Imports System.Text
Imports AdvancedDataGridView
Imports App

Partial Class Frm_Design
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The walk is depth-first: each child is built, recorded and recursed into before its next
    ''' sibling, so _rowCounter numbers rows in pre-order. parentCoa is the _rowCounter of the
    ''' parent's row (0 at the top), which lets _dataTable rows point at their parent row.
    ''' </summary>
    Private Sub LoadNodes(ByVal e As TreeGridNode, ByVal parentEntityId As Integer, ByVal dt As DataTable, Optional ByVal parentCoa As Integer = 0, Optional ByVal perParentName As String = "", Optional ByVal labelSrl As String = "")
        Dim eleCount As Integer
        ' The filter is numeric, so no quoting is needed; when no rows match, nothing is added and
        ' the recursion stops here.
        eleCount = dt.Select("parententityid = " + parentEntityId.ToString).Length
        If eleCount > 0 Then

            Dim dr() As DataRow
            dr = dt.Select("parententityid = " + parentEntityId.ToString)

            For counter As Integer = 0 To dr.Length - 1
                Dim currRow As DataRow
                currRow = dr(counter)
                Try

                    Dim cNodeColl As TreeGridNodeCollection = e.Nodes
                    Dim cNode As TreeGridNode
                    cNode = cNodeColl.Add(currRow("entityname"))
                    Dim currNode As TreeGridNode
                    ' The node just added is the last one in e.Nodes, so it is read back by index.
                    currNode = e.Nodes(e.Nodes.Count - 1)

                    ' Tag is a positional list: 0 entity id, 1 control type (blank for textbox and
                    ' dropdown), 2 labelsrl, 3 controlid, 4 full path, 5 mandatory, 6 datatype, 7
                    ' raw control type, 8 cellsize. Both branches below must add entries in this
                    ' same order.
                    currNode.Tag = New ControlProperty

                    currNode.Tag.Add(currRow("entityid"))
                    Dim currIndexPath As String
                    currIndexPath = tgv_Taxonomy.FullPath(currNode, "")
                    currNode.Cells(0).Value = currRow("internaltext")


                    ' Single quotes in the path are doubled for the Select expression, so a path
                    ' a'b is matched as 'a''b'. Only the first matching ValueTable row is used.
                    If _dataSet.Tables("ValueTable").Select("entcode ='" & currIndexPath.Replace("'", "''") & "'").Length > 0 Then
                        Dim cRrow As DataRow = _dataSet.Tables("ValueTable").Select("entcode ='" & currIndexPath.Replace("'", "''") & "'")(0)


                        If CStr(Utils.CheckStr(currRow("controltype"))).ToLower() = "textbox" Then
                            currNode.Tag.Add("")
                        ElseIf CStr(Utils.CheckStr(currRow("controltype"))).ToLower() = "dropdown" Then
                            currNode.Tag.Add("")
                        Else
                            currNode.Tag.Add(currRow("controltype"))
                        End If


                        currNode.Tag.Add(Val(Utils.CheckStr(cRrow("labelsrl"))))
                        currNode.Tag.Add(Val(Utils.CheckStr(cRrow("controlid"))))
                        currNode.Tag.Add(currIndexPath)
                        currNode.Tag.Add(currRow("mandatory"))
                        currNode.Tag.Add(currRow("datatype"))
                        currNode.Tag.Add(currRow("controltype"))
                        currNode.Tag.Add(Val(Utils.CheckStr(cRrow("cellsize"))))

                        ' A non-empty internaltext stored in ValueTable overrides the entity's own
                        ' internaltext set above.
                        If CStr(Utils.CheckStr(cRrow("internaltext"))) <> "" Then
                            currNode.Cells(0).Value = Replace(Replace(Replace(Replace(Replace(CStr(Utils.CheckStr(cRrow("internaltext"))), "", ""), "", ""), "", ""), "", ""), "", "")
                        Else
                            currNode.Cells(0).Value = Replace(Replace(Replace(Replace(Replace(CStr(Utils.CheckStr(currNode.Cells(0).Value)), "", ""), "", ""), "", ""), "", ""), "", "")
                        End If
                    Else
                        If CStr(Utils.CheckStr(currRow("controltype"))).ToLower() = "textbox" Then
                            currNode.Tag.Add("")
                        ElseIf CStr(Utils.CheckStr(currRow("controltype"))).ToLower() = "dropdown" Then
                            currNode.Tag.Add("")
                        Else
                            currNode.Tag.Add(currRow("controltype"))
                        End If

                        ' With no ValueTable row, labelsrl, controlid and cellsize become 0, so
                        ' the Tag still has nine entries.
                        currNode.Tag.Add(0)
                        currNode.Tag.Add(0)
                        currNode.Tag.Add(currIndexPath)
                        currNode.Tag.Add(currRow("mandatory"))
                        currNode.Tag.Add(currRow("datatype"))
                        currNode.Tag.Add(currRow("controltype"))
                        currNode.Tag.Add(0)

                        currNode.Cells(0).Value = Replace(Replace(Replace(Replace(Replace(CStr(Utils.CheckStr(currNode.Cells(0).Value)), "", ""), "", ""), "", ""), "", ""), "", "")
                    End If

                    UpdateNodeSummary(currNode)

                    ' Only the first node seen for a given entity id is recorded; later nodes with
                    ' that id do not replace its index path.
                    If _conceptNodes(currNode.Tag(0)) Is Nothing Then
                        _conceptNodes.Add(currNode.Tag(0), tgv_Taxonomy.FullIndexPath(currNode))
                    End If

                    If _elementNodes(currRow("entityid")) Is Nothing Then
                        _elementNodes.Add(currRow("entityid"), tgv_Taxonomy.FullIndexPath(currNode))
                    Else
                        ' A repeated entity id is appended to _pathBuilder as id~name~parent
                        ' text~CP~||; the parent here is e.
                        _pathBuilder.Append(currRow("entityid") & "~" & currRow("entityname") & "~" & currNode.Parent.Cells(0).Value & "~CP~||")
                    End If


                    Dim dr_Exceptions_PE_E() As DataRow


                    ' The filter joins the ParentEntity match on Tag(0) with text from
                    ' AppSettings.DefaultDateFormat.
                    dr_Exceptions_PE_E = _dataSet.Tables("DefaultUnits").Select("ParentEntity = '" & CStr(currNode.Tag(0)) & "'" & AppSettings.DefaultDateFormat)


                    For counter_DEx As Integer = 0 To dr_Exceptions_PE_E.Length - 1

                        Dim drDex As DataRow = dr_Exceptions_PE_E(counter_DEx)

                        Dim dgTmp As DataGridViewCell = currNode.Cells(3)

                        ' Each matching row adds its CalculationRelationShip to the current value
                        ' of cell 3; for example, an existing 1 plus rows of 2 and 3 gives 6.
                        Dim val As Double = Utils.CheckDbl(currNode.Cells(3).Value) + Utils.CheckDbl(drDex("CalculationRelationShip"))


                        dgTmp.Value = Utils.CheckDblStr(val)


                    Next

                    If _dataSet.Tables("DefaultUnits").Select("ParentEntity = '" & CStr(currNode.Tag(0)) & "'" & AppSettings.DefaultDateFormat).Length > 0 Then
                        ' Cell 4 gets the formatted total only when at least one matching row
                        ' exists.
                        currNode.Cells(4).Value = FormatDefaultValue(CStr(currNode.Cells(3).Value))
                    End If


                    Dim dr_Exceptions() As DataRow


                    dr_Exceptions = _dataSet.Tables("DefaultUnits").Select("ParentEntity = '" & CStr(currNode.Tag(0)) & "'" & AppSettings.DefaultNumberFormat)


                    ' Cell 5 is accumulated the same way using the number-format filter, and cell
                    ' 6 gets its formatted total.
                    For counter_Ex As Integer = 0 To dr_Exceptions.Length - 1

                        Dim drEx As DataRow = dr_Exceptions(counter_Ex)

                        Dim dgTmp As DataGridViewCell = currNode.Cells(5)

                        Dim val As Double = Utils.CheckDbl(currNode.Cells(5).Value) + Utils.CheckDbl(drEx("CalculationRelationShip"))


                        dgTmp.Value = Utils.CheckDblStr(val)


                    Next

                    If _dataSet.Tables("DefaultUnits").Select("ParentEntity = '" & CStr(currNode.Tag(0)) & "'" & AppSettings.DefaultNumberFormat).Length > 0 Then
                        currNode.Cells(6).Value = FormatDefaultValue(CStr(currNode.Cells(5).Value))
                    End If


                    _rowCounter = _rowCounter + 1
                    ' The row holds the new _rowCounter, the entity and parent ids, the parent's
                    ' row number, Tag(0) and the cell 3 total.
                    Dim loopDr As DataRow = _dataTable.Rows.Add(_rowCounter, Utils.CheckDbl(currRow("entityid")), parentCoa, Utils.CheckDbl(currRow("parententityid")),
                                                                currRow("entityname"),
                                                                currRow("nodetype"),
                                                                currRow("header"),
                                                                currNode.Tag(0),
                                                                perParentName,
                                                                "",
                                                                labelSrl,
                                                                Val(Utils.CheckStr(currNode.Cells(3).Value)))


                    _dataTable.AcceptChanges()
                    ' The recursion passes this node's row number as parentCoa; perParentName and
                    ' labelSrl are passed down unchanged.
                    LoadNodes(currNode, CInt(currRow("entityid")), dt, _rowCounter, perParentName, labelSrl)

                    If currNode.HasChildren Then
                        ' After the real children are loaded, a blank TreeGridNode is appended to
                        ' any node that received children.
                        currNode.Nodes.Add(New TreeGridNode)
                    End If
                Catch ex As Exception
                    ' A failure skips the rest of this row's steps and its subtree, but a node
                    ' already added stays in the grid, and the loop moves on to the next sibling.
                    System.Diagnostics.Trace.TraceError("LoadNodes: row " & counter.ToString() & " under parent " & parentEntityId.ToString() & " was not fully loaded. " & ex.ToString())
                End Try
            Next
        End If


    End Sub

    ''' <summary>
    ''' Sets cell 1 to labeltext from the first ValueTable row whose parentid equals the node's
    ''' Tag(0), or to an empty string when no row matches.
    ''' </summary>
    Private Sub UpdateNodeSummary(ByRef e As TreeGridNode)
        Dim valueTable As DataTable = _dataSet.Tables("ValueTable")
        Dim filter As String = "parentid = '"
        Dim rows() As DataRow = valueTable.Select(filter & CStr(e.Tag(0)) & "'")
        If rows.Length > 0 Then
            e.Cells(1).Value = Utils.CheckStr(rows(0)("labeltext"))
            Return
        End If
        e.Cells(1).Value = ""
    End Sub
End Class
