' Keeps a row's status cell and a set of report cells in step with an edited grid cell.
' ProcessCell looks up two element nodes for the cell and filters on the column node's display
' name and the parent node. It then gathers every cell of _selectedRange on the same row and reads
' and writes them by position (3, 6, 8, 10 and 11 to 16). _reportCode decides which position is
' copied where, and _viewMode decides whether target cells are matched by row header or by column
' header. Writes go through Designer.Set_Value_to_cell with _isDirty set True around them, and the
' method ends by running itself once more on the row's position-6 cell.
Imports System.Runtime.InteropServices
Imports AxDSOFramer
Imports AxOWC11
Imports BSXBRL.ReoGridForm
Imports CefSharp
Imports CefSharp.WinForms
Imports Microsoft.Web.WebUtilClient
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Events
Imports unvell.ReoGrid.Utility
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports WeifenLuo.WinFormsUI.Docking
Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Applies the row rules for the changed cell e. The closing call passes lstRow(6) back in. In
    ''' that call e is lstRow(6), so e.Column equals lstRow(6).Column and the call does not repeat,
    ''' as long as _selectedRange still yields the same cell at position 6 for that row. Nothing is
    ''' returned; every effect is a cell write or a change to _isDirty.
    ''' </summary>
    Private Sub ProcessCell(ByVal e As Cell)
        Dim currentNode As ElementNode
        Dim columnNode As ElementNode
        ' currentNode comes from the element of e matched by Css.gbwp, and columnNode from the one
        ' matched by Css.gbwo. Both pass through Reo_Get_DecendentChild, so the rest of the method
        ' works on those descendant nodes.
        currentNode = Reo_Get_DecendentChild(General.Search_Element_Reo(General.Get_Elements_Reo(e), Css.gbwp))
        columnNode = Reo_Get_DecendentChild(General.Search_Element_Reo(General.Get_Elements_Reo(e), Css.gbwo))
        ' A node without a parent stops here, before any cell is read or written.
        If currentNode.ParentNode IsNot Nothing Then
            ' Both sides of each comparison go through Get_SelectedItem_Extract and CStr. The row
            ' is handled when the column's display name matches any of the thirteen listed RS
            ' values, or when the parent's DisplayName differs from RS.agr. OrElse stops at the
            ' first match, so the display name is extracted again for each value until one
            ' matches.
            If CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.gaab)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.gaag)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.gaaj)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.gaan)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.gaat)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.gaay)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.gabc)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.gabf)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.pap)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.ppd)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.aiz)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.adu)) OrElse CStr(General.Get_SelectedItem_Extract(columnNode.DisplayName)) = CStr(General.Get_SelectedItem_Extract(RS.acv)) OrElse currentNode.ParentNode.DisplayName <> RS.agr Then
                ' From here currentNode is the parent, so the ElementName check in the ip branch
                ' reads the parent's name, not the matched node's.
                currentNode = currentNode.ParentNode
                ' Collects every selected cell on the edited row in the order _selectedRange.Cells
                ' yields them. Later steps refer to cells only by index in this list, so the order
                ' of the range's columns fixes which cell each index means.
                Dim lstRow = (From r As Cell In _selectedRange.Cells Where r.Row = e.Row Select r).ToList()
                ' A row with only one selected cell is skipped.
                If lstRow.Count > 1 Then
                    ' The row is skipped when the text of its index-8 cell's Data contains
                    ' _highlightColor.ToString().
                    If Not CStr(lstRow(8).Data).Contains(_highlightColor.ToString()) Then
                        ' The index-3 cell picks one of three branches. If it is empty, the status
                        ' cell is written and values are copied on. If it is filled and e is
                        ' empty, index 11 may be cleared. If both are filled, the status cell is
                        ' rewritten only when exactly one header cell matches.
                        If General.Get_SelectedItem_Extract(General.Get_Value_by_Element(lstRow(3))) = "" Then
                            _isDirty = True

                            ' For the ip report code, the four data types xa, xp, ydm and ydp with
                            ' a non-empty value write the status text only if it is not already
                            ' there. The write is also skipped when the parent element is named
                            ' "First time meets the criteria". This branch copies nothing to the
                            ' report cells.
                            If General.Get_SelectedItem_Extract(_reportCode) = General.Special_Characters(RS.ip) Then
                                ' And does not short-circuit, so Get_Value_by_Element(e) is
                                ' evaluated even when the data type test already fails.
                                If (columnNode.DataType = RS.xa Or columnNode.DataType = RS.xp Or columnNode.DataType = RS.ydm Or columnNode.DataType = RS.ydp) And Not General.Get_SelectedItem_Extract(General.Get_Value_by_Element(e)) = "" Then
                                    ' The status literal ends with a space. The checks at the
                                    ' other report codes compare against the same spaced text, so
                                    ' it has to match exactly wherever it is used.
                                    If General.Get_SelectedItem_Extract(General.Get_Value_by_Element(e)) <> "Continuously meets the criteria " And General.Get_SelectedItem_Extract(currentNode.ElementName) <> "First time meets the criteria" Then
                                        Designer.Set_Value_to_cell(lstRow(10), "Continuously meets the criteria ")
                                    End If
                                Else
                                    ' Any other data type, or an empty value, copies e's value
                                    ' straight into the index-10 status cell.
                                    Designer.Set_Value_to_cell(lstRow(10), General.Get_Value_by_Element(e))
                                End If
                            Else
                                ' For every report code except ip, the status cell is written
                                ' without first checking what it holds.
                                If (columnNode.DataType = RS.xa Or columnNode.DataType = RS.xp Or columnNode.DataType = RS.ydm Or columnNode.DataType = RS.ydp) And Not General.Get_SelectedItem_Extract(General.Get_Value_by_Element(e)) = "" Then
                                    Designer.Set_Value_to_cell(lstRow(10), "Continuously meets the criteria ")
                                Else
                                    Designer.Set_Value_to_cell(lstRow(10), General.Get_Value_by_Element(e))
                                End If
                                ' Each report code copies from its own index: zk from 11, zi from
                                ' 12, al from 13, zh from 14, je from 15 and jd from 16. For
                                ' example, with code zi and the status cell now holding
                                ' "Continuously meets the criteria " or empty, the index-12 value
                                ' goes to every selected cell whose header text equals
                                ' Reo_Sheet_Name_Report.
                                If General.Get_SelectedItem_Extract(_reportCode) = General.Special_Characters(RS.zk) Then
                                    ' The copy happens only when the status just written is the
                                    ' spaced literal or empty. Any other value written from e
                                    ' leaves the report cells unchanged.
                                    If Designer.Get_Value_by_Cell(lstRow(10)) = "Continuously meets the criteria " Or Designer.Get_Value_by_Cell(lstRow(10)) = "" Then
                                        ' In this branch, target cells are matched by row header
                                        ' text. In the _viewMode = 1 branch below, they are
                                        ' matched by column header text. Any other mode copies
                                        ' nothing.
                                        If _viewMode = Nothing Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.RowHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                ' _isDirty is raised for each write and lowered
                                                ' right after it, so it is False between iterations.
                                                ' The source cell is read again on each pass.
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(11)))
                                                _isDirty = False
                                            Next
                                        ElseIf _viewMode = 1 Then
                                            ' The same copy as above, with targets matched by
                                            ' ColumnHeader.Text instead of RowHeader.Text.
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.ColumnHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(11)))
                                                _isDirty = False
                                            Next
                                        End If
                                    End If
                                ElseIf General.Get_SelectedItem_Extract(_reportCode) = General.Special_Characters(RS.zi) Then
                                    ' This follows the zk pattern, with index 12 as the source.
                                    If Designer.Get_Value_by_Cell(lstRow(10)) = "Continuously meets the criteria " Or Designer.Get_Value_by_Cell(lstRow(10)) = "" Then
                                        If _viewMode = Nothing Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.RowHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(12)))
                                                _isDirty = False
                                            Next
                                        ElseIf _viewMode = 1 Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.ColumnHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(12)))
                                                _isDirty = False
                                            Next
                                        End If
                                    End If
                                ElseIf General.Get_SelectedItem_Extract(_reportCode) = General.Special_Characters(RS.al) Then
                                    ' This follows the zk pattern, with index 13 as the source.
                                    If Designer.Get_Value_by_Cell(lstRow(10)) = "Continuously meets the criteria " Or Designer.Get_Value_by_Cell(lstRow(10)) = "" Then
                                        If _viewMode = Nothing Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.RowHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(13)))
                                                _isDirty = False
                                            Next
                                        ElseIf _viewMode = 1 Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.ColumnHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(13)))
                                                _isDirty = False
                                            Next
                                        End If
                                    End If
                                ElseIf General.Get_SelectedItem_Extract(_reportCode) = General.Special_Characters(RS.zh) Then
                                    ' This follows the zk pattern, with index 14 as the source.
                                    If Designer.Get_Value_by_Cell(lstRow(10)) = "Continuously meets the criteria " Or Designer.Get_Value_by_Cell(lstRow(10)) = "" Then
                                        If _viewMode = Nothing Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.RowHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(14)))
                                                _isDirty = False
                                            Next
                                        ElseIf _viewMode = 1 Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.ColumnHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(14)))
                                                _isDirty = False
                                            Next
                                        End If
                                    End If
                                ElseIf General.Get_SelectedItem_Extract(_reportCode) = General.Special_Characters(RS.je) Then
                                    ' This follows the zk pattern, with index 15 as the source.
                                    If Designer.Get_Value_by_Cell(lstRow(10)) = "Continuously meets the criteria " Or Designer.Get_Value_by_Cell(lstRow(10)) = "" Then
                                        If _viewMode = Nothing Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.RowHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(15)))
                                                _isDirty = False
                                            Next
                                        ElseIf _viewMode = 1 Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.ColumnHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(15)))
                                                _isDirty = False
                                            Next
                                        End If
                                    End If
                                ElseIf General.Get_SelectedItem_Extract(_reportCode) = General.Special_Characters(RS.jd) Then
                                    ' This follows the zk pattern, with index 16 as the source.
                                    If Designer.Get_Value_by_Cell(lstRow(10)) = "Continuously meets the criteria " Or Designer.Get_Value_by_Cell(lstRow(10)) = "" Then
                                        If _viewMode = Nothing Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.RowHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(16)))
                                                _isDirty = False
                                            Next
                                        ElseIf _viewMode = 1 Then
                                            Dim lstNBRow = (From r As Cell In _selectedRange.Cells Where r.ColumnHeader.Text = Reo_Sheet_Name_Report Select r).ToList()
                                            For i As Integer = 0 To lstNBRow.Count - 1
                                                _isDirty = True
                                                Designer.Set_Value_to_cell(lstNBRow(i), Designer.Get_Value_by_Cell(lstRow(16)))
                                                _isDirty = False
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                            ' Resets _isDirty after the whole empty-index-3 branch, whichever
                            ' report code or data type path ran.
                            _isDirty = False
                        ElseIf Not General.Get_SelectedItem_Extract(General.Get_Value_by_Element(lstRow(3))) = "" And General.Get_SelectedItem_Extract(General.Get_Value_by_Element(e)) = "" Then
                            ' Index 11 is cleared only when no selected cell has both row header
                            ' Reo_Sheet_Name_Report and column header GetColumnNameSheet1. If such
                            ' a cell exists, index 11 is kept.
                            If (From r As Cell In _selectedRange.Cells Where r.RowHeader.Text = Reo_Sheet_Name_Report And r.ColumnHeader.Text = GetColumnNameSheet1 Select r).ToList().Count = 0 Then
                                _isDirty = True
                                Designer.Set_Value_to_cell(lstRow(11), "")
                                _isDirty = False
                            End If
                        ElseIf Not General.Get_SelectedItem_Extract(General.Get_Value_by_Element(lstRow(3))) = "" And Not General.Get_SelectedItem_Extract(General.Get_Value_by_Element(e)) = "" Then
                            ' This is the same header query as the clearing branch above. Here it
                            ' must find exactly one cell before anything is written.
                            Dim selectedLstRow = (From r As Cell In _selectedRange.Cells Where r.RowHeader.Text = Reo_Sheet_Name_Report And r.ColumnHeader.Text = GetColumnNameSheet1 Select r).ToList()
                            ' Zero matches, or more than one, leave the row as it is.
                            If selectedLstRow.Count = 1 Then
                                _isDirty = True
                                ' For the ip report code this branch writes nothing and only
                                ' switches _isDirty on and off.
                                If General.Get_SelectedItem_Extract(_reportCode) <> General.Special_Characters(RS.ip) Then
                                    ' Uses the same data type rule as the empty-index-3 branch,
                                    ' but with no copying to the report cells afterwards.
                                    If (columnNode.DataType = RS.xa Or columnNode.DataType = RS.xp Or columnNode.DataType = RS.ydm Or columnNode.DataType = RS.ydp) And Not General.Get_SelectedItem_Extract(General.Get_Value_by_Element(e)) = "" Then
                                        Designer.Set_Value_to_cell(lstRow(10), "Continuously meets the criteria ")
                                    Else
                                        Designer.Set_Value_to_cell(lstRow(10), General.Get_Value_by_Element(e))
                                    End If
                                End If
                                ' Lowered here so _isDirty is False again before the recursive
                                ' call on the index-6 cell.
                                _isDirty = False
                            End If
                        End If
                        ' Runs the same checks once more with this row's column-6 cell as the
                        ' trigger, unless that cell is already the trigger.
                        If lstRow(6).Column <> e.Column Then ProcessCell(lstRow(6))
                    End If
                End If
            End If
        End If

    End Sub
End Class
