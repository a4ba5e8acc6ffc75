' Handles value entry for the selected AccountTree row. A mouse-down on the tree reads the row's
' type text from Column3 and, depending on it, opens a modal picker dialog, writes a TextBlock
' placeholder, or does nothing, then mirrors the result into the HTML editor. ValidateEntry checks
' a typed string against a rule chosen by the same Column3 text, using the regex helpers
' IsValidTagList and IsMatchingPattern, and shows a warning on rejection. Value_frmCtrl carries
' the value between this form and the dialog: it is seeded from Column2 before the dialog and
' copied into Column1 after it. The dialog forms live in App.FormRegistry and are created new and
' disposed on every mouse-down.
Imports System.Text.RegularExpressions

Partial Public Class frm_NewTagging1
    Inherits System.Windows.Forms.Form

    Private Sub OnCellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AccountTree.MouseDown
        Try
            If e IsNot Nothing Then
                ' The mouse position is stored only when event args are supplied, so the handler
                ' can also run with Nothing.
                _mouseX = e.X
                _mouseY = e.Y
            End If

            ' The editor stays hidden while a dialog is open. It is made visible again after the
            ' Try block, which is also reached after an exception because the Catch handles it.
            Me.HtmlEditorControl1.Visible = False

            ' Seeds the shared value from Column2 before any dialog runs, so the dialog starts
            ' from the row's current content.
            Value_frmCtrl = CStr(Me.AccountTree.CurrentNode.Cells.Item(Column2.Index).Value)
            ' Fresh instances are created on every call, because the Finally block disposes them
            ' and sets both registry entries to Nothing.
            App.FormRegistry.ShowControlForm = New frm_ShowCtlr
            App.FormRegistry.OpacityForm = New Frm_Opacity
            ' Only the URI test uses trimmed exact equality. Every later branch is a substring
            ' Contains on the lowercased text, tested in order, and the first hit wins. For
            ' example, "nameamount" takes the name branch, and "decimalvalue" takes the value
            ' branch before "decimal" is ever tested.
            If CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).Trim.ToLower = LCase("URI") Then
                App.FormRegistry.ShowControlForm.SetCtrl("URI", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                ' The dialog result is not inspected. Whatever Value_frmCtrl holds when the modal
                ' call returns is written to Column1 and the editor, and then OnTreeCellClick is
                ' run with Nothing arguments to refresh from the row.
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("name")) Then
                ' This is the only branch that passes a dataset table to SetCtrl; every other
                ' branch passes Nothing.
                App.FormRegistry.ShowControlForm.SetCtrl("", "frmCtrl", _dataSet.Tables(""))
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("Subject")) Then
                App.FormRegistry.ShowControlForm.SetCtrl("Subject", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("ClassOfShare")) Then
                App.FormRegistry.ShowControlForm.SetCtrl("ClassOfShare", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("Subsidiary")) Then
                App.FormRegistry.ShowControlForm.SetCtrl("Subsidiary", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("InvestmentAccounted")) Then
                App.FormRegistry.ShowControlForm.SetCtrl("InvestmentAccounted", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("Description")) Then
                App.FormRegistry.ShowControlForm.SetCtrl("Description", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("CurrencyAlternative")) Then
                App.FormRegistry.ShowControlForm.SetCtrl("CurrencyAlternative", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("bsxbrl-ci")) Then
                App.FormRegistry.ShowControlForm.SetCtrl("bsxbrl-ci", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains("bs-ind") Then
                App.FormRegistry.ShowControlForm.SetCtrl("bs-ind", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("Amount")) Then
                App.FormRegistry.ShowControlForm.SetCtrl("Amount", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains("value") Then
                App.FormRegistry.ShowControlForm.SetCtrl("value", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains("bsxbrl - ci") Then
                App.FormRegistry.ShowControlForm.SetCtrl("bsxbrl - ci", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains("decimal") Then
                App.FormRegistry.ShowControlForm.SetCtrl("decimal", "frmCtrl", Nothing)
                App.FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                Frm_Opacity.FormType = "frmCtrl"
                Dim Frm As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
                Me.AccountTree.CurrentNode.Cells.Item(Column1.Index).Value = Value_frmCtrl
                htmlEditor(HtmlEditorControl1, Value_frmCtrl)
                OnTreeCellClick(Nothing, Nothing)
            ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower.Contains(LCase("TextBlock")) Then
                ' No dialog is shown here. Column2 gets a placeholder element named after the raw
                ' Column3 text, with empty contextref and unitref. For example, "SomeTextBlock"
                ' becomes <SomeTextBlock contextref="" unitref="">[PLEASE INSERT TEXTBLOCK FROM
                ' IMAGE/PDF]</SomeTextBlock>.
                Me.AccountTree.CurrentNode.Cells.Item(Column2.Index).Value = "<" & CStr(Me.AccountTree.CurrentNode.Cells(Column3.Index).Value) & " contextref=""" & """ unitref=""" & """>[PLEASE INSERT TEXTBLOCK FROM IMAGE/PDF]</" & CStr(Me.AccountTree.CurrentNode.Cells(Column3.Index).Value) & ">"
                htmlEditor(HtmlEditorControl1, CStr(Me.AccountTree.CurrentNode.Cells.Item(Column2.Index).Value))
            Else
                ' For unrecognised types the dialogs are only hidden, never shown, and the Finally
                ' block still disposes them.
                App.FormRegistry.OpacityForm.Hide()
                App.FormRegistry.ShowControlForm.Hide()
            End If
        Catch ex As Exception
            ' Any exception in the branches is reported as a warning. The Finally block still runs
            ' and the editor is shown again.
            Dim Msg As DialogResult = MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Disposes both dialog forms and clears the registry entries, so no stale form
            ' survives to the next mouse-down.
            If App.FormRegistry.OpacityForm IsNot Nothing Then App.FormRegistry.OpacityForm.Dispose()
            If App.FormRegistry.ShowControlForm IsNot Nothing Then App.FormRegistry.ShowControlForm.Dispose()
            App.FormRegistry.OpacityForm = Nothing
            App.FormRegistry.ShowControlForm = Nothing
        End Try
        Me.HtmlEditorControl1.Visible = True
    End Sub

    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False only after showing a warning, and True otherwise, including for any type no
    ''' branch names. Each branch compares the whole lowercased Column3 text by equality, unlike the
    ''' substring tests in OnCellMouseDown. So "decimal" here matches only a cell whose entire text
    ''' is "decimal".
    ''' </summary>
    Private Function ValidateEntry(ByVal s As String) As Boolean
        ' Decimal entries are accepted without any check on s.
        If CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = "decimal" Then
            Return True
        ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = LCase("TextBlock") Then
            ' TextBlock, DATE and YEAR all delegate to IsValidTagList, and each shows the same
            ' "[Invalid Value]" warning on failure.
            If IsValidTagList(s) Then
            Else
                Dim Msg As DialogResult = MessageBox.Show("[Invalid Value]", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = "Subsidiary" Then
            If s.ToLower = "." Or s.ToLower = "," Then
            Else
                Dim Msg As DialogResult = MessageBox.Show(" Value should be decimal.", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = LCase("isInteger") Then
            ' isInteger has two stages: the string must pass IsMatchingPattern, and then its
            ' numeric value must fit in an Integer.
            If Not IsMatchingPattern(s) Then
                Dim Msg As DialogResult = MessageBox.Show(" Value should be Integer.", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            ' Val reads the leading numeric part as a Double. For example, "3000000000" gives 3E9,
            ' which is above 2147483647, so the entry is rejected.
            If Val(s) > Integer.MaxValue Then
                Dim Msg As DialogResult = MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = LCase("DATE") Then
            If IsValidTagList(s) Then
            Else
                Dim Msg As DialogResult = MessageBox.Show("[Invalid Value]", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = LCase("YEAR") Then
            If IsValidTagList(s) Then
            Else
                Dim Msg As DialogResult = MessageBox.Show("[Invalid Value]", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = LCase("PERIOD") Then
            ' PERIOD uses the same pattern check as isInteger but has no range check afterwards.
            If IsMatchingPattern(s) Then
            Else
                Dim Msg As DialogResult = MessageBox.Show(" Value should be Integer.", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = LCase("URI") Then
            ' If the regex throws, the error is swallowed and control falls through to the final
            ' Return True.
            Try
                ' The pattern allows an optional "scheme:" and "//", optional user info before
                ' "@", then a dotted host ending in letters or a four-part dotted number, an
                ' optional ":port", and any trailing non-space text. IsMatch is not anchored, so a
                ' substring is enough: "see example.com now" passes because "example.com" matches.
                Dim myRegex As String = "(?:(?:\w+\s*\:)?\/\/)?(?:\S+(?::\S*)?@)?(?:(?:(?:[a-z0-9][a-z0-9\-]{0,})\.)+[a-z]+|(?:\d{1,3}\.){3}\d{1,3})(?:\:\d+)?(?:[^\s]*)?"
                If Regex.IsMatch(s, myRegex) Then
                Else
                    Dim Msg As DialogResult = MessageBox.Show("[PLEASE ENTER VALID URI].", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            Catch ex As Exception
            End Try
        ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = "NAME" Then
            If Len(s) < 2 Then
                Dim Msg As DialogResult = MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Dim myRegex As String = ""
            If Regex.IsMatch(s, myRegex) Then
            Else
                Dim Msg As DialogResult = MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        ElseIf CStr(Me.AccountTree.CurrentNode.Cells.Item(Column3.Index).Value).ToLower = LCase("name") Then
            ' The flag is set on any row whose Dbindex column, as a string, equals s exactly and
            ' case-sensitively. The loop does not stop at the first hit; it only records whether
            ' one was found.
            Dim found As Integer = 0
            ' Reads the same dataset table that OnCellMouseDown hands to the name dialog.
            For Each Row As DataRow In _dataSet.Tables("").Rows
                If CStr(s) = CStr(Row("Dbindex")) Then
                    found = 1
                End If
            Next
            If found = 0 Then
                Dim Msg As DialogResult = MessageBox.Show("Invalid Value", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Return True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Treats s as a list separated by single spaces, and every token must match the pattern.
    ''' Without a space, the whole string is tested once. Consecutive spaces produce empty tokens
    ''' that must also match: "a  b" splits into "a", "" and "b". If an exception occurs, control
    ''' leaves the function without a Return, so it yields the Boolean default, False.
    ''' </summary>
    Private Function IsValidTagList(ByVal s As String) As Boolean
        Try
            Dim tags() As String
            Dim myRegex As New Regex("")
            If s.Contains(" ") Then
                tags = s.Split(" "c)
            Else
                Return myRegex.IsMatch(s)
            End If
            If tags.Length > 0 Then
                For i As Integer = 0 To tags.Length - 1
                    If Not myRegex.IsMatch(tags(i)) Then
                        Return False
                    End If
                Next
                Return True
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Makes one unanchored IsMatch test on the whole string. The isInteger and PERIOD branches of
    ''' ValidateEntry use it.
    ''' </summary>
    Private Function IsMatchingPattern(ByVal s As String) As Boolean
        Return New Regex("").IsMatch(s)
    End Function

    Private Sub OnDatePickerChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Try
            ' Slices the picker text by fixed 1-based positions: characters 7–10 are the year, 1–2
            ' the day and 4–5 the month. This assumes a two-digit day, a separator, a two-digit
            ' month, a separator and a four-digit year.
            Dim v_Year As String = Mid(DateTimePicker1.Text, 7, 4)
            Dim v_Day As String = Mid(DateTimePicker1.Text, 1, 2)
            Dim v_Month As String = Mid(DateTimePicker1.Text, 4, 2)
            ' Reorders the parts as month/day/year for the editor. Any exception is swallowed,
            ' leaving the editor unchanged.
            Call htmlEditor(Me.HtmlEditorControl1, v_Month & "/" & v_Day & "/" & v_Year)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnHtmlKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HtmlEditorControl1.KeyDown
        ' Keys.Enter is key code 13. The handler only shows a notice; it does not set e.Handled,
        ' so the editor still receives the key.
        If e.KeyCode = Keys.Enter Then
            Dim Msg As DialogResult = MessageBox.Show("Keycode=13 Press")
        End If
    End Sub
End Class
