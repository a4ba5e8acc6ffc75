' Builds the taxonomy tree in tgv_Taxonomy for one item of the table passed in. It creates a tree
' node for each matching row, fills the node's Tag list from the mgBwb and mgVal tables, records
' the node's index path, and appends a row to ResultTable. It then calls itself with the new node
' as parent. Separately, it hands the child items of every row in the given dimension key to
' PopulateNodes. RowSequence and ResultTable are shared with the rest of the form, and each new
' row stores the sequence of the row that called it.
Imports Microsoft.mshtml
Imports System.Runtime.InteropServices
Imports WebControl

Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameter o is the RowSequence of the parent row. Parameters s and w are copied unchanged
    ''' into ResultTable and recursive calls. Parameter i selects the rows whose KeyDimKro children
    ''' are sent to PopulateNodes.
    ''' </summary>
    Private Sub AddTaxonomyNodes(ByVal e As AdvancedDataGridView.TreeGridNode, ByVal f As Integer, ByVal g As DataTable, ByVal i As Integer, Optional ByVal o As Integer = 0, Optional ByVal s As String = "", Optional ByVal w As String = "")
        Dim ff As AdvancedDataGridView.TreeGridNode
        If g.Select("Itm_ID=" & f).Length > 0 Then
            ' Entry 4 of the parent's Tag, which holds the full path for nodes built below, must
            ' contain none of these markers. HasRequiredContent must also accept the item before
            ' the dimension children are populated.
            If (CStr(e.Tag(4)).ToUpper.Contains(UCase("Taxa_TRUE")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("D*")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("P70.Dp.Insii.htm")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("Check")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("Hidden")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("EName")) = False) And (HasRequiredContent(f) = True) Then
                For Each r As DataRow In g.Select("KeyDimKro = " & i & "", "")
                    ' _nodeList is a shared field and is rebuilt for each dimension row. Only the
                    ' ids of that row's direct children reach PopulateNodes.
                    _nodeList = New ArrayList

                    Dim ak As DataRow() = g.Select("Itm_MPar=" & r("Itm_ID"), "")
                    For Each k As DataRow In ak
                        _nodeList.Add(k("Itm_ID"))
                    Next

                    For Each b As Integer In _nodeList
                        PopulateNodes(e, b, g, CStr(e.Tag(0)), 0, o, CStr(e.Cells(4).Value), w)
                    Next

                    If e.HasChildren Then e.Expand()
                Next
            End If
            For Each r As DataRow In g.Select("Itm_ID=" & f)
                Dim ck As Boolean = False

                ' ck marks rows tagged as hidden, dimension or special-page entries. Such rows get
                ' no values below, and they are dropped unless they end up with children.
                If CStr(r("Attr_Bwb")).Trim.ToUpper.Contains("J*") Or CStr(r("Attr_Bwb")).Trim.ToUpper.Contains("D*") Or CStr(r("Attr_Bwb")).Trim.ToUpper.Contains(UCase("P70.Dp.Tube.htm")) Or CStr(r("Attr_Bwb")).Trim.ToUpper.Contains(UCase("P70.Dp.Insii.htm")) Or CStr(r("Attr_Bwb")).Trim.ToUpper.Contains(UCase("J70.Dp.Tuben.htm")) Or CStr(r("Attr_Bwb")).Trim.ToUpper.Contains(UCase("J70.Dp.Insiin.htm")) Or CStr(r("NoNode")).Trim.ToUpper.Contains(UCase("True")) Or CStr(r("MBT_TRUE")).Trim.ToUpper.Contains(UCase("True")) Then
                    ck = True

                    ' A flagged row with no child in mgAll is skipped before any node is created.
                    If App.AppSettings.ExportData.Tables("mgAll").Select("Itm_MPar=" & CStr(r("Itm_ID")).Trim).Length = 0 Then
                        Continue For
                    End If

                End If
                Try
                    e.Nodes.Add(r("Attr_Item"))

                    ff = e.Nodes(e.Nodes.Count - 1)
                    ' Tag layout: 0 is Itm_ID, 1 is the mapped MBT_Uutilitie, 2 is the address, 3
                    ' is the content, 4 is the full path, 5 is Href, 6 is Oold, 7 is the raw
                    ' MBT_Uutilitie, and 8 is empty. Other code reads these entries by index, so
                    ' the order must stay fixed.
                    ff.Tag = New ArrayList

                    ff.Tag.Add(r("Itm_ID"))

                    Dim wds As String = tgv_Taxonomy.FullPath(ff, "")

                    If App.AppSettings.ExportData.Tables("mgBwb").Select("MBA_Path='" & CStr(wds) & "'").Length > 0 Then
                        Dim dr As DataRow = App.AppSettings.ExportData.Tables("mgBwb").Select("MBA_Path='" & CStr(wds) & "'")(0)

                        ' MBT_Uutilitie "N" maps to an empty string and "T" maps to "1", compared
                        ' after trimming and upper-casing. For example, " t" gives "1" in entry 1,
                        ' while entry 7 keeps " t".
                        If CStr(r("MBT_Uutilitie")).Trim.ToUpper = "N" Then
                            ff.Tag.Add("")
                        ElseIf CStr(r("MBT_Uutilitie")).Trim.ToUpper = "T" Then
                            ff.Tag.Add("1")
                        Else
                            ff.Tag.Add(r("MBT_Uutilitie"))
                        End If

                        ' Val reads the leading number, so "12abc" gives 12 and non-numeric text
                        ' gives 0.
                        ff.Tag.Add(Val(CStr(dr("MBA_Address"))))
                        ff.Tag.Add(Val(CStr(dr("MBA_Content"))))
                        ff.Tag.Add(wds)
                        ff.Tag.Add(r("Href"))
                        ff.Tag.Add(r("Oold"))
                        ff.Tag.Add(r("MBT_Uutilitie"))
                        ff.Tag.Add("")
                    Else
                        If CStr(r("MBT_Uutilitie")).Trim.ToUpper = "N" Then
                            ff.Tag.Add("")
                        ElseIf CStr(r("MBT_Uutilitie")).Trim.ToUpper = "T" Then
                            ff.Tag.Add("1")
                        Else
                            ff.Tag.Add(r("MBT_Uutilitie"))
                        End If

                        ' Paths without an mgBwb entry get zero address and zero content, which
                        ' keeps the Tag layout the same.
                        ff.Tag.Add(0)
                        ff.Tag.Add(0)
                        ff.Tag.Add(wds)
                        ff.Tag.Add(r("Href"))
                        ff.Tag.Add(r("Oold"))
                        ff.Tag.Add(r("MBT_Uutilitie"))
                        ff.Tag.Add("")
                    End If

                    ' The first node seen for an Itm_ID keeps its index path, and later nodes with
                    ' that id do not replace it.
                    If NodePaths(ff.Tag(0)) Is Nothing Then
                        NodePaths.Add(ff.Tag(0), tgv_Taxonomy.FullIndexPath(ff))
                    End If

                    If _elementLookup(r("Itm_ID")) Is Nothing Then
                        _elementLookup.Add(r("Itm_ID"), tgv_Taxonomy.FullIndexPath(ff))
                    Else
                        ' Repeated Itm_IDs are logged as id, item, and the parent's column-4 text,
                        ' and the first recorded path stays in place.
                        _logBuilder.Append(r("Itm_ID") & " ; " & r("Attr_Item") & " ; " & ff.Parent.Cells(4).Value & " ; " & vbCrLf)
                    End If

                    If ck = False Then
                        Try
                            ' Column 11 takes the value for the Original year type and column 12
                            ' takes the value for the Current year type. The matching Amount
                            ' overwrites Tag entry 2 or 3. Any lookup failure leaves the cell
                            ' empty.
                            ff.Cells(11).Value = ""
                            If App.AppSettings.ExportData.Tables("mgVal").Select("ID='" & CStr(ff.Tag(0)) & "' AND YearType=" & App.AppSettings.Original).Length > 0 Then
                                Dim prevRow As DataRow = App.AppSettings.ExportData.Tables("mgVal").Select("ID='" & CStr(ff.Tag(0)) & "' AND YearType=" & App.AppSettings.Original)(0)
                                ff.Cells(11).Value = CStr(prevRow("Value")).Trim
                                ff.Tag(2) = CStr(prevRow("Amount")).Trim
                            End If
                        Catch ex As Exception
                        End Try

                        Try
                            ff.Cells(12).Value = ""
                            If App.AppSettings.ExportData.Tables("mgVal").Select("ID='" & CStr(ff.Tag(0)) & "' AND YearType=" & App.AppSettings.Current).Length > 0 Then
                                Dim curRow As DataRow = App.AppSettings.ExportData.Tables("mgVal").Select("ID='" & CStr(ff.Tag(0)) & "' AND YearType=" & App.AppSettings.Current)(0)
                                ff.Cells(12).Value = CStr(curRow("Value")).Trim
                                ff.Tag(3) = CStr(curRow("Amount")).Trim
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                    ' The counter is incremented before the row is added, so the new row's
                    ' sequence equals the o passed to its children.
                    RowSequence += 1
                    ResultTable.Rows.Add(RowSequence, Val(r("Itm_ID")), o, Val(r("Itm_MPar")), r("Attr_Item"), r("Attr_ID"), r("HoverLink"), ff.Tag(1), s, "", w, 0)
                    ' The cell tag joins the s received from the caller with this row's own name.
                    ' Recursive calls pass s unchanged, so the tag never holds a deeper path.
                    ff.Cells(4).Tag = s & "/" & r("Attr_Item")
                    ResultTable.AcceptChanges()

                    ' The recursive call passes the new node, its Itm_ID, and its row sequence.
                    AddTaxonomyNodes(ff, CInt(r("Itm_ID")), g, i, RowSequence, s, w)

                    If ff.HasChildren Then
                        ff.Expand()
                    ElseIf ck Then
                        ' A flagged node that gained no children is removed again.
                        e.Nodes.Remove(ff)
                    End If

                Catch ex As Exception
                End Try
            Next
            ' The item was found in the table, so the dimension pass below is skipped.
            Exit Sub
        End If

        ' When the item has no row, only the dimension children are populated. This uses the same
        ' marker test as above but without the HasRequiredContent check.
        If (CStr(e.Tag(4)).ToUpper.Contains(UCase("Taxa_TRUE")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("D*")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("P70.Dp.Insii.htm")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("Check")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("Hidden")) = False) And (CStr(e.Tag(4)).ToUpper.Contains(UCase("EName")) = False) Then
            For Each r As DataRow In g.Select("KeyDimKro = " & i & "", "")
                _nodeList = New ArrayList

                Dim ak As DataRow() = g.Select("Itm_MPar=" & r("Itm_ID"), "")
                For Each k As DataRow In ak
                    _nodeList.Add(k("Itm_ID"))
                Next

                For Each b As Integer In _nodeList
                    PopulateNodes(e, b, g, CStr(e.Tag(0)), 0, o, CStr(e.Cells(4).Value), w)
                Next

                If e.HasChildren Then e.Expand()

            Next

        End If

    End Sub
End Class
