' ValidateRangeRows and CollectMismatchedCells walk the current selection in _selectedRange, one
' line at a time, on the active worksheet. _viewMode picks the direction: mode 2 goes column by
' column over the selected rows, and every other mode goes row by row from column A to the
' selection's last column. A line only counts when it holds more than one non-empty cell and more
' than one cell that the predicate for that branch accepts. _reportCode decides whether extra
' checks apply, and Option Compare Text makes every string equality here case-insensitive. Both
' methods share _selectedRange, _viewMode and _reportCode, and each swallows any exception.
Option Compare Text

Imports System.Math
Imports System.Web
Imports unvell.ReoGrid
Imports unvell.ReoGrid.DataFormat
Imports unvell.ReoGrid.Data
Imports unvell.ReoGrid.CellTypes
Imports unvell.ReoGrid.Events
Imports unvell.ReoGrid.Views
Imports unvell.ReoGrid.Rendering
Imports unvell.ReoGrid.WinForm


Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent


    ''' <summary>
    ''' Returns True as soon as any line qualifies. Zero-based grid indexes get +1 to form A1-style
    ''' addresses.
    ''' </summary>
    Private Function ValidateRangeRows() As Boolean
        Try
            If _viewMode = 1 Then
                Dim Ss As String = "A"
                Dim bf As String = ToColumnName(_selectedRange.EndPos.Col + 1)
                ' Example: with StartPos.Row 2 and EndPos.Row 4, Cl runs 3, 4, 5, and each pass
                ' builds one address of the form "A3:" & bf & "3".
                For Cl As Integer = _selectedRange.StartPos.Row + 1 To _selectedRange.EndPos.Row + 1
                    Dim Se = Me.ReoGridControl1.CurrentWorksheet.Ranges
                    Dim Rn As ReferenceRange = Se(Ss & Cl & ":" & bf & Cl)
                    ' Counts cells whose Data is not Nothing. A row with zero or one filled cell
                    ' is skipped without evaluating the predicate.
                    Dim b As List(Of Cell) = Rn.Cells.Where(Function(el) Not IsNothing(el.Data)).Select(Function(u) u).ToList
                    If b.Count > 1 Then
                        ' In mode 1, more than one cell accepted by IsPositiveAmountCell is enough
                        ' to return True, with no report-code check.
                        Dim k As List(Of Cell) = Rn.Cells.Where(AddressOf IsPositiveAmountCell).Select(Function(u) u).ToList
                        If k.Count > 1 Then
                            Return True
                        End If
                    End If
                Next
            ElseIf _viewMode = 2 Then
                For Cl As Integer = 1 To _selectedRange.EndCol + 1
                    Dim bf As String = ToColumnName(Cl)
                    Dim Se = Me.ReoGridControl1.CurrentWorksheet.Ranges
                    Dim Rn As ReferenceRange = Se(bf & (_selectedRange.StartPos.Row + 1) & ":" & bf & (_selectedRange.EndPos.Row + 1))
                    Dim b As List(Of Cell) = Rn.Cells.Where(Function(el) Not IsNothing(el.Data)).Select(Function(u) u).ToList
                    If b.Count > 1 Then
                        Dim k As List(Of Cell) = Rn.Cells.Where(AddressOf IsNamedAmountCell).Select(Function(u) u).ToList
                        If k.Count > 1 Then
                            ' When _reportCode is blank, each match must also pass the row test
                            ' below. Otherwise two matches alone are enough.
                            If UCase(_reportCode) = UCase("") Then
                                Dim Cc As Integer = k.Count - 1
                                For l As Integer = 0 To Cc
                                    Dim Abb As Boolean = False
                                    ' A matching cell qualifies only if no other cell in its row,
                                    ' from column A up to the loop limit, holds text.
                                    For Sf As Integer = 1 To _selectedRange.EndCol + 1
                                        Dim Sc As String = ToColumnName(Sf)
                                        Dim Sv As Object = Me.ReoGridControl1.CurrentWorksheet.Cells(Sc & (k(l).Row + 1)).Data
                                        ' Sf is one-based while Column is zero-based, hence the +1
                                        ' that skips the candidate's own cell. Numeric strings do
                                        ' not count as text.
                                        If Sf <> k(l).Column + 1 AndAlso CStr(Sv) <> "" AndAlso Not IsNumeric(Sv) Then
                                            Abb = True
                                        End If
                                    Next
                                    ' The first candidate without text elsewhere in its row ends
                                    ' the whole method with True. Later candidates and lines are
                                    ' not checked.
                                    If Abb = False Then
                                        Return True
                                    End If
                                Next
                            Else
                                ' With a non-blank _reportCode, more than one match in a column is
                                ' sufficient.
                                Return True
                            End If
                        End If
                    End If
                Next
            Else
                ' This is the fallback for any _viewMode other than 1 or 2. It uses the same
                ' row-wise traversal as mode 1, but with the IsNamedPercentCell predicate.
                Dim Ss As String = "A"
                Dim bf As String = ToColumnName(_selectedRange.EndPos.Col + 1)
                For Cl As Integer = _selectedRange.StartPos.Row + 1 To _selectedRange.EndPos.Row + 1
                    Dim Se = Me.ReoGridControl1.CurrentWorksheet.Ranges
                    Dim Rn As ReferenceRange = Se(Ss & Cl & ":" & bf & Cl)
                    Dim b As List(Of Cell) = Rn.Cells.Where(Function(el) Not IsNothing(el.Data)).Select(Function(u) u).ToList
                    If b.Count > 1 Then
                        Dim k As List(Of Cell) = Rn.Cells.Where(AddressOf IsNamedPercentCell).Select(Function(u) u).ToList
                        If k.Count > 1 Then
                            If UCase(_reportCode) = UCase("") Then
                                For l As Integer = 0 To k.Count - 1
                                    Dim Ps As CellPosition = k(l).Position
                                    Dim Cn As String = ToColumnName(Ps.Col + 1)
                                    Dim Abb As Boolean = False
                                    ' Rw covers one-based rows 1 to EndRow of the candidate's
                                    ' column. Any cell there whose text is non-empty disqualifies
                                    ' the candidate.
                                    For Rw As Integer = 1 To _selectedRange.EndRow
                                        If CStr(Me.ReoGridControl1.CurrentWorksheet.Cells(Cn & Rw).Data) <> "" Then
                                            Abb = True
                                        End If
                                    Next
                                    If Abb = False Then
                                        Return True
                                    End If
                                Next
                            Else
                                Return True
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ' Reached when no line qualifies, and also after any exception, because the Catch block is
        ' empty.
        Return False
    End Function
    ''' <summary>
    ''' Uses the same two traversals as ValidateRangeRows. Mode 2 scans columns with
    ''' IsNamedMonetaryCell, and every other mode scans rows with IsNamedSharesCell. When
    ''' _reportCode is not blank, each matched cell's address is looked up in _collectedItems.
    ''' </summary>
    Private Sub CollectMismatchedCells()
        Try
            ' Mode 1 has no separate branch here and falls into the row-wise scan.
            If _viewMode = 2 Then
                For Cl As Integer = 1 To _selectedRange.EndCol + 1
                    Dim bf As String = ToColumnName(Cl)
                    Dim Se = Me.ReoGridControl1.CurrentWorksheet.Ranges
                    Dim Rn As ReferenceRange = Se(bf & (_selectedRange.StartPos.Row + 1) & ":" & bf & (_selectedRange.EndPos.Row + 1))
                    Dim b As List(Of Cell) = Rn.Cells.Where(Function(el) Not IsNothing(el.Data)).Select(Function(DD) DD).ToList
                    If b.Count > 1 Then
                        Dim k As List(Of Cell) = Rn.Cells.Where(AddressOf IsNamedMonetaryCell).Select(Function(DD) DD).ToList
                        If k.Count > 1 Then
                            Dim Cc As Integer = k.Count - 1
                            For l As Integer = 0 To Cc
                                If UCase(_reportCode) <> UCase("") Then
                                    ' Ix holds the position of the cell's address within
                                    ' _collectedItems for that matched cell.
                                    Dim Ix As Integer = _collectedItems.IndexOf(k(l).Address)
                                End If
                            Next
                        End If
                    End If
                Next
            Else
                Dim Ss As String = "A"
                Dim bf As String = ToColumnName(_selectedRange.EndPos.Col + 1)
                ' Cl uses the same one-based row numbering as the row-wise loops in
                ' ValidateRangeRows, so each address covers one full selected row from column A.
                For Cl As Integer = _selectedRange.StartPos.Row + 1 To _selectedRange.EndPos.Row + 1
                    Dim Se = Me.ReoGridControl1.CurrentWorksheet.Ranges
                    Dim Rn As ReferenceRange = Se(Ss & Cl & ":" & bf & Cl)
                    Dim b As List(Of Cell) = Rn.Cells.Where(Function(el) Not IsNothing(el.Data)).Select(Function(u) u).ToList
                    If b.Count > 1 Then
                        Dim k As List(Of Cell) = Rn.Cells.Where(AddressOf IsNamedSharesCell).Select(Function(u) u).ToList
                        If k.Count > 1 Then
                            For l As Integer = 0 To k.Count - 1
                                If UCase(_reportCode) <> UCase("") Then
                                    ' The lookup runs once for every match in a qualifying row,
                                    ' and only when _reportCode is non-blank.
                                    Dim Ix As Integer = _collectedItems.IndexOf(k(l).Address)
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
