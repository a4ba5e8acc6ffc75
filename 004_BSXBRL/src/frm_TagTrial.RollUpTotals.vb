' Rolls signed child amounts up a tree grid of taxonomy items, and formats amounts for display at
' a chosen rounding level. RollUpColumn sums a node's children for one column and writes the
' result into the node's cell. It records or clears that total in the shared _tallyTable and
' AuxTable, then calls itself on the parent so totals climb the tree before handing off to
' ProcessTaxonomyKey or LoadAccountByAmount. GetDisplayAmount divides a raw amount by the divisor
' picked in cmb_LvlOfRounding and passes it to FormatAmount for rounding. AddChildRows fills the
' tree recursively from a taxonomy DataTable.
Imports DevExpress.Spreadsheet
Imports CEFSharp.WinForms
Imports FormCont.FormCont
Imports DevExpress.XtraSpreadsheet
Imports Newtonsoft.Json


Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads one column of the first CoreTaxonomyData row matched for the item code, maps DBNull
    ''' through IsNull and Val, and truncates to Integer. With no matching row, indexing element 0
    ''' raises an exception to the caller.
    ''' </summary>
    Private Function GetRowAction(ByVal itemCode As Integer) As Integer
        Return CInt(Val(IsNull(MainDataSet.Tables("CoreTaxonomyData").Select("" & itemCode.ToString())(0)(""))))
    End Function

    ''' <summary>
    ''' Recomputes the amount in column col for node name from its direct children, then repeats the
    ''' work for each ancestor through the recursive call on name.Parent.
    ''' </summary>
    Private Sub RollUpColumn(ByVal name As AdvancedDataGridView.TreeGridNode, ByVal sheetIndex As Integer, ByVal col As Integer)
        Try


            ' total only changes inside the loop, so when calculateTotal stays False the later
            ' branch always sees total = 0.
            Dim total As Double = 0
            Dim calculateTotal As Boolean = False
            ' Children whose CLASS suffix is "Hyper" add and "Hypo" subtract; any other suffix is
            ' ignored. For example, children Hyper 500, Hyper 200 and Hypo 100 give total 600.
            For Each node As AdvancedDataGridView.TreeGridNode In name.Nodes
                Select Case GetNodeSuffix(DirectCast(node, Object)("CLASS"))
                    Case "Hyper"
                        total = total + Val(node.Cells(col).Value)
                        calculateTotal = True
                    Case "Hypo"
                        total = total - Val(node.Cells(col).Value)
                        calculateTotal = True
                End Select
            Next
            ' Only a node with at least one signed child has its own cell overwritten by the sum;
            ' otherwise control goes to the taxonomy lookup further down.
            If calculateTotal = True Then
                ' A blank LVL_ORDER picks the handling for grand totals and other unordered items;
                ' a filled one records the total in _tallyTable.
                If (DirectCast(name, Object)("LVL_ORDER") = "") Then
                    If LCase(DirectCast(name, Object)("FS_ITEM")) = "grandtotal" Then

                        ' A zero grand total is kept in the grid. If _tallyTable already tracks
                        ' this code, an AuxTable row is added, then the tally rows are replaced by
                        ' a single fresh row so no duplicates remain.
                        If total = 0 Then
                            name.Cells(col).Value = total
                            Dim eidt() As DataRow = _tallyTable.Select("COL_ITEM='" & DirectCast(name, Object)("TAXONOMY_CODE") & "'")
                            If eidt.Length > 0 Then
                                AuxTable.Rows.Add("", "", "", sheetIndex, DirectCast(name, Object)("TAXONOMY_CODE"), "", "", total)

                                Dim dr As DataRow() = _tallyTable.Select("COL_ITEM='" & DirectCast(name, Object)("TAXONOMY_CODE") & "'")
                                For drseq As Integer = 0 To dr.Length - 1

                                    dr(drseq).Delete()

                                Next
                                _tallyTable.AcceptChanges()


                                _tallyTable.Rows.Add("", "", "", sheetIndex, DirectCast(name, Object)("TAXONOMY_CODE"), "", "", total)
                            End If
                        Else
                            ' A non-zero grand total leaves exactly one AuxTable row for the code:
                            ' old rows are deleted and committed before the new row is added.
                            name.Cells(col).Value = total
                            Dim dr As DataRow() = AuxTable.Select("COL_ITEM='" & DirectCast(name, Object)("TAXONOMY_CODE") & "'")
                            For drseq As Integer = 0 To dr.Length - 1

                                dr(drseq).Delete()

                            Next
                            AuxTable.AcceptChanges()

                            AuxTable.Rows.Add("", "", "", sheetIndex, DirectCast(name, Object)("TAXONOMY_CODE"), "", "", total)

                        End If
                    Else
                        ' An unordered item that is not the grand total gets a blank cell and
                        ' loses its AuxTable rows.
                        name.Cells(col).Value = ""
                        Dim dr As DataRow() = AuxTable.Select("COL_ITEM='" & DirectCast(name, Object)("TAXONOMY_CODE") & "'")
                        For drseq As Integer = 0 To dr.Length - 1

                            dr(drseq).Delete()

                        Next
                        AuxTable.AcceptChanges()
                    End If
                Else
                    ' Both arms update the first matching tally row's COL_VALUE or add a new row.
                    ' Only the first match is edited, so earlier duplicates would keep stale
                    ' values.
                    If total = 0 Then
                        Dim eidt() As DataRow = _tallyTable.Select("COL_ITEM='" & DirectCast(name, Object)("TAXONOMY_CODE") & "'")
                        If eidt.Length > 0 Then
                            eidt(0)("COL_VALUE") = total
                            eidt(0).EndEdit()
                            _tallyTable.AcceptChanges()
                        Else
                            _tallyTable.Rows.Add("", "", "", sheetIndex, DirectCast(name, Object)("TAXONOMY_CODE"), "", "", total)
                        End If
                    Else
                        Dim eidt() As DataRow = _tallyTable.Select("COL_ITEM='" & DirectCast(name, Object)("TAXONOMY_CODE") & "'")
                        If eidt.Length > 0 Then
                            eidt(0)("COL_VALUE") = total
                            eidt(0).EndEdit()
                            _tallyTable.AcceptChanges()
                        Else
                            _tallyTable.Rows.Add("", "", "", sheetIndex, DirectCast(name, Object)("TAXONOMY_CODE"), "", "", total)
                        End If
                    End If

                    ' Ordered items always show the computed total, and any AuxTable entry for the
                    ' code is removed.
                    name.Cells(col).Value = total
                    Dim dr As DataRow() = AuxTable.Select("COL_ITEM='" & DirectCast(name, Object)("TAXONOMY_CODE") & "'")
                    For drseq As Integer = 0 To dr.Length - 1

                        dr(drseq).Delete()

                    Next
                    AuxTable.AcceptChanges()
                End If
                _tallyTable.AcceptChanges()

                ' Climbs one level so the parent sums the value just written into this node's
                ' cell. The recursion stops at the first ancestor with no signed children, or when
                ' an exception ends it in the empty Catch.
                RollUpColumn(name.Parent, sheetIndex, col)
                ' Nodes that carry a CLASS suffix are passed on to ProcessTaxonomyKey; plain nodes
                ' reload their accounts for the amount.
                If Not GetNodeSuffix(IsNull(DirectCast(name, Object)("CLASS"))) = "" Then
                    ProcessTaxonomyKey(DirectCast(name, Object)("TAXONOMY_CODE"), col, sheetIndex, True)
                Else
                    LoadAccountByAmount(DirectCast(name, Object)("TAXONOMY_CODE"), col)
                End If
            Else
                ' No signed children: every CoreTaxonomyData row sharing this node's taxonomy code
                ' is visited, and the grid node for it is found through the row's PARENT and
                ' ITEM_CODE.
                Dim dr1() As DataRow = MainDataSet.Tables("CoreTaxonomyData").Select("TAXONOMY_CODE='" & IsNull(DirectCast(name, Object)("TAXONOMY_CODE")) & "'")
                For drcount As Integer = 0 To dr1.Length - 1
                    Dim dr As DataRow = dr1(drcount)
                    Dim chtCtl As AdvancedDataGridView.TreeGridNode = FindTaxonomyNode(IsNull(dr("PARENT")), IsNull(dr("ITEM_CODE")))
                    ' Rows whose parent is a Disclosure are skipped entirely, with no grid or
                    ' table update.
                    If nodeType(IsNull(dr("PARENT"))) = "Disclosure" Then

                    Else
                        If (DirectCast(name, Object)("LVL_ORDER") = "") Then
                            If (chtCtl Is Nothing = False) Then
                                If LCase(DirectCast(name, Object)("FS_ITEM")) = "grandtotal" Then


                                Else
                                    ' Only a matched node with a non-empty CLASS type is touched.
                                    ' Because total is 0 here, the cell is set to 0, an AuxTable
                                    ' row is added if none exists, and the tally rows for that
                                    ' code are removed.
                                    If Not nodeType(DirectCast(chtCtl, Object)("CLASS")) = "" Then
                                        If total = 0 Then
                                            name.Cells(col).Value = total
                                            Dim dr12() As DataRow = AuxTable.Select("COL_ITEM='" & DirectCast(chtCtl, Object)("TAXONOMY_CODE") & "'")
                                            If dr12.Length = 0 Then
                                                AuxTable.Rows.Add("", "", "", sheetIndex, DirectCast(chtCtl, Object)("TAXONOMY_CODE"), "", "", total)
                                            End If
                                            Dim eidt() As DataRow = _tallyTable.Select("COL_ITEM='" & DirectCast(chtCtl, Object)("TAXONOMY_CODE") & "'")
                                            For drseq As Integer = 0 To eidt.Length - 1
                                                eidt(drseq).Delete()
                                            Next
                                            _tallyTable.AcceptChanges()
                                        Else
                                            name.Cells(col).Value = ""
                                            Dim dr12() As DataRow = AuxTable.Select("COL_ITEM='" & DirectCast(chtCtl, Object)("TAXONOMY_CODE") & "'")
                                            If dr12.Length = 0 Then
                                                AuxTable.Rows.Add("", "", "", sheetIndex, DirectCast(chtCtl, Object)("TAXONOMY_CODE"), "", "", total)
                                            End If
                                            Dim eidt() As DataRow = _tallyTable.Select("COL_ITEM='" & DirectCast(chtCtl, Object)("TAXONOMY_CODE") & "'")
                                            For drseq As Integer = 0 To eidt.Length - 1
                                                eidt(drseq).Delete()
                                            Next
                                            _tallyTable.AcceptChanges()
                                        End If
                                    End If

                                End If

                            End If
                        Else
                            ' These tally updates use the matched node's code for lookup, but any
                            ' newly added row uses the current node's code.
                            If total = 0 Then
                                Dim eidt() As DataRow = _tallyTable.Select("COL_ITEM='" & DirectCast(chtCtl, Object)("TAXONOMY_CODE") & "'")
                                If eidt.Length > 0 Then
                                    eidt(0)("COL_VALUE") = total
                                    eidt(0).EndEdit()
                                    _tallyTable.AcceptChanges()
                                Else
                                    _tallyTable.Rows.Add("", "", "", sheetIndex, DirectCast(name, Object)("TAXONOMY_CODE"), "", "", total)
                                End If
                            Else
                                Dim eidt() As DataRow = _tallyTable.Select("COL_ITEM='" & DirectCast(chtCtl, Object)("TAXONOMY_CODE") & "'")
                                If eidt.Length > 0 Then
                                    eidt(0)("COL_VALUE") = total
                                    eidt(0).EndEdit()
                                    _tallyTable.AcceptChanges()
                                Else
                                    _tallyTable.Rows.Add("", "", "", sheetIndex, DirectCast(name, Object)("TAXONOMY_CODE"), "", "", total)
                                End If
                            End If

                            name.Cells(col).Value = total
                            Dim dr1x() As DataRow = AuxTable.Select("COL_ITEM='" & DirectCast(chtCtl, Object)("TAXONOMY_CODE") & "'")
                            For drseq As Integer = 0 To dr1x.Length - 1

                                dr1x(drseq).Delete()

                            Next
                            AuxTable.AcceptChanges()

                        End If

                        _tallyTable.AcceptChanges()

                        ' After the tables change, the value is passed on to the disclosure table
                        ' for the matched node before further processing.
                        BindTotalinDisclosureTable(chtCtl, col, sheetIndex)
                        If Not GetNodeSuffix(DirectCast(chtCtl, Object)("CLASS")) = "" Then
                            ' For classed nodes, the taxonomy key of the matched node's parent is
                            ' processed, not the node's own key.
                            ProcessTaxonomyKey(DirectCast(chtCtl.Parent, Object)("TAXONOMY_CODE"), col, sheetIndex, True)
                        Else
                            LoadAccountByAmount(DirectCast(chtCtl, Object)("TAXONOMY_CODE"), col)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rounds the amount text to whole units when decimalMode is 0, or to two decimals otherwise by
    ''' scaling by 100, rounding, then dividing back. The text is split at the IndexOf position, and
    ''' a tail value of 0.5 or more moves the leading part one unit away from zero: up for
    ''' non-negative amounts, down for negative ones.
    ''' </summary>
    Private Function FormatAmount(ByVal amount As String, ByVal decimalMode As Integer) As String
        Dim result As String
        Dim value As Double
        If decimalMode = 0 Then
            If amount.Contains("") Then
                If Val(amount) >= 0 Then
                    If Val(amount.Substring(amount.IndexOf(""))) >= 0.5 Then
                        value = Val(amount.Substring(0, amount.IndexOf(""))) + 1
                        result = value.ToString()
                    Else
                        value = Val(amount.Substring(0, amount.IndexOf("")))
                        result = value.ToString()
                    End If
                ElseIf Val(amount.Substring(amount.IndexOf(""))) >= 0.5 Then
                    value = Val(amount.Substring(0, amount.IndexOf(""))) - 1
                    result = value.ToString()
                Else
                    value = Val(amount.Substring(0, amount.IndexOf("")))
                    result = value.ToString()
                End If
            Else
                value = Val(amount)
                result = value.ToString()
            End If
        Else
            ' Multiplying by 100 first lets the same whole-unit rounding serve the two-decimal
            ' case. For example, 12.3456 becomes 1234.56 before the split.
            amount = CStr(Val(amount) * 100)
            If amount.Contains("") Then
                If Val(amount) >= 0 Then
                    If Val(amount.Substring(amount.IndexOf(""))) >= 0.5 Then
                        value = (Val(amount.Substring(0, amount.IndexOf(""))) + 1) / 100
                        result = value.ToString("")
                    Else
                        value = Val(amount.Substring(0, amount.IndexOf(""))) / 100
                        result = value.ToString("")
                    End If
                ElseIf Val(amount.Substring(amount.IndexOf(""))) >= 0.5 Then
                    value = (Val(amount.Substring(0, amount.IndexOf(""))) - 1) / 100
                    result = value.ToString("")
                Else
                    value = Val(amount.Substring(0, amount.IndexOf(""))) / 100
                    result = value.ToString("")
                End If
            Else
                ' Without a split, the scaled value is simply divided back by 100 and formatted.
                value = Val(amount) / 100
                result = value.ToString("")
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Maps the rounding combo's index to a divisor before formatting. For example, "123456" at
    ''' index 2 becomes 123.456, which is then rounded to two decimals. Index 0 keeps units and
    ''' rounds to whole numbers.
    ''' </summary>
    Public Function GetDisplayAmount(ByVal amnt1 As String) As String
        Dim displayAmount As String = Nothing
        Dim amount As Double
        Select Case cmb_LvlOfRounding.SelectedIndex
            Case 0
                displayAmount = FormatAmount(amnt1, 0)
            Case 1
                amount = Val(amnt1) / 100
                displayAmount = FormatAmount(amount.ToString(), 1)
            Case 2
                amount = Val(amnt1) / 1000
                displayAmount = FormatAmount(amount.ToString(), 1)
            Case 3
                amount = Val(amnt1) / 100000
                displayAmount = FormatAmount(amount.ToString(), 1)
            Case 4
                amount = Val(amnt1) / 1000000
                displayAmount = FormatAmount(amount.ToString(), 1)
            Case 5
                amount = Val(amnt1) / 1000000
                displayAmount = FormatAmount(amount.ToString(), 1)
            Case 6
                amount = Val(amnt1) / 10000000
                displayAmount = FormatAmount(amount.ToString(), 1)
            Case 7
                amount = Val(amnt1) / 1000000000
                displayAmount = FormatAmount(amount.ToString(), 1)
        End Select
        Return displayAmount
    End Function

    ''' <summary>
    ''' Builds the subtree below parentNode depth-first. Each child row matched in taxonomyTable
    ''' becomes a node and then receives its own children through the recursive call.
    ''' </summary>
    Private Sub AddChildRows(ByVal parentRow As DataRow, ByVal parentNode As AdvancedDataGridView.TreeGridNode, ByVal taxonomyTable As DataTable, Optional ByVal itemType As String = "SubItem")
        For Each childRow As DataRow In taxonomyTable.Select("" & parentRow("").ToString() & "" & parentRow("").ToString() & "", "")
            Try
                parentNode.Nodes.Add("")
                ' The node just added is the last in the collection, so it is fetched by index
                ' Count - 1.
                Dim childNode As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - 1)
                Dim itemText As String = CStr(childRow(""))
                ' Each node's Tag holds an ArrayList whose first element is the row's PARENT
                ' value.
                childNode.Tag = New ArrayList
                childNode.Tag.Add(childRow("PARENT"))
                ' A failure while filling the cells is swallowed so the node is still kept and its
                ' children are still added.
                Try
                    childNode.Cells(0).Value = itemText
                    childNode.Cells(1).Value = Trim(UCase(IsNull(childRow(""))))
                Catch ex As Exception
                End Try
                ' The outer Try limits any failure to this child's subtree; the loop then moves on
                ' to the next sibling.
                AddChildRows(childRow, childNode, taxonomyTable, "")
            Catch ex As Exception
            End Try
        Next
    End Sub
End Class
