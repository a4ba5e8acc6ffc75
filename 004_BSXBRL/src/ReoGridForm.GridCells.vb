' Writes a tree of ElementNode items onto the first worksheet of ReoGridControl1, then styles and
' edits the resulting cells. FillNodeRows lays nodes out across columns recursively: it moves the
' shared _currentColumn along, raises _currentRow2 to the deepest row it uses, and merges each
' parent over the columns its descendants took. FillTreeRows instead lists nodes down one column,
' with _currentRow2 as the running row. AlignColumnHeaders depends on _currentRow2 and
' _currentColumn from an earlier layout pass, and does nothing while _currentRow2 is 0.
' FillGridCells walks _selectedRange by row or by column, depending on _viewMode, and writes a
' lookup value into its cells. StyleCell holds the cell formatting that every layout path shares.
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Graphics
Imports App

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Members"
#End Region

#Region "Function"
    ''' <summary>
    ''' Handles three _viewMode cases: row-wise with pruning of rows, column-wise, and row-wise
    ''' without pruning. Any exception is reported in a message box and stops the walk partway, so
    ''' cells already written keep their new values.
    ''' </summary>
    Private Sub FillGridCells()
        Try
            Dim gc As String
            Dim gl As String
            Dim ng As CellPosition
            ' Row-wise mode that can delete rows: each pass builds one single-row range from
            ' column gc to column gl.
            If _viewMode = EnumLookup.GetInt(409156) Then
                gc = ManifestDataHolder.GetString2(43489)
                ng = _selectedRange.EndPos
                gl = ToColumnName(ng.Col + EnumLookup.GetInt(409160))
                ng = _selectedRange.StartPos
                Dim ja As Integer = ng.Row + EnumLookup.GetInt(409164)
                ng = _selectedRange.EndPos
                Dim ke As Integer = ng.Row + EnumLookup.GetInt(409168)
                Dim ps As Integer = ja
                ' A Do loop rather than For is used because ke shrinks after a deletion and ps
                ' must stay put, and a For loop would fix its upper bound once at the start.
                Do While ps <= ke
                    Dim rg As ReferenceRange =
                        ReoGridControl1.Worksheets(0).Ranges(gc _
                                                             & ps.ToString() & ":" _
                                                             & gl & ps.ToString())
                    Dim gj As Worksheet.CellCollection = rg.Cells
                    ' Only non-merged cells count when deciding whether the row holds anything to
                    ' fill.
                    Dim ny As List(Of Cell) = (From gf As Cell In gj _
                                   Where gf.IsMergedCell = False _
                                   Select gf).ToList()
                    If ny.Count() > EnumLookup.GetInt(409196) Then
                        ' Rows above the threshold are filled: the cells are re-selected through
                        ' IsNumericCellWithFlag, so only those cells receive the lookup value.
                        ny = (From gf As Cell In rg.Cells _
                              Where IsNumericCellWithFlag(gf) _
                              Select gf).ToList()
                        For nc As Integer = EnumLookup.GetInt(409204) To ny.Count() - EnumLookup.GetInt(409200) Step EnumLookup.GetInt(409212)
                            ny(nc).Data = EnumLookup.GetInt(409208)
                        Next
                    Else
                        ' ft records whether any following row, up to nd, still has non-merged
                        ' cells; the current row is deleted only when ft ends false.
                        Dim ft As Boolean = EnumLookup.GetInt(409216) <> 0
                        Dim nd As Integer = ps + EnumLookup.GetInt(409220)
                        ng = _selectedRange.EndPos

                        'Check next rows have data
                        If ng.Row + EnumLookup.GetInt(409224) >= nd Then
                            For nf As Integer = ps + EnumLookup.GetInt(409228) To nd Step EnumLookup.GetInt(409264)
                                Dim gk As Worksheet.CellCollection =
                                    ReoGridControl1.Worksheets(0).Ranges(gc _
                                                                         & nf.ToString() & ":" _
                                                                         & gl & nf.ToString()).Cells
                                Dim nh As List(Of Cell) =
                                    (From mg As Cell In gk _
                                     Where mg.IsMergedCell = False _
                                     Select mg).ToList()
                                If nh.Count() > EnumLookup.GetInt(409256) Then
                                    ' A single following row with non-merged cells is enough to
                                    ' keep the current row, so the scan stops at once.
                                    ft = EnumLookup.GetInt(409260) <> 0
                                    Exit For
                                End If
                            Next

                            If Not ft Then
                                ' The worksheet keeps its size because rows are appended after the
                                ' deletion, while the rows below shift up into position ps.
                                ReoGridControl1.Worksheets(0).DeleteRows(ps - EnumLookup.GetInt(409268), EnumLookup.GetInt(409272))
                                ReoGridControl1.Worksheets(0).AppendRows(EnumLookup.GetInt(409276))
                                ' ke is lowered by the same lookup amount passed to DeleteRows, so
                                ' the end bound keeps pointing at the same content after the
                                ' shift.
                                ke -= EnumLookup.GetInt(409272)
                                ' ps is not advanced here, so the row that has just moved up into
                                ' ps is examined on the next pass.
                                Continue Do
                            End If
                        End If

                    End If
                    ps += EnumLookup.GetInt(409280)
                Loop

            ElseIf _viewMode = EnumLookup.GetInt(409284) Then
                ' Column-wise mode: each column from the start index through the selection's end
                ' column gets one range spanning the selected rows.
                For nm As Integer = EnumLookup.GetInt(409288) To _selectedRange.EndPos.Col + EnumLookup.GetInt(409160) Step EnumLookup.GetInt(409344)

                    Dim gc2 As String = ToColumnName(nm)

                    Dim dr As ReferenceRange =
                        ReoGridControl1.Worksheets(0).Ranges(gc2 _
                                                             & (_selectedRange.StartPos.Row + EnumLookup.GetInt(409304)).ToString() & ":" _
                                                             & gc2 _
                                                             & (_selectedRange.EndPos.Row + EnumLookup.GetInt(409320)).ToString())
                    Dim gk As Worksheet.CellCollection = dr.Cells
                    Dim aj As List(Of Cell) =
                                                       (From gw As Cell In gk _
                                                        Where gw.IsMergedCell = False _
                                                        Select gw).ToList()
                    ' The cell list is rebuilt from dr.Cells with the same merged-cell filter
                    ' before writing, so the values go to the same set of cells that were counted.
                    If aj.Count() > EnumLookup.GetInt(409324) Then
                        gk = dr.Cells
                        aj = (From gw As Cell In gk _
                              Where gw.IsMergedCell = False _
                              Select gw).ToList()
                        For nn As Integer = EnumLookup.GetInt(409332) To aj.Count() - EnumLookup.GetInt(409328) Step EnumLookup.GetInt(409340)
                            aj(nn).Data = EnumLookup.GetInt(409336)
                        Next
                    End If
                Next

            Else
                ' Row-wise mode without deletion or numeric filtering: every non-merged cell in a
                ' row above the threshold receives the lookup value.
                gc = ManifestDataHolder.GetString2(43489)
                ng = _selectedRange.EndPos
                gl = ToColumnName(ng.Col + EnumLookup.GetInt(409348))
                ng = _selectedRange.StartPos
                Dim ja As Integer = ng.Row + EnumLookup.GetInt(409352)
                ng = _selectedRange.EndPos
                For nk As Integer = ja To ng.Row + EnumLookup.GetInt(409356) Step EnumLookup.GetInt(409404)
                    Dim rg As ReferenceRange =
                                    ReoGridControl1.Worksheets(0).Ranges(gc _
                                                                          & nk.ToString() & ":" _
                                                                          & gl _
                                                                          & nk.ToString())
                    Dim gj As Worksheet.CellCollection = rg.Cells
                    Dim be As List(Of Cell) = (From gf As Cell In gj _
                                                Where gf.IsMergedCell = False _
                               Select gf).ToList()

                    If be.Count() > EnumLookup.GetInt(409384) Then
                        gj = rg.Cells
                        be = (From gf As Cell In gj _
                                                            Where gf.IsMergedCell = False _
                                                            Select gf).ToList()
                        For nl As Integer = EnumLookup.GetInt(409392) To be.Count() - EnumLookup.GetInt(409388) Step EnumLookup.GetInt(409400)
                            be(nl).Data = EnumLookup.GetInt(409396)
                        Next
                    End If
                Next

            End If

        Catch ex As Exception
            ' The message box style is read from a stored string and converted with CInt.
            MsgBox(ex.Message, CType(CInt(ManifestDataHolder.GetString2(495241)), MsgBoxStyle))
        End Try
    End Sub

    ''' <summary>
    ''' Links each column's bottom header cell to the nearest cell in the same column that has text,
    ''' so header labels span the empty rows beneath them.
    ''' </summary>
    Private Sub AlignColumnHeaders()
        Try


            ' A zero _currentRow2 is taken to mean that no header rows were recorded.
            If _currentRow2 = 0 Then
                Return
            End If

            Dim by As Cell
            For cd As Integer = EnumLookup.GetInt(409408) To _currentColumn Step EnumLookup.GetInt(409436)
                ' ew is the header cell on the row just above _currentRow2, adjusted by its
                ' offset, and it defaults to being its own anchor.
                Dim ew As Cell = ReoGridControl1.Worksheets(0).Cells(_currentRow2 - EnumLookup.GetInt(409412), cd)
                by = ew

                ' The scan over this column's rows stops at the first cell whose cleaned
                ' DisplayText is not empty; by stays as ew if no such cell is found.
                For cb As Integer = _currentRow2 - EnumLookup.GetInt(409416) To EnumLookup.GetInt(409428) Step EnumLookup.GetInt(409424)
                    If CStr(SessionState.Clean(ReoGridControl1.Worksheets(0).
                                                   Cells(cb, cd).
                                                   DisplayText)) <> "" Then
                        by = ReoGridControl1.Worksheets(0).
                                                   Cells(cb, cd)
                        Exit For
                    End If
                Next

                ' The cells are merged only when the text cell lies on a different row, and ew
                ' takes by's Tag so that both ends carry the same node.
                If by.Row <> ew.Row Then
                    ReoGridControl1.Worksheets(0).Ranges(by.Position, ew.Position).Merge()
                    ew.Tag = by.Tag
                End If
                ' Vertical alignment is set even when no merge happened, in which case the range
                ' is the single cell ew.
                ReoGridControl1.Worksheets(0).Ranges(by.Position, ew.Position).Style.VerticalAlign =
                     CType(EnumLookup.GetInt(409432), ReoGridVerAlign)
            Next


        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(495276) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the formatting shared by every node cell, covering read-only state, alignment,
    ''' wrapping, bold and font. The background is the colour f, or _borderColour when f is left
    ''' out.
    ''' </summary>
    Private Sub StyleCell(ByRef e As Cell,
                   Optional f As SolidColor = Nothing)

        e.IsReadOnly = EnumLookup.GetInt(409440) <> 0
        e.Style.VAlign = CType(EnumLookup.GetInt(409444), ReoGridVerAlign)
        e.Style.HAlign = CType(EnumLookup.GetInt(409448), ReoGridHorAlign)

        e.Style.TextWrap = CType(EnumLookup.GetInt(409452), TextWrapMode)
        e.Style.Bold = EnumLookup.GetInt(409456) <> 0
        e.Style.FontName = ManifestDataHolder.GetString2(33193)
        ' SolidColor is a structure, so Nothing here means its default value, and a caller passing
        ' a colour equal to that default also gets _borderColour.
        If f = Nothing Then
            e.Style.BackColor = _borderColour
        Else
            e.Style.BackColor = f
        End If
    End Sub

    ''' <summary>
    ''' Writes node e's ElementName into row f, at a column offset from _currentColumn, and tags
    ''' that cell with the node so the cell can be traced back to its node.
    ''' </summary>
    Private Sub WriteNodeRow(ByVal e As ElementNode,
                   ByVal f As Integer)


        ' The row header sized here is indexed from _currentColumn, not from f.
        ReoGridControl1.Worksheets(0).RowHeaders(_currentColumn + EnumLookup.GetInt(409460)).Height =
                                   CUShort(_rowHeight)

        ReoGridControl1.Worksheets(0).Cells(f, _currentColumn + EnumLookup.GetInt(409464)).IsReadOnly =
                                   EnumLookup.GetInt(409468) <> 0

        ReoGridControl1.Worksheets(0).Cells(f, _currentColumn + EnumLookup.GetInt(409472)).Data = e.ElementName

        ReoGridControl1.Worksheets(0).Cells(f, _currentColumn + EnumLookup.GetInt(409476)).Tag = e

        Dim by As Cell
        by = ReoGridControl1.Worksheets(0).Cells(f, _currentColumn + EnumLookup.GetInt(409480))
        StyleCell(by, _autoColour)

        ReoGridControl1.Worksheets(0).RowHeaders(_currentColumn + EnumLookup.GetInt(409484)).IsAutoHeight =
                                   EnumLookup.GetInt(409488) <> 0
    End Sub

    ''' <summary>
    ''' Recursively lays out sibling nodes side by side across columns, starting at _currentColumn.
    ''' Every node goes on the row derived from the first sibling's Indent, and its children go
    ''' below it and to the right. The function always returns 0, so callers rely only on the shared
    ''' fields it changes.
    ''' </summary>
    Private Function FillNodeRows(ByVal e As List(Of ElementNode)) As Integer

        Dim f As Integer = EnumLookup.GetInt(409492)
        If e.Count() > EnumLookup.GetInt(409496) Then
            ' CInt rounds halves to even, so a quotient of 2.5 becomes row 2 and 3.5 becomes row
            ' 4.
            f = CInt(e(EnumLookup.GetInt(409500)).Indent / EnumLookup.GetConstant(409504))

            ' _currentRow2 only ever grows here, so after the whole recursion it reflects the
            ' deepest level reached, which AlignColumnHeaders relies on.
            If f + EnumLookup.GetInt(409512) > _currentRow2 Then
                _currentRow2 = f + EnumLookup.GetInt(409516)
            End If
        End If

        Dim gf As Integer
        For gf = EnumLookup.GetInt(409524) To e.Count() - EnumLookup.GetInt(409520) Step EnumLookup.GetInt(409564)
            ReoGridControl1.Worksheets(0).RowHeaders(f).Height =
                                       CUShort(_rowHeight)

            ReoGridControl1.Worksheets(0).Cells(f, _currentColumn).IsReadOnly = EnumLookup.GetInt(409528) <> 0

            ReoGridControl1.Worksheets(0).Cells(f, _currentColumn).Data = e(gf).DisplayName

            'Format color when Not req item
            If e(gf).Flag_N2 = EnumLookup.GetInt(409532) Then
                ReoGridControl1.Worksheets(0).Cells(f, _currentColumn).Style.TextColor =
                    New SolidColor(ManifestDataHolder.GetString2(495226))
            End If

            ReoGridControl1.Worksheets(0).Cells(f, _currentColumn).Tag = e(gf)

            Dim by, ew, ev As Cell
            ' "dei:LineItems" must match exactly and gets _baseColor, while any name containing
            ' "pro" gets _borderColor2 through a case-sensitive substring test. Every other name
            ' falls back to StyleCell's default colour.
            If e(gf).ElementName = "dei:LineItems" Then
                ev = ReoGridControl1.Worksheets(0).Cells(f, _currentColumn)
                StyleCell(ev, _baseColor)
            Else
                If e(gf).ElementName.Contains("pro") Then
                    ev = ReoGridControl1.Worksheets(0).Cells(f, _currentColumn)
                    StyleCell(ev, _borderColor2)
                Else
                    ev = ReoGridControl1.Worksheets(0).Cells(f, _currentColumn)
                    StyleCell(ev)
                End If
            End If


            ReoGridControl1.Worksheets(0).RowHeaders(f).IsAutoHeight = EnumLookup.GetInt(409540) <> 0
            ' by is captured before the recursive call, because the children move _currentColumn
            ' to the right.
            by = ReoGridControl1.Worksheets(0).Cells(f, _currentColumn)
            Dim mf As Integer = FillNodeRows(e(gf).ChildNodes)
            ' In one view mode a parent with children also gets its ElementName written on a lower
            ' row, and takes an extra column.
            If e(gf).ChildNodes.Count() > EnumLookup.GetInt(409544) And _viewMode = EnumLookup.GetInt(409548) Then
                WriteNodeRow(e(gf), f + EnumLookup.GetInt(409552))
                _currentColumn += EnumLookup.GetInt(409556)
            End If
            ' When the descendants took up columns, the parent cell is merged from by across to ew
            ' so it spans them. For example, if the children end two columns to the right, the
            ' merge covers three cells, and ew takes by's Tag.
            ew = ReoGridControl1.Worksheets(0).Cells(f, _currentColumn)
            If by.Column <> ew.Column Then
                ReoGridControl1.Worksheets(0).Ranges(by.Position, ew.Position).Merge()
                ew.Tag = by.Tag
            End If
            _currentColumn += EnumLookup.GetInt(409560)
        Next
        ' After a non-empty sibling list, the column is stepped back, offsetting the increment the
        ' caller's own loop makes next.
        If e.Count() > EnumLookup.GetInt(409568) Then
            _currentColumn -= EnumLookup.GetInt(409572)
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Lists nodes depth-first down a single column, with each cell addressed by concatenating a
    ''' column name with _currentRow2. Each node takes one row, indented by its Indent, and its
    ''' children follow directly beneath it. The function always returns 0.
    ''' </summary>
    Private Function FillTreeRows(ByVal e As List(Of ElementNode)) As Integer
        For gf As Integer = EnumLookup.GetInt(409580) To e.Count() - EnumLookup.GetInt(409576) Step EnumLookup.GetInt(409616)

            ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), _currentRow2.ToString())).IsReadOnly =
                EnumLookup.GetInt(409584) <> 0

            ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), _currentRow2.ToString())).Data =
                e(gf).DisplayName
            If e(gf).Flag_N2 = EnumLookup.GetInt(409588) Then
                ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), _currentRow2.ToString())).Style.TextColor =
                       New SolidColor(ManifestDataHolder.GetString2(495226))
            End If

            ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), _currentRow2.ToString())).Tag = e(gf)

            ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), _currentRow2.ToString())).Style.Indent =
                CUShort(e(gf).Indent)

            ' ew keeps the parent's row, because the recursion below moves _currentRow2 past all
            ' of its descendants.
            Dim ew As Integer = _currentRow2

            Dim by As Cell
            If e(gf).ElementName = "dei:LineItems" Then
                by = ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), _currentRow2.ToString()))
                StyleCell(by, _baseColor)
            Else
                If e(gf).ElementName.Contains("pro") Then
                    by = ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), _currentRow2.ToString()))
                    StyleCell(by, _borderColor2)
                Else
                    by = ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), _currentRow2.ToString()))
                    StyleCell(by)
                End If
            End If
            ' The column auto-sizes to fit the widest label written so far.
            ReoGridControl1.Worksheets(0).ColumnHeaders(by.Column).IsAutoWidth = EnumLookup.GetInt(409596) <> 0

            _currentRow2 += EnumLookup.GetInt(409600)

            Dim nk As Integer = FillTreeRows(e(gf).ChildNodes)
            ' For a parent with children, its text gets a stored prefix. Then the form's
            ' OnCellMouseDown runs for that cell with synthetic arguments: zero points, and a
            ' button and click count taken from the lookup.
            If e(gf).ChildNodes.Count() > EnumLookup.GetInt(409604) Then
                ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), ew.ToString())).Data =
                    ManifestDataHolder.GetString2(147983) & ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), ew.ToString())).Data
                OnCellMouseDown(Nothing, New unvell.ReoGrid.Events.CellMouseEventArgs(ReoGridControl1.Worksheets(0),
                                                                                      ReoGridControl1.Worksheets(0).Cells(String.Concat(ManifestDataHolder.GetString2(43469), ew.ToString())),
                                                                                      New unvell.ReoGrid.Graphics.Point(),
                                                                                      New unvell.ReoGrid.Graphics.Point(),
                                                                                      CType(EnumLookup.GetInt(409608), unvell.ReoGrid.Interaction.MouseButtons),
                                                                                      EnumLookup.GetInt(409612)))
            End If

        Next
        Return 0

    End Function
#End Region

End Class
