' Builds the taxonomy tree grid recursively from a parent/child DataTable. It adds one grid node
' for each child row of a given parent id and then descends into each new node. Each node's Tag
' ArrayList holds the child id, a display label, resource values, its full path, weight, use and
' preferred label, and its label text comes from the Labels table. Every added node also appends a
' row to _resultTable, numbered by the shared RowCounter, and that number is passed down as the
' parent reference for deeper rows. Nodes whose tag names no link element also pull in the
' grandchild branches of i through PopulateTree.
Imports System.Runtime.InteropServices
Imports DevExpress.Office
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet

Partial Public Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' f is the parent id whose child rows become nodes under e; i names a second parent whose
    ''' grandchildren are pulled in through PopulateTree; o is e's _resultTable row number; s and w
    ''' are copied into rows and passed on unchanged.
    ''' </summary>
    Private Sub PopulateTaxonomyNodes(e As AdvancedDataGridView.TreeGridNode, f As Integer, g As DataTable, i As Integer, Optional o As Integer = 0, Optional s As String = "", Optional w As String = "")


        If g.Select("parent=" & f).Length > 0 Then
            ' Because And does not short-circuit, every Contains test and HasRecords(f) always
            ' run. For each row under i, taken in order, the ids of its own children are collected
            ' first, and each one is then handed to PopulateTree under e.
            If CStr(e.Tag(0)).ToLower.Contains(LCase("linkbaseref")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("loc")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("roleRef")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("definitionLink")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("definitionArc")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("presentationLink")) = False And HasRecords(f) = False Then
                For Each j In g.Select("parent='" & i & "'", "order ASC")
                    _historyList = New ArrayList
                    For Each k In g.Select("parent=" & j.Item("child"), "order ASC")
                        _historyList.Add(k.Item("child"))
                    Next
                    For Each p As Integer In _historyList
                        PopulateTree(e, p, g, CStr(e.Tag(0)), 1, o, CStr(e.Cells(0).Value), w)
                    Next
                    If e.HasChildren Then DirectCast(e, AdvancedDataGridView.TreeGridNode).Expand()
                Next
            End If
            For Each ii In g.Select("parent=" & f)


                Dim visbb As Boolean = False
                ' Rows matching any of these type, kind or group words are flagged. They are kept
                ' only if Concepts has rows whose parent is their child id, and they are removed
                ' again below if they end up with no child nodes.
                If Trim(CStr(ii.Item("type"))).ToLower.Contains("concept") Or Trim(CStr(ii.Item("type"))).ToLower.Contains("loc") Or Trim(CStr(ii.Item("type"))).ToLower.Contains(LCase("label")) Or Trim(CStr(ii.Item("type"))).ToLower.Contains(LCase("roleRef")) Or Trim(CStr(ii.Item("type"))).ToLower.Contains(LCase("reference")) Or Trim(CStr(ii.Item("type"))).ToLower.Contains(LCase("dimention")) Or Trim(CStr(ii.Item("kind"))).ToLower.Contains(LCase("table")) Or Trim(CStr(ii.Item("group"))).ToLower.Contains(LCase("stack")) Then
                    visbb = True
                    If _dataSet.Tables("Concepts").Select("parent=" & Trim(CStr(ii.Item("child")))).Length = 0 Then Continue For
                End If
                ' Any exception in this block is swallowed, so a failing row is skipped silently,
                ' possibly after its node has already been added to e.
                Try


                    e.Nodes.Add(ii.Item("elr"))
                    Dim fx As AdvancedDataGridView.TreeGridNode = e.Nodes(e.Nodes.Count - 1)
                    ' The Tag layout built here is: 0 child id, 1 display label (later replaced by
                    ' the label role), 2 resource name, 3 name type, 4 full path, 5 weight, 6 use,
                    ' 7 preferred label, 8 empty string.
                    fx.Tag = New ArrayList
                    fx.Tag.Add(ii.Item("child"))
                    Dim ck As String = tgv_Taxonomy.FullPath(fx, "")


                    ' The full path goes into the MLANG filter without quotes. A matching RESOURCE
                    ' row supplies numeric name and nametype through Val; otherwise both are 0.
                    If _dataSet.Tables("Resources").Select("ITTYPE='RESOURCE' AND MLANG=" & CStr(ck) & "").Length > 0 Then
                        Dim row As DataRow = _dataSet.Tables("Resources").Select("ITTYPE='RESOURCE' AND MLANG=" & CStr(ck) & "")(0)
                        ' For example, a preferred label of " Label1 " trims and lowers to
                        ' "label1" and stores the first fixed Arabic word. Any other value is
                        ' stored as it is.
                        If Trim(CStr(ii.Item("preferred label"))).ToLower = "label1" Then
                            fx.Tag.Add("ناطق")
                        ElseIf Trim(CStr(ii.Item("preferred label"))).ToLower = "label2" Then
                            fx.Tag.Add("فصيح")
                        Else
                            fx.Tag.Add(ii.Item("preferred label"))
                        End If

                        fx.Tag.Add(Val(CStr(row.Item("name"))))
                        fx.Tag.Add(Val(CStr(row.Item("nametype"))))
                        fx.Tag.Add(ck)
                        fx.Tag.Add(ii.Item("weight"))
                        fx.Tag.Add(ii.Item("use"))
                        fx.Tag.Add(ii.Item("preferred label"))
                        fx.Tag.Add("")

                    Else
                        If Trim(CStr(ii.Item("preferred label"))).ToLower = "label1" Then
                            fx.Tag.Add("ناطق")
                        ElseIf Trim(CStr(ii.Item("preferred label"))).ToLower = "label2" Then
                            fx.Tag.Add("فصيح")
                        Else
                            fx.Tag.Add(ii.Item("preferred label"))
                        End If

                        fx.Tag.Add(0)
                        fx.Tag.Add(0)
                        fx.Tag.Add(ck)
                        fx.Tag.Add(ii.Item("weight"))
                        fx.Tag.Add(ii.Item("use"))
                        fx.Tag.Add(ii.Item("preferred label"))
                        fx.Tag.Add("")
                    End If

                    ' Only the first node seen for a given tag value is indexed in NodeIndex.
                    If NodeIndex(fx.Tag(0)) Is Nothing Then
                        NodeIndex.Add(fx.Tag(0), tgv_Taxonomy.FullIndexPath(fx))
                    End If

                    ' The same child id can appear under several parents. The first keeps its
                    ' index path, and each later one is logged as child, elr and parent text
                    ' followed by a backslash.
                    If _nodePaths(ii.Item("child")) Is Nothing Then
                        _nodePaths.Add(ii.Item("child"), tgv_Taxonomy.FullIndexPath(fx))
                    Else
                        _logBuilder.Append(ii.Item("child") & "" & ii.Item("elr") & "" & fx.Parent.Cells(0).Value & "\")
                    End If
                    If Not visbb Then
                        Dim dr As DataRow
                        Try
                            ' The cell is cleared first and then filled from the original-language
                            ' label. The current-language label, looked up second, overrides it
                            ' whenever one exists, and each lookup fails silently on its own.
                            fx.Cells(17).Value = ""
                            If _dataSet.Tables("Labels").Select("lable='" & CStr(fx.Tag(0)) & "' AND MLANG=" & AppHelpers.AppSettings.Original).Length > 0 Then
                                dr = _dataSet.Tables("Labels").Select("lable='" & CStr(fx.Tag(0)) & "' AND MLANG=" & AppHelpers.AppSettings.Original)(0)
                                fx.Cells(17).Value = Trim(CStr(dr.Item("text")))
                                fx.Tag(1) = Trim(CStr(dr.Item("role")))
                            End If

                        Catch ex As Exception
                        End Try
                        Try

                            If _dataSet.Tables("Labels").Select("lable='" & CStr(fx.Tag(0)) & "' AND MLANG=" & AppHelpers.AppSettings.Current).Length > 0 Then
                                dr = _dataSet.Tables("Labels").Select("lable='" & CStr(fx.Tag(0)) & "' AND MLANG=" & AppHelpers.AppSettings.Current)(0)
                                fx.Cells(17).Value = Trim(CStr(dr.Item("text")))
                                fx.Tag(1) = Trim(CStr(dr.Item("role")))
                            End If
                        Catch ex As Exception
                        End Try
                    End If


                    ' For example, with RowCounter at 5 this row gets number 6 and parent o. The
                    ' recursive call passes 6 as o, so the rows for this node's children point
                    ' back to row 6.
                    RowCounter += 1
                    _resultTable.Rows.Add(RowCounter, Val(ii.Item("child")), o, Val(ii.Item("order")), ii.Item("elr"), ii.Item("from"), ii.Item("to"), fx.Tag(1), s, "", w, 0)
                    fx.Cells(30).Value = s & "-" & ii.Item("elr")
                    _resultTable.AcceptChanges()

                    PopulateTaxonomyNodes(fx, CInt(ii.Item("child")), g, i, RowCounter, s, w)

                    ' A flagged node left without children is removed from the tree, but its
                    ' _resultTable row stays.
                    If fx.HasChildren Then
                        DirectCast(fx, AdvancedDataGridView.TreeGridNode).Expand()
                    ElseIf visbb = True Then
                        e.Nodes.Remove(fx)
                    End If

                Catch ex As Exception
                End Try
            Next
        Else
            ' When f has no child rows, the grandchild branches of i are still pulled in for nodes
            ' that name no link element, here without the HasRecords check.
            If CStr(e.Tag(0)).ToLower.Contains(LCase("linkbaseref")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("loc")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("roleRef")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("definitionLink")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("definitionArc")) = False And CStr(e.Tag(0)).ToLower.Contains(LCase("presentationLink")) = False Then
                For Each j In g.Select("parent='" & i & "'", "order ASC")
                    _historyList = New ArrayList
                    For Each k In g.Select("parent=" & j.Item("child"), "order ASC")
                        _historyList.Add(k.Item("child"))
                    Next
                    For Each p As Integer In _historyList
                        PopulateTree(e, p, g, CStr(e.Tag(0)), 1, o, CStr(e.Cells(0).Value), w)
                    Next
                    If e.HasChildren Then DirectCast(e, AdvancedDataGridView.TreeGridNode).Expand()
                Next
            End If
        End If
    End Sub
End Class
