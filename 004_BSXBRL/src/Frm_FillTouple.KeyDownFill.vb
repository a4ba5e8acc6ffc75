' Handles keys and fills cells on the form's OWC11 spreadsheet, held in ExcelObj. When a key is
' pressed over an empty active cell, the row-type flags pick which columns count as key columns.
' In a key column the row is cut and Monnaie.Traite_Monnaie runs; in any other column the row is
' only selected. FillSheetRows writes a value into column C, using a factor chosen from
' _errorCount.
Imports OWC11

Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    Private Sub CheckExcelReady(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cellEmpty As Boolean
        cellEmpty = isCellempty(ExcelObj)

    End Sub
    Private Sub OnIdleEvent(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Disposes the form as it closes.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()

    End Sub
    ''' <summary>
    ''' Does nothing for Enter or for a non-empty active cell. The flags are checked in order:
    ''' detail, then summary, then total, then none. The first true flag decides, so a form with
    ''' both detail and summary rows uses only the detail columns, 1 to 5.
    ''' </summary>
    Private Sub OnKeyDownFill(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then

                ' Enter returns early, so it never cuts or selects a row.
                Exit Sub
            End If
            If (isCellempty(ExcelObj)) Then
                If _hasDetailRows = True Then

                    If ExcelObj.ActiveCell.Column = 1 Or ExcelObj.ActiveCell.Column = 2 Or ExcelObj.ActiveCell.Column = 3 Or ExcelObj.ActiveCell.Column = 4 Or ExcelObj.ActiveCell.Column = 5 Then

                        ' Selects the active cell's row before the cut, because Cut acts on the
                        ' application's current selection.
                        OWC.Range_excel(ExcelObj.ActiveCell.Row).Select()
                        ExcelObj.Application.Selection.Cut()
                        Monnaie.Traite_Monnaie()
                        Exit Sub

                    Else

                        OWC.Range_excel(ExcelObj.ActiveCell.Row).Select()
                    End If

                ElseIf _hasSummaryRows = True Then

                    If ExcelObj.ActiveCell.Column = 6 Or ExcelObj.ActiveCell.Column = 7 Then
                        OWC.Range_excel(ExcelObj.ActiveCell.Row).Select()
                        ExcelObj.Application.Selection.Cut()
                        Monnaie.Traite_Monnaie()
                        Exit Sub

                    Else

                        OWC.Range_excel(ExcelObj.ActiveCell.Row).Select()
                    End If
                ElseIf _hasTotalRows = True Then
                    If ExcelObj.ActiveCell.Column = 1 Or ExcelObj.ActiveCell.Column = 2 Then
                        OWC.Range_excel(ExcelObj.ActiveCell.Row).Select()
                        ExcelObj.Application.Selection.Cut()
                        Monnaie.Traite_Monnaie()
                        Exit Sub

                    Else

                        OWC.Range_excel(ExcelObj.ActiveCell.Row).Select()
                    End If

                Else
                    If ExcelObj.ActiveCell.Column = 1 Then

                        OWC.Range_excel(ExcelObj.ActiveCell.Row).Select()
                        ExcelObj.Application.Selection.Cut()
                        Monnaie.Traite_Monnaie()
                        Exit Sub

                    Else

                        OWC.Range_excel(ExcelObj.ActiveCell.Row).Select()
                    End If

                End If
            End If

        Catch ex As Exception
            ' Any spreadsheet error is shown in a message box and not raised again.
            Dim result As DialogResult = MessageBox.Show(GetMsg(ex))

        End Try


    End Sub
    Private Sub FillSheetRows()
        ' The default factor is 10.5, used when _errorCount is not 2 to 5. For example,
        ' _errorCount = 4 passes 1000000 to Monetory.
        Dim monetory_share As Double = 10.5
        If _errorCount = 2 Then
            monetory_share = 1

        ElseIf _errorCount = 3 Then
            monetory_share = 1000

        ElseIf _errorCount = 4 Then
            monetory_share = 1000000

        ElseIf _errorCount = 5 Then
            monetory_share = 1000000000

        End If
        ' Starts at row 12 and stops at the first row that isCellempty_MoneT reports empty. No row
        ' is written if ScrollOffsetY is below 12.
        For index_cl As Integer = 12 To App.AppSettings.ScrollOffsetY
            If isCellempty_MoneT(index_cl) = True Then

                Exit For
            End If
            Dim rng As OWC11.Range = OWC.Range_excel("SHEET1", "C" & index_cl & ":" & "C" & index_cl)
            ' Writes into column C only, one row per loop pass, with the "f" mode.
            SetCells(rng, "f", Monetory(monetory_share))
        Next

    End Sub
End Class
