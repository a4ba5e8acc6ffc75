' Searches the current worksheet for text typed in the search box, shading every cell that does
' not contain it and unshading those that do. Pressing Enter with non-blank text starts the scan,
' which reverses earlier shading as it goes, so repeated searches need no separate reset step.
Option Compare Text

Imports unvell.ReoGrid
Imports unvell.ReoGrid.Graphics

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "search"

    ''' <summary>
    ''' Visits every cell row by row, so the last match found is the one left focused and scrolled
    ''' into view; any exception is reported instead of thrown.
    ''' </summary>
    Private Sub ApplyCellStyles(ByRef searchText As Object)
        Try
            Dim sheet As Worksheet = ReoGridControl1.CurrentWorksheet
            Dim flag As Boolean = False

            For i As Integer = 0 To sheet.RowCount - 1
                For j As Integer = 0 To sheet.ColumnCount - 1
                    Dim data As Object = sheet.GetCellData(i, j)
                    If data IsNot Nothing Then
                        ' Upper-casing both sides makes the match case-insensitive, e.g. "cash"
                        ' matches "Cash at bank".
                        If UCase(CStr(data)).Contains(UCase(CStr(searchText))) Then
                            ' A matching cell loses earlier search shading; cells with any other
                            ' colour keep it.
                            If sheet.Cells(i, j).Style.BackColor = _highlightColor2 Then
                                sheet.Cells(i, j).Style.BackColor = Color.White
                            ElseIf sheet.Cells(i, j).Style.BackColor = Color.MistyRose Then
                                sheet.Cells(i, j).Style.BackColor = Color.Empty
                            End If

                            sheet.FocusPos = New CellPosition(i, j)

                            sheet.ScrollToCell(i, j)
                            flag = True
                            Continue For
                        End If
                    End If

                    ' A non-matching cell is shaded only if its background is plain White or
                    ' unset, mapping White to _highlightColor2 and unset to MistyRose.
                    If sheet.Cells(i, j).Style.BackColor = Color.White Then
                        sheet.Cells(i, j).Style.BackColor = _highlightColor2
                    ElseIf sheet.Cells(i, j).Style.BackColor = Color.Empty Then
                        sheet.Cells(i, j).Style.BackColor = Color.MistyRose
                    End If
                Next
            Next

            ' No cell matched, so the user is told.
            If flag = False Then
                Dim dr As DialogResult = FCP_AccessingXbrlDocument.ShowMyMessageBox("Element Not Found !", "Information")
            End If
            ReoGridControl1.Refresh()
        Catch ex As Exception
            ShowError("rgSearch" & " " & ex.ToString)
        End Try

    End Sub
#End Region

    Private Sub OnSearchKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtsearechcontents.KeyDown
        Try
            ' Any exception from the search is swallowed here.
            If e.KeyCode = Keys.Enter Then
                If Trim(txtsearechcontents.Text) <> "" Then
                    ApplyCellStyles(txtsearechcontents.Text)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True for a cell shaded from White by a search.
    ''' </summary>
    Private Function MatchesHighlight(ByVal e As Cell) As Boolean
        Return e.Style.BackColor = _highlightColor2
    End Function

    ''' <summary>
    ''' Compares the lookup result for the cell's element node id with DecimalPlaces.
    ''' </summary>
    Private Function MatchesSelectedCompany(ByVal e As Cell) As Boolean
        Return TextNumberParser.Lookup(IndexBoxer.ToText(ResolveElementNode(e).Id)) = DecimalPlaces
    End Function

End Class
