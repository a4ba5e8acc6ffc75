' Fills a list view with element rows from a DataView, colours the mandatory ones coral, and lets
' a click pass the chosen row to the Word form's node locator. GetMandateList must run first to
' fill the list. The click handler then reads the first column of the selected row and places it
' in AppSettings.DecimalPlaces for the duration of a LocateNode call.
Imports App

Public Class Frm_WhetherMandatory
    Private Sub Frm_WhetherMandatory_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' 获取必填原子列表
    ''' </summary>
    ''' <param name="dtv"></param>
    Public Sub GetMandateList(ByVal dtv As DataView)
        Try
            Dim Len As Integer = 0
            Dim itm As ListViewItem = New ListViewItem
            Lst_Mandatory.Items.Clear()
            For i As Long = 0 To dtv.Count - 1
                itm = Lst_Mandatory.Items.Add(dtv.Item(i).Item("ElementName"))
                ' The second column holds FormulaArgment with the three marker strings removed and
                ' trailing spaces trimmed.
                Dim lvsitm As ListViewItem.ListViewSubItem = itm.SubItems.Add(RTrim(Replace(Replace(Replace(CStr(dtv.Item(i).Item("FormulaArgment")), ConstString.XBRLElementMandate, ""), ConstString.XBRLElementMandateORTable, ""), ConstString.XBRLElementQuanlity, "")))
                ' The plain mandate marker is tested first, so a value containing both markers
                ' gets XBRLElementMandate. Rows with neither marker get no third column.
                If CStr(dtv.Item(i).Item("FormulaArgment")).Contains(ConstString.XBRLElementMandate) Then
                    Dim lvsitm1 As ListViewItem.ListViewSubItem = itm.SubItems.Add(ConstString.XBRLElementMandate)
                ElseIf CStr(dtv.Item(i).Item("FormulaArgment")).Contains(ConstString.XBRLElementMandateORTable) Then
                    Dim lvsitm1 As ListViewItem.ListViewSubItem = itm.SubItems.Add(ConstString.XBRLElementMandateStr)
                End If
                Len = Len + 1
            Next

            For i = 0 To Lst_Mandatory.Items.Count - 1
                ' Without this, the item style overrides each subitem's colour and the coral set
                ' below would not show.
                Lst_Mandatory.Items(i).UseItemStyleForSubItems = False
                If Lst_Mandatory.Items(i).SubItems.Count > 2 Then
                    If RTrim(Lst_Mandatory.Items(i).SubItems(2).Text) = ConstString.XBRLElementMandate Then
                        Lst_Mandatory.Items(i).SubItems(0).ForeColor = Drawing.Color.Coral
                    ElseIf RTrim(Lst_Mandatory.Items(i).SubItems(2).Text) = ConstString.XBRLElementMandateStr Then
                        Lst_Mandatory.Items(i).SubItems(0).ForeColor = Drawing.Color.Coral
                    End If
                End If
            Next
            Dim has = Lst_Mandatory.Focus()
        Catch ex As Exception
            SessionState.ShowError(STR_Process_Fail_Prompt & ex.Message)
        End Try

    End Sub

    Private Sub Lst_Mandatory_MouseClick(sender As Object, e As MouseEventArgs) Handles Lst_Mandatory.MouseClick
        ' CInt throws if the first column text is not numeric, and SelectedItems.Item(0) needs a
        ' selected row.
        AppSettings.DecimalPlaces = CInt(RTrim(Replace(Trim(Lst_Mandatory.SelectedItems.Item(0).SubItems(0).Text), "", "")))
        AppSettings.IsAutoSave = True
        FormRegistry.WordForm.LocateNode()
        ' Resetting to 0 after LocateNode limits the value to that one call.
        AppSettings.DecimalPlaces = 0
    End Sub

    Private Sub btn_hidevalidate_Click(sender As Object, e As EventArgs) Handles btn_hidevalidate.Click
        Me.Close()
    End Sub
End Class
