' Builds entry markup into the form's shared _headerHtml buffer, launches a companion executable,
' and checks sign-marked rows of the active Excel sheet against their #ROW# cells.
' AppendRecordHtml only appends, so callers decide the order of entries and when the buffer is
' read or reset. ScanSpreadsheetCells reads header markers from row 12 and data from rows 13 to 15
' of ExcelObj's active sheet, so a workbook must already be open. Each method swallows its own
' exceptions.
#Region "Imports"

Imports System.Data.OleDb
Imports BSBDAL
Imports BSBEntity
Imports BSBCommon
Imports BSXBRL.Class_SaveTransactions
#End Region

Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends a RoundNear entry followed by Change entries, inserting every value verbatim. An
    ''' entryType other than "Normal" or "Identifier" appends nothing.
    ''' </summary>
    Private Sub AppendRecordHtml(ByVal entryType As String, ByVal roundValue As String, ByVal fromValue1 As String, ByVal toValue1 As String, ByVal fromValue2 As String, ByVal toValue2 As String, ByVal fromValue3 As String)
        Try
            If entryType = "Normal" Then

                _headerHtml.Append("<Entry Type=""CoreLib:RoundNear""><Parameter Name=""Decimals"" Value=""0"" />" + roundValue + "</Entry>")
                _headerHtml.Append("<Entry Type=""Change""><Parameter Name=""From"">")
                _headerHtml.Append(fromValue1)
                _headerHtml.Append("</Parameter><Parameter Name=""To"">")
                _headerHtml.Append(toValue1)
                _headerHtml.Append("</Parameter></Entry><Entry Type=""Change""><Parameter Name=""From"">")
                _headerHtml.Append(fromValue2)
                _headerHtml.Append("</Parameter><Parameter Name=""To"">")
                _headerHtml.Append(toValue2)
                _headerHtml.Append("</Parameter></Entry><Entry Type=""Change""><Parameter Name=""From"">")
                _headerHtml.Append(fromValue3)
                _headerHtml.Append("</Parameter><Parameter Name=""To"">")
                ' The third Change entry takes fromValue3 as its From and reuses toValue2 as its
                ' To.
                _headerHtml.Append(toValue2)
                _headerHtml.Append("</Parameter></Entry>")

            ElseIf entryType = "Identifier" Then
                _headerHtml.Append("<Entry Type=""CoreLib:RoundNear""><Parameter Name=""Decimals"" Value=""0"" />" + roundValue + "</Entry>")
                _headerHtml.Append("<Entry Type=""Change""><Parameter Name=""From"">")
                _headerHtml.Append(fromValue1)
                _headerHtml.Append("</Parameter><Parameter Name=""To"">")
                _headerHtml.Append(toValue1)
                _headerHtml.Append("</Parameter></Entry><Entry Type=""Change""><Parameter Name=""From"">")
                _headerHtml.Append(fromValue2)
                ' The Identifier form stops after two Change entries, so fromValue3 is not used
                ' here.
                _headerHtml.Append("</Parameter><Parameter Name=""To"">" + toValue2 + "</Parameter></Entry>")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LaunchHelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The executable path is ClsUpdate.spath() with "\BSWordPadXBRL.exe" appended. If the
            ' start fails, for example because the file is missing, the exception is swallowed and
            ' nothing is shown.
            Dim sme111 As Process = Process.Start(ClsUpdate.spath() + "\BSWordPadXBRL.exe")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a label cell is not numeric or a sign-marked row disagrees with a
    ''' "#ROW#" cell. The first mismatch selects that cell, shows a message and stops the scan.
    ''' If an exception is thrown before the result is assigned, False comes back.
    ''' </summary>
    Private Function ScanSpreadsheetCells() As Boolean

        Dim result As Boolean = False
        Dim counter As Integer = 0
        Try
            ' ClmCounter is the sheet row, 13 to 15. A row is checked only when Val of its column
            ' C formula is positive; text or a blank cell gives 0, so the row is skipped.
            For ClmCounter As Integer = 13 To 15
                If Val(Trim(CStr(ExcelObj.ActiveSheet.Range("C" & ClmCounter.ToString).Formula))) > 0 Then
                    ' counter stays 0, so column indexes run from 13 to _columnSpan - 3, and
                    ' header markers are read from row 12 of each column.
                    For rowCounter As Integer = 13 To _columnSpan - 3
                        If UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(counter + rowCounter) & "12").Value)).Contains(UCase("#LABEL#")) Then
                            Dim FormulaSign As String = ""
                            If IsNumeric(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(counter + rowCounter) & ClmCounter.ToString).Formula)) Then
                                ' The sign is just the first character of the label cell's
                                ' formula: "-5" gives "-" and "5" gives "5".
                                FormulaSign = Mid(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(counter + rowCounter) & ClmCounter.ToString).Formula), 1, 1)
                            Else
                                ' Exit For leaves only the column loop. Scanning goes on with the
                                ' next row, where a later matching comparison can set result back
                                ' to False.
                                result = True
                                Exit For
                            End If
                            For labelCounter As Integer = 13 To _columnSpan - 3
                                ' Each #ROW# column of the same row is compared with the sign. The
                                ' #ROW# cell's whole formula must equal the one-character sign, so
                                ' with sign "-" a cell holding "-" passes but "-1" fails.
                                If UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(counter + labelCounter) & "12").Formula)).Contains(UCase("#ROW#")) Then
                                    Dim rowSign As String = CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(counter + labelCounter) & ClmCounter.ToString).Formula)
                                    If FormulaSign = rowSign Then
                                        result = False
                                    Else
                                        result = True
                                        ExcelObj.ActiveSheet.Range(ColumnLetter(counter + labelCounter) & ClmCounter.ToString).Select()
                                        Dim dr As DialogResult = MessageBox.Show("Invalid Formula")
                                        ' GoTo leaves all three loops at once, which a single Exit
                                        ' For cannot do, so only the first mismatch is selected
                                        ' and reported.
                                        GoTo OutMain
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next
OutMain:
            ' This line is reached both when the loops finish and through the GoTo. result then
            ' holds the last comparison made, or True after the jump.
            ScanSpreadsheetCells = result
        Catch ex As Exception
        End Try
    End Function
End Class
