' Checks report cells on the current ReoGrid worksheet for non-numeric entries and for repeated
' values, and marks offending cells with a red background. Each of the three main checks reads the
' list stored for _reportCode in CompanyColumns and uses its entries at index 8 and 10 to locate
' two columns. With _viewMode 1 they walk the rows of _selectedRange across columns A up to a
' boundary column derived from the selection; otherwise they walk rows 1 to 45 of the two columns
' found by their text. ValidateAndFillColumns collects every offender in the shared _tempItems
' list before painting, while the duplicate checks stop and return True at the first match. Errors
' raised inside the cell scans are shown in a message box rather than passed on, so callers see
' only the Boolean.
Imports unvell.ReoGrid

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "For Seperate Form Row/Col Check if any 14.06.2019"
    ''' <summary>
    ''' Returns True when at least one checked cell holds non-empty text that is not numeric; those
    ''' cells end up red. Numeric cells that were red from an earlier run are set back to white.
    ''' </summary>
    Private Function ValidateAndFillColumns() As Boolean
        Dim vRet As Boolean = False
        ' _tempItems is form state that is filled here and read at the end. Clearing it first
        ' stops cells flagged by an earlier call from being painted again.
        _tempItems.Clear()
        Dim ben As String = ""
        Dim cls As String = ""
        Dim tben As String = ""
        Dim tcls As String = ""
        ' When this yields Nothing, no cell is checked and the method returns False. Otherwise the
        ' list must hold at least 11 entries, because indexes 8 and 10 are read below.
        Dim mylist As List(Of String) = CType(CompanyColumns(_reportCode), List(Of String))
        If mylist IsNot Nothing Then
            If _viewMode = 1 Then
                ' The column scan stops when it reaches this name, so only columns to its left are
                ' checked. If the name is not a single letter from A to Z, all 26 columns are
                ' scanned.
                Dim mysel As String = ToColumnName(_selectedRange.Col + 2)
                Dim r1, r2 As Integer
                Dim st1 As CellPosition = _selectedRange.StartPos
                ' Selection positions are zero-based, and adding 1 gives one-based row numbers for
                ' FindColumnAddress. For example, a selection over rows 2 to 4 gives r2 = 3, 4 and
                ' 5, which is three passes.
                Dim st_indx As Integer = st1.Row + 1
                Dim en1 As CellPosition = _selectedRange.EndPos
                Dim en_indx As Integer = en1.Row + 1
                ' Each pass sets tben and tcls for one row of the selection, and the checks
                ' below run on that row's addresses.
                For r2 = st_indx To en_indx
                    tben = FindColumnAddress(mylist(8), r2)
                    tcls = FindColumnAddress(mylist(10), r2)
                    Try
                        ' Column letters come from Asc("A") + r1, so r1 = 2 gives "C". Each
                        ' address is that letter joined with the text returned for the row.
                        For r1 = 0 To 25
                            Dim myCol As String = Chr(Asc("A") + r1)
                            If CStr(myCol) = CStr(mysel) Then
                                Exit For
                            End If
                            If CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Data) <> "" Then
                                ' "FD" is accepted as a valid entry only in this view mode; the
                                ' branch that is not view mode 1 has no such exemption.
                                If CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Data) <> "FD" Then
                                    ' Non-numeric text is only recorded here. Painting waits until
                                    ' every selected row has been scanned.
                                    If Not IsNumeric(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Data)) Then
                                        Dim ss As Integer = _tempItems.Add(myCol & tben)
                                    ElseIf ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Style.BackColor = Color.Red Then
                                        ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Style.BackColor = Color.White
                                    End If
                                End If
                            End If
                            If CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Data) <> "" Then
                                If CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Data) <> "FD" Then
                                    If Not IsNumeric(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Data)) Then
                                        Dim ss As Integer = _tempItems.Add(myCol & tcls)
                                    ElseIf ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Style.BackColor = Color.Red Then
                                        ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Style.BackColor = Color.White
                                    End If
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        ' An error on one row is reported, and the loop then continues with the
                        ' next selected row.
                        MessageBox.Show("Error in " & ex.Message)
                    End Try
                Next
            Else
                ' Outside view mode 1, the two column texts are looked up once. An empty result
                ' turns off the check for that column.
                ben = FindCellAddressByText(mylist(8))
                cls = FindCellAddressByText(mylist(10))
                Try
                    For r1 As Integer = 1 To 45
                        ' For report codes nbb, nbp and nbv, compared without regard to case, the
                        ' first column is skipped entirely and only the second column is
                        ' validated.
                        If UCase(_reportCode) <> UCase("nbb") Then
                            If UCase(_reportCode) <> UCase("nbp") Then
                                If UCase(_reportCode) <> UCase("nbv") Then
                                    If ben <> "" Then
                                        If CStr(ReoGridControl1.CurrentWorksheet.Cells(ben & r1).Data) <> "" Then
                                            If Not IsNumeric(CStr(ReoGridControl1.CurrentWorksheet.Cells(ben & r1).Data)) Then
                                                Dim vGetSeq As Integer = _tempItems.Add(ben & r1)
                                            ElseIf ReoGridControl1.CurrentWorksheet.Cells(ben & r1).Style.BackColor = Color.Red Then
                                                ReoGridControl1.CurrentWorksheet.Cells(ben & r1).Style.BackColor = Color.White
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        If cls <> "" Then
                            If CStr(ReoGridControl1.CurrentWorksheet.Cells(cls & r1).Data) <> "" Then
                                If Not IsNumeric(CStr(ReoGridControl1.CurrentWorksheet.Cells(cls & r1).Data)) Then
                                    Dim vGetSeq As Integer = _tempItems.Add(cls & r1)
                                ElseIf ReoGridControl1.CurrentWorksheet.Cells(cls & r1).Style.BackColor = Color.Red Then
                                    ReoGridControl1.CurrentWorksheet.Cells(cls & r1).Style.BackColor = Color.White
                                End If
                            End If
                        End If
                    Next
                Catch ex As Exception
                    MessageBox.Show("Error in " & ex.Message)
                End Try
            End If
            ' Every collected address is painted red in one pass, and any entry makes the result
            ' True.
            If _tempItems.Count > 0 Then
                For r3 As Integer = 0 To _tempItems.Count - 1
                    ReoGridControl1.CurrentWorksheet.Cells(_tempItems(r3)).Style.BackColor = Color.Red
                Next
                vRet = True
            End If
        End If
        ' Returns False when no list exists for the report code or when no cell was collected.
        Return vRet
    End Function

    ''' <summary>
    ''' Reports whether two cells hold equal trimmed text, comparing cells in the same row in view
    ''' mode 1 and cells in the same column otherwise. It paints one cell of the first matching pair
    ''' red and returns True at once. The colours of other cells are not changed.
    ''' </summary>
    Private Function CheckDuplicateRows() As Boolean
        Dim vRet As Boolean = False
        Dim ben As String = ""
        Dim cls As String = ""
        Dim tben As String = ""
        Dim tcls As String = ""
        Dim mylist As List(Of String) = CType(CompanyColumns(_reportCode), List(Of String))
        If mylist IsNot Nothing Then
            If _viewMode = 1 Then
                ' Uses Col + 2, the same boundary as ValidateAndFillColumns, so both checks cover
                ' the same column range.
                Dim mysel As String = ToColumnName(_selectedRange.Col + 2)
                Dim r1, r2 As Integer
                Dim st1 As CellPosition = _selectedRange.StartPos
                Dim st_indx As Integer = st1.Row + 1
                Dim en1 As CellPosition = _selectedRange.EndPos
                Dim en_indx As Integer = en1.Row + 1
                For r2 = st_indx To en_indx
                    tben = FindColumnAddress(mylist(8), r2)
                    tcls = FindColumnAddress(mylist(10), r2)
                    Try
                        For r1 = 0 To 25
                            Dim myCol As String = Chr(Asc("A") + r1)
                            If CStr(myCol) = CStr(mysel) Then
                                Exit For
                            End If
                            ' Each column is compared with every later column before the boundary,
                            ' and this Exit For ends only the inner loop. For example, with
                            ' boundary "D" the pairs checked are A-B, A-C and B-C.
                            For r3 As Integer = r1 + 1 To 25
                                Dim nextCol As String = Chr(Asc("A") + r3)
                                If CStr(nextCol) = CStr(mysel) Then
                                    Exit For
                                End If
                                ' Only a non-empty left cell can produce a match. On a match, the
                                ' left cell of the pair is the one painted.
                                If Len(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Data)) > 0 Then
                                    If Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Data)) = Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(nextCol & tben).Data)) Then
                                        ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Style.BackColor = Color.Red
                                        vRet = True
                                        ' Returning at the first duplicate means later duplicates
                                        ' stay unmarked until the next call.
                                        Return vRet
                                    End If
                                End If
                                If Len(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Data)) > 0 Then
                                    If Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Data)) = Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(nextCol & tcls).Data)) Then
                                        ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Style.BackColor = Color.Red
                                        vRet = True
                                        Return vRet
                                    End If
                                End If
                            Next
                        Next
                    Catch ex As Exception
                        MessageBox.Show("Error in " & ex.Message)
                    End Try
                Next
            Else
                ben = FindCellAddressByText(mylist(8))
                cls = FindCellAddressByText(mylist(10))
                Try
                    ' Every pair of rows from 1 to 45 with r1 < r2 is compared, which is 45 × 44 /
                    ' 2 = 990 pairs for each column.
                    For r1 As Integer = 1 To 45
                        For r2 As Integer = r1 + 1 To 45
                            ' The emptiness test applies to the later row, and the later row is
                            ' the one painted. For example, equal values in rows 3 and 7 mark row
                            ' 7.
                            If ben <> "" AndAlso Len(CStr(ReoGridControl1.CurrentWorksheet.Cells(ben & r2).Data)) > 0 Then
                                If Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(ben & r1).Data)) = Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(ben & r2).Data)) Then
                                    ReoGridControl1.CurrentWorksheet.Cells(ben & r2).Style.BackColor = Color.Red
                                    vRet = True
                                    Return vRet
                                End If
                            End If
                            If cls <> "" AndAlso Len(CStr(ReoGridControl1.CurrentWorksheet.Cells(cls & r2).Data)) > 0 Then
                                If Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(cls & r1).Data)) = Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(cls & r2).Data)) Then
                                    ReoGridControl1.CurrentWorksheet.Cells(cls & r2).Style.BackColor = Color.Red
                                    vRet = True
                                    Return vRet
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                    MessageBox.Show("Error in " & ex.Message)
                End Try
            End If
        End If
        Return vRet
    End Function

    ''' <summary>
    ''' Uses the same pair search as CheckDuplicateRows but paints the later cell of the matching
    ''' pair. After each non-matching comparison against a non-empty first cell, it also sets the
    ''' later cell to white, so only cells visited before the first duplicate are cleared.
    ''' </summary>
    Private Function CheckDuplicateColumns() As Boolean
        Dim vRet As Boolean = False
        Dim ben As String = ""
        Dim cls As String = ""
        Dim tben As String = ""
        Dim tcls As String = ""
        Dim mylist As List(Of String) = CType(CompanyColumns(_reportCode), List(Of String))
        If mylist IsNot Nothing Then
            If _viewMode = 1 Then
                ' Uses Col + 4, so the boundary column is two columns further right than in the
                ' other two checks.
                Dim mysel As String = ToColumnName(_selectedRange.Col + 4)
                Dim r1, r2 As Integer
                Dim st1 As CellPosition = _selectedRange.StartPos
                Dim st_indx As Integer = st1.Row + 1
                Dim en1 As CellPosition = _selectedRange.EndPos
                Dim en_indx As Integer = en1.Row + 1
                For r2 = st_indx To en_indx
                    tben = FindColumnAddress(mylist(8), r2)
                    tcls = FindColumnAddress(mylist(10), r2)
                    Try
                        For r1 = 0 To 25
                            Dim myCol As String = Chr(Asc("A") + r1)
                            If CStr(myCol) = CStr(mysel) Then
                                Exit For
                            End If
                            For r3 As Integer = r1 + 1 To 25
                                Dim nextCol As String = Chr(Asc("A") + r3)
                                If CStr(nextCol) = CStr(mysel) Then
                                    Exit For
                                End If
                                If Len(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Data)) > 0 Then
                                    If Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tben).Data)) = Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(nextCol & tben).Data)) Then
                                        ReoGridControl1.CurrentWorksheet.Cells(nextCol & tben).Style.BackColor = Color.Red
                                        vRet = True
                                        Return vRet
                                    End If
                                    ' This reset runs only when the first cell is non-empty and
                                    ' unequal. A cell compared only against empty left cells keeps
                                    ' whatever colour it had.
                                    ReoGridControl1.CurrentWorksheet.Cells(nextCol & tben).Style.BackColor = Color.White
                                End If
                                If Len(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Data)) > 0 Then
                                    If Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(myCol & tcls).Data)) = Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(nextCol & tcls).Data)) Then
                                        ReoGridControl1.CurrentWorksheet.Cells(nextCol & tcls).Style.BackColor = Color.Red
                                        vRet = True
                                        Return vRet
                                    End If
                                    ReoGridControl1.CurrentWorksheet.Cells(nextCol & tcls).Style.BackColor = Color.White
                                End If
                            Next
                        Next
                    Catch ex As Exception
                        MessageBox.Show("Error in " & ex.Message)
                    End Try
                Next
            Else
                ' Same lookup as the other checks: an empty address skips that column for all 45
                ' rows.
                ben = FindCellAddressByText(mylist(8))
                cls = FindCellAddressByText(mylist(10))
                Try
                    For r1 As Integer = 1 To 45
                        For r2 As Integer = r1 + 1 To 45
                            ' Here the emptiness test applies to the earlier row, unlike
                            ' CheckDuplicateRows, which tests the later row.
                            If ben <> "" AndAlso Len(CStr(ReoGridControl1.CurrentWorksheet.Cells(ben & r1).Data)) > 0 Then
                                If Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(ben & r1).Data)) = Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(ben & r2).Data)) Then
                                    ReoGridControl1.CurrentWorksheet.Cells(ben & r2).Style.BackColor = Color.Red
                                    vRet = True
                                    Return vRet
                                End If
                                ' The later row is cleared each time it differs from a non-empty
                                ' earlier row. Because painting red returns at once, this never
                                ' overwrites a mark made in the same call.
                                ReoGridControl1.CurrentWorksheet.Cells(ben & r2).Style.BackColor = Color.White
                            End If
                            If cls <> "" AndAlso Len(CStr(ReoGridControl1.CurrentWorksheet.Cells(cls & r1).Data)) > 0 Then
                                If Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(cls & r1).Data)) = Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells(cls & r2).Data)) Then
                                    ReoGridControl1.CurrentWorksheet.Cells(cls & r2).Style.BackColor = Color.Red
                                    vRet = True
                                    Return vRet
                                End If
                                ReoGridControl1.CurrentWorksheet.Cells(cls & r2).Style.BackColor = Color.White
                            End If
                        Next
                    Next
                Catch ex As Exception
                    MessageBox.Show("Error in " & ex.Message)
                End Try
            End If
        End If
        Return vRet
    End Function

    ''' <summary>
    ''' Compares rows 1 to 45 pairwise, using addresses built from the row number alone. On the
    ''' first equal trimmed pair with a non-empty later cell, it paints the later cell red and
    ''' returns True.
    ''' </summary>
    Private Function ValidateRowPairs() As Boolean
        Dim vRet As Boolean = False
        Try
            For r1 As Integer = 1 To 45
                For r2 As Integer = r1 + 1 To 45
                    If CStr(ReoGridControl1.CurrentWorksheet.Cells("" & r2).Data) <> "" Then
                        If Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells("" & r1).Data)) = Trim(CStr(ReoGridControl1.CurrentWorksheet.Cells("" & r2).Data)) Then
                            ReoGridControl1.CurrentWorksheet.Cells("" & r2).Style.BackColor = Color.Red
                            vRet = True
                            ' The control is refreshed only on this path, so the red mark appears
                            ' at once. A False result leaves the display unrefreshed.
                            ReoGridControl1.Refresh()
                            Return vRet
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show("Error in " & ex.Message)
        End Try
        Return vRet
    End Function
#End Region

End Class
