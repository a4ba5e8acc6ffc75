Imports System.Text.RegularExpressions
Imports App

Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks whether e is a list of numbers joined by the two-character separator. When no
    ''' separator is present, it checks a single value with WebControlCS.UtilHelper.IsNumeric
    ''' instead. With the separator, every part must match the pattern below: "12˃˃-3,5" gives True,
    ''' while "12˃˃" gives False because its empty last part has no digit. An exception exits
    ''' without a Return, so the result is the Boolean default, False.
    ''' </summary>
    Private Function IsNumericList(e As String) As Boolean
        Try
            ' Allows an optional leading minus, at least one digit, then at most one comma
            ' followed by more digits. A dot is not accepted, so "3.5" fails while "3,5" and "-35"
            ' pass. In .NET, \d also matches non-ASCII decimal digits.
            Dim numberPattern As Regex = New Regex("^[-]?\d+[,]?\d*$")
            Dim parts() As String
            If e.Contains("˃˃") Then
                parts = e.Split(New String() {"˃˃"}, StringSplitOptions.None)
            Else
                Return WebControlCS.UtilHelper.IsNumeric(e)
            End If
            ' Splitting a string that contains the separator always gives at least two parts, so
            ' this branch runs whenever the split ran.
            If parts.Length > 1 Then
                For i As Integer = 0 To parts.Length - 1
                    If Not numberPattern.IsMatch(parts(i)) Then
                        Return False
                    End If
                Next
                Return True
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Accepts an optional sign, optional integer digits, an optional dot and at least one digit
    ''' after it, then an optional exponent. ".5", "-2.5E-3" and "1e3" match. "5.", "1,5" and an
    ''' empty string do not.
    ''' </summary>
    Private Function MatchesPattern(e As String) As Boolean
        Dim pattern As Regex = New Regex("(^[-+]?[0-9]*\.?[0-9]+([eE][-+]?[0-9]+)?$)")
        Return pattern.IsMatch(e)
    End Function

    Private Sub SaveRecordTotals(key As Integer)
        ' This conversion sits before the Try, so a failure here is not caught by this method's
        ' handler and reaches the caller.
        Dim currentValue As Double = CDbl(_cellValues(key))
        Try
            Dim newId As Double
            ' ISNULL turns the sum of an empty table into 0, so the new id is 1. When the
            ' CURRVALUE values sum to 41, the new id is 42.
            Dim sql As String = "select ISNULL(SUM(CURRVALUE),0)+1 from PO_TOUPLE_CDK"
            newId = CDbl(_remoteServer.executeScalarNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing))

            ' The statement has no WHERE clause, so it sets these three columns on every row of
            ' PO_TOUPLE_CDK. The numbers are concatenated into the text without quotes.
            sql = "Update PO_TOUPLE_CDK Set CDK_ID = " & newId _
                & ",CURRVALUE = " & currentValue _
                & ",ORIGINCURRVALUE = " & _scaleFactor
            ' A message appears only when the statement affected no rows and ConnectionStatus is
            ' not empty. VB string comparison treats Nothing as equal to "", so a Nothing status
            ' also suppresses the message. Or does not short-circuit, so both sides are evaluated.
            ' Every statement in this file that checks its result uses this same test.
            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
            ' Style 16 is MsgBoxStyle.Critical with only the OK button, so an error shows one OK
            ' box with the critical icon.
            Dim result As MsgBoxResult = MsgBox(ex.Message, CType(0 + 0 + 16, MsgBoxStyle))
        End Try
    End Sub

    ''' <summary>
    ''' Runs one statement for the current kind, then sums sheet rows into debit and credit totals
    ''' by kind. It then runs nine statements: three debit totals, three credit totals and three
    ''' combined totals.
    ''' </summary>
    Private Sub WriteSummaryRows(server As RemoteClass.RemoteServer)
        Dim sql As String
        Dim debitColumn1 As Double = 0
        Dim debitColumn2 As Double = 0
        Dim debitColumn3 As Double = 0
        Dim creditColumn1 As Double = 0
        Dim creditColumn2 As Double = 0
        Dim creditColumn3 As Double = 0
        Dim kind As String = ""
        Try
            ' When _scaleFactor equals neither setting, kind stays empty and every statement below
            ' still runs with it.
            If _scaleFactor = CDbl(AppSettings.Current) Then
                kind = JOKIND0
            ElseIf _scaleFactor = CDbl(AppSettings.Original) Then
                kind = JOKIND1
            End If
            sql = "" & kind & ""
            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            ' Rows run from 1 to AppSettings.ScrollOffsetY. The first row whose cleaned text is
            ' empty ends the sum, so rows after a blank one are not counted.
            For row As Integer = 1 To AppSettings.ScrollOffsetY
                If CStr(SessionState.Clean(ExcelObj.ActiveSheet.Range("" & row).Text)) = "" Then
                    Exit For
                End If
                If CStr(SessionState.Clean(ExcelObj.ActiveSheet.Range("" & row).Text)) = JOKIND0 Then
                    ' CDbl throws on non-numeric text. That exception goes to the outer handler,
                    ' so none of the nine writes below run.
                    debitColumn1 += CDbl(SessionState.Clean(ExcelObj.ActiveSheet.Range("" & row).Text))
                    debitColumn2 += CDbl(SessionState.Clean(ExcelObj.ActiveSheet.Range("" & row).Text))
                    debitColumn3 += CDbl(SessionState.Clean(ExcelObj.ActiveSheet.Range("" & row).Text))
                ElseIf CStr(SessionState.Clean(ExcelObj.ActiveSheet.Range("" & row).Text)) = JOKIND1 Then
                    creditColumn1 += CDbl(SessionState.Clean(ExcelObj.ActiveSheet.Range("" & row).Text))
                    creditColumn2 += CDbl(SessionState.Clean(ExcelObj.ActiveSheet.Range("" & row).Text))
                    creditColumn3 += CDbl(SessionState.Clean(ExcelObj.ActiveSheet.Range("" & row).Text))
                End If
            Next
            ' A failure in any of these writes skips the writes after it, but the writes before it
            ' have already run.
            Try
                sql = "" & kind & "" & debitColumn1 & ""
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
                sql = "" & kind & "" & debitColumn2 & ""
                Dim affected = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing)
                sql = "" & kind & "" & debitColumn3 & ""
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                sql = "" & kind & "" & creditColumn1 & ""
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
                sql = "" & kind & "" & creditColumn2 & ""
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
                sql = "" & kind & "" & creditColumn3 & ""
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                ' In VB, + binds tighter than &, so the two totals are added before the result is
                ' appended. A debit of 100 and a credit of 40 append "140".
                sql = "" & kind & "" & debitColumn1 + creditColumn1 & ""
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
                sql = "" & kind & "" & debitColumn2 + creditColumn2 & ""
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
                sql = "" & kind & "" & debitColumn3 + creditColumn3 & ""
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            Catch ex As Exception
                Dim result As MsgBoxResult = MsgBox(ex.Message, CType(0 + 0 + 16, MsgBoxStyle))
            End Try

        Catch ex As Exception
            Dim result As MsgBoxResult = MsgBox(ex.Message, CType(0 + 0 + 16, MsgBoxStyle))
        End Try
    End Sub

    ''' <summary>
    ''' Walks rows 1 to ScrollOffsetY and stops at the first row that meets one of three tests. For
    ''' that row it shows a warning quoting two header cells, colours the row, selects it and
    ''' returns False. True means the loop finished with no hit; any exception also returns False.
    ''' </summary>
    Private Function FormatRowsInteractively() As Boolean
        Try
            For row As Integer = 1 To AppSettings.ScrollOffsetY
                If ExcelObj.ActiveSheet.Range("" & row).Value = ExcelObj.ActiveSheet.Range("" & row).Value Then
                    Dim answer As DialogResult = MessageBox.Show("合計列" & ExcelObj.ActiveSheet.Range("J4").Value & "と合計列" & ExcelObj.ActiveSheet.Range("N4").Value & "の値が同いので、情報が減らないように、列は削除しません。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' RGB puts red in the low byte, so this value is 255. The purple used below is
                    ' 128 + 128 × 65536 = 8388736.
                    ExcelObj.ActiveSheet.Range("" & row).Font.Color = RGB(255, 0, 0)
                    ' Releases the wrapper for the range just coloured. The next line asks the
                    ' sheet for the range again, so Select runs on a new reference.
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(ExcelObj.ActiveSheet.Range("" & row))
                    ExcelObj.ActiveSheet.Range("" & row).Select()
                    Return False
                End If
                ExcelObj.ActiveSheet.Range("" & row).Font.Color = ""
                If ExcelObj.ActiveSheet.Range("" & row).Value = ExcelObj.ActiveSheet.Range("" & row).Value Then
                    Dim answer As DialogResult = MessageBox.Show("合計列" & ExcelObj.ActiveSheet.Range("T4").Value & "と合計列" & ExcelObj.ActiveSheet.Range("J4").Value & "の値が同いので、情報が減らないように、列は削除しません。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ExcelObj.ActiveSheet.Range("" & row).Font.Color = RGB(128, 0, 128)
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(ExcelObj.ActiveSheet.Range("" & row))
                    ExcelObj.ActiveSheet.Range("" & row).Select()
                    Return False
                End If
                ExcelObj.ActiveSheet.Range("" & row).Font.Color = ""
                If ExcelObj.ActiveSheet.Range("" & row).Value = ExcelObj.ActiveSheet.Range("" & row).Value Then
                    Dim answer As DialogResult = MessageBox.Show("合計列" & ExcelObj.ActiveSheet.Range("").Value & "と合計列" & ExcelObj.ActiveSheet.Range("T4").Value, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ExcelObj.ActiveSheet.Range("" & row).Font.Color = RGB(255, 0, 0)
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(ExcelObj.ActiveSheet.Range("" & row))
                    ExcelObj.ActiveSheet.Range("" & row).Select()
                    Return False
                End If
                ExcelObj.ActiveSheet.Range("" & row).Font.Color = ""
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every "tse:" and then every "xbrli:", wherever they occur in the text. In VB the
    ''' empty check also matches Nothing, so Nothing returns "" instead of throwing. Because "tse:"
    ''' goes first, "xbrtse:li:a" becomes "xbrli:a" and then "a".
    ''' </summary>
    Public Function FILTER_Part(OldString As String) As String
        If OldString = "" Then
            Return ""
        Else
            Return OldString.Replace("tse:", "").Replace("xbrli:", "")
        End If

    End Function

    ''' <summary>
    ''' StrConv Narrow turns wide characters into their narrow forms before the prefixes are
    ''' removed.
    ''' </summary>
    Private Function NormalizeAmount(amount As String) As String
        Dim filtered As String
        filtered = FILTER_Part(StrConv(amount, VbStrConv.Narrow))
        ' An empty result is replaced by "1". This includes input made only of prefixes, such as
        ' "tse:".
        If filtered = "" Then
            Return CStr(1)
        End If
        ' This second pass removes an "xbrli:" formed by the first removal. For "xbrxbrli:li:a",
        ' FILTER_Part leaves "xbrli:a", and this line leaves "a".
        Return filtered.Replace("xbrli:", "")
    End Function

    Private Function WriteTupleRow(column As Integer, categoryId As String, displayName As String, itemCode As String) As Integer
        ' Exits without writing for one fixed statement name combined with one fixed item name and
        ' the code HANEI_CODE_GENKA. AndAlso means itemCode is converted only when the first two
        ' tests hold. A non-numeric code then throws outside the Try, so the exception reaches the
        ' caller.
        If TextNormalizer.Normalize(_cellKey) = TextNormalizer.NormalizeKey("純資産変動計算書") AndAlso (TextNormalizer.Normalize(CStr(displayName)) = TextNormalizer.NormalizeKey("減価償却累計額") AndAlso CDbl(CStr(SessionState.Clean(itemCode))) = HANEI_CODE_GENKA) Then
            Exit Function
        End If
        Try
            Dim sql As String
            ' When GroupBox1 is visible, the statement also carries _cachedText. Single quotes in
            ' text fields are doubled for SQL literals, so it's becomes it''s. IdLabel.Text must
            ' parse as a number; SetFormFromID writes the formatted ID there, and a parse failure
            ' goes to the Catch.
            If GroupBox1.Visible Then
                sql = "" & CDbl(IdLabel.Text) & "" & column & "" & Replace(categoryId, "'", "''") & "" & Replace(_cachedText, "'", "''") & "" & Replace(displayName, "'", "''") & "" & Replace(SessionState.ToStr(itemCode), "'", "''") & "" & _scaleFactor & ""
            Else
                sql = "" & CDbl(IdLabel.Text) & "" & column & "" & Replace(categoryId, "'", "''") & "" & Replace(displayName, "'", "''") & "" & Replace(SessionState.ToStr(itemCode), "'", "''") & "" & _scaleFactor & ""
            End If

            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
            Dim result As MsgBoxResult = MsgBox(ex.Message, CType(0 + 0 + 16, MsgBoxStyle))
        End Try
    End Function
End Class
