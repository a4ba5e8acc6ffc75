' Handles the taxonomy tree grid's context-menu and button actions on this form: editing a node's
' details in a modal dialog and writing its totals and footnotes back, clearing a node's footnote
' ids, resetting the entity and reloading the elements table, expanding branches, and a
' keystroke-driven node search. Most paths start from tgv_Taxonomy.CurrentNode, whose Tag array
' holds the identifiers used in every filter and statement, with Tag(0) as the main key. Local
' data lives in AppSettings.ExportData, while persistent writes go through _remoteServer. Each
' ExecuteNonQueryNew call here comes after an InitialiseConn call, and success is judged from the
' returned count together with AppSettings.LastMessage.
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the details dialog for the current node. Once it closes, and if either save flag is
    ''' set, it records the node's three Tag values, refreshes its total cells, recalculates and
    ''' saves totals, and optionally writes footnotes.
    ''' </summary>
    Private Sub EditDetailsAndSave(ByVal e As Object, ByVal f As EventArgs) Handles ViewDetailsToolStripMenuItem.Click
        Try
            Dim obj As Frm_ShowDetailsNew = New Frm_ShowDetailsNew
            obj.SendOption(AppSettings.ExportData, tgv_Taxonomy.CurrentNode, 0)
            ActivateMe(obj)
            ' The dialog is modal, so everything below runs only after it closes. Only the two
            ' flags are checked; dlgResult is not.
            Dim dlgResult As DialogResult = obj.ShowDialog
            If Save_Flag = True Or SaveWidFootNote_Flag = True Then
                ' Adds one row per Tag slot, each paired with a format setting in the order date,
                ' number, currency. The same pairing of slot and setting recurs in the sums and
                ' footnote blocks below.
                Dim rowsFiles As DataRow = _sourceTable.Rows.Add("", tgv_Taxonomy.CurrentNode.Tag(0), "", "", AppSettings.DefaultDateFormat)

                Dim row As DataRow = _sourceTable.Rows.Add("", tgv_Taxonomy.CurrentNode.Tag(1), "", "", AppSettings.DefaultNumberFormat)

                Dim row1 As DataRow = _sourceTable.Rows.Add("", tgv_Taxonomy.CurrentNode.Tag(2), "", "", AppSettings.DefaultCurrencyFormat)

                ' The leading % makes the LIKE match any element reference that ends in the node's
                ' Tag(0) text. For example, Tag(0) "120" matches both "120" and "A120".
                Dim Dtl As DataRow() = AppSettings.ExportData.Tables(Nat_Tbl_Elements).Select(Col_tbl_Elements_Element_Reference & "  like '%" & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & Quote_Char)
                For Each row2 As DataRow In Dtl
                    ' Elements with no saved row in dt_SaveData have their cell cleared, so values
                    ' removed in the dialog do not stay on screen.
                    If dt_SaveData.Select(Col_Attrib_Id & " = '" & SessionState.ToStr(row2(Col_tbl_Elements_Attrib_Id)) & "'").Length <= 0 Then
                        ClearCell(CStr(row2(Col_tbl_Elements_Attrib_Id)))
                    End If
                Next
                ' Cells 3, 4 and 5 show the dt_SaveData sums for the same reference pattern,
                ' combined with the date, number and currency settings. Each sum passes through
                ' Clean and then NumberConverter.Format. Cell 5 is filled only when ColumnCount is
                ' 2.
                tgv_Taxonomy.CurrentNode.Cells(3).Value = NumberConverter.Format(SessionState.Clean(ColumnSumCalculator.ComputeSum(dt_SaveData, "", Col_tbl_Elements_Element_Reference & "  like '%" & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "" & AppSettings.DefaultDateFormat)))
                tgv_Taxonomy.CurrentNode.Cells(4).Value = NumberConverter.Format(SessionState.Clean(ColumnSumCalculator.ComputeSum(dt_SaveData, "", Col_tbl_Elements_Element_Reference & "  like '%" & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "" & AppSettings.DefaultNumberFormat)))
                If AppSettings.ColumnCount = 2 Then tgv_Taxonomy.CurrentNode.Cells(5).Value = NumberConverter.Format(SessionState.Clean(ColumnSumCalculator.ComputeSum(dt_SaveData, "", Col_tbl_Elements_Element_Reference & "  like '%" & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "" & AppSettings.DefaultCurrencyFormat)))
                ' For a node whose id contains DIMENSIONAL_STR, the parent's totals are refreshed
                ' before the node's own totals are recalculated.
                If Convert.ToString(tgv_Taxonomy.CurrentNode.Tag(0)).ToUpper.Contains(DIMENSIONAL_STR) Then
                    UpdateNodeTotals(tgv_Taxonomy.CurrentNode.Parent)
                    If GetTaxonomyValue(CStr(tgv_Taxonomy.CurrentNode.Tag(0))) <> "" Then
                        RecalculateTaxonomyTotals(CStr(tgv_Taxonomy.CurrentNode.Tag(0)))
                    Else
                        RecalculateTaxonomyTotals(tgv_Taxonomy.CurrentNode.Tag(0).ToString)
                    End If
                Else
                    If GetTaxonomyValue(CStr(tgv_Taxonomy.CurrentNode.Tag(0))) <> "" Then
                        RecalculateTaxonomyTotals(CStr(tgv_Taxonomy.CurrentNode.Tag(0)))
                    Else
                        RecalculateTaxonomyTotals(tgv_Taxonomy.CurrentNode.Tag(0).ToString)
                    End If
                End If
                ' Saving and row syncing run only after the totals above are recalculated.
                SaveTaxonomyData()
                SyncNodeRows(tgv_Taxonomy.CurrentNode)
                ' The footnote write runs up to three times. Pass one uses column 0, child value 4
                ' and the date setting. Pass two uses column 1, child value 5 and the number
                ' setting. Pass three uses column 2, child value 6 and the currency setting, and
                ' runs only when ColumnCount is 2.
                If SaveWidFootNote_Flag = True Then

                    Dim StrTempText As String = CurrYrFootNote
                    Dim StrTempText1 As String = CurrYrFootNote
                    Dim QrOleFacto As OleDbCommand

                    ' This command is never executed locally. Its text and parameters are handed
                    ' to the remote server through SessionState.GetStrArray.
                    QrOleFacto = New OleDbCommand
                    _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, 0)

                    ' This first call runs before the parameterised write, filtered on the node's
                    ' Tag(0) combined with this pass's setting.
                    Dim C As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "where " & Col_Attrib_Id & "  = '" & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "'" & AppSettings.DefaultDateFormat, AppSettings.LastMessage, Nothing))
                    QrOleFacto.CommandText = Col_tbl_Transaction & " where" & " [" & Col_Attrib_Id & "]" & "=@" + Col_Attrib_Id

                    ' The parameter list is the same in all three passes, apart from the text,
                    ' CurrFootID and ChildNode values. PrevFootID and PriorFootID always carry the
                    ' date and number settings.
                    Dim Para1 As OleDbParameter = QrOleFacto.Parameters.AddWithValue(Col_Attrib_Id, tgv_Taxonomy.CurrentNode.Tag(0))
                    Dim Para2 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("AccessString", StrTempText)
                    Dim Para3 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("CurrFootID", AppSettings.DefaultDateFormat)
                    Dim Para4 As OleDbParameter = QrOleFacto.Parameters.AddWithValue(ChildNode, 4)
                    Dim Para5 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("PrevFootID", AppSettings.DefaultDateFormat)
                    Dim Para6 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("PriorFootID", AppSettings.DefaultNumberFormat)
                    Dim Para8 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("FootnoteValue", StrTempText1)

                    ' A write counts as successful if it reports more than zero rows, or if
                    ' LastMessage is empty. Success turns the matching cell blue and bold;
                    ' otherwise the message is shown.
                    If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, QrOleFacto.CommandText, AppSettings.LastMessage, SessionState.GetStrArray(QrOleFacto))) > 0 Or CStr(AppSettings.LastMessage) = "" Then
                        SetModifiedFont(tgv_Taxonomy.CurrentNode, 0)
                    Else
                        SessionState.ShowError(Concate_Str & AppSettings.LastMessage)
                    End If
                    ' The second pass uses the previous-year footnote text.
                    StrTempText = PrvYrFootNote
                    StrTempText1 = PrvYrFootNote

                    QrOleFacto = New OleDbCommand
                    _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, 0)
                    Dim C1 As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "where " & Col_Attrib_Id & "  = '" & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "'" & AppSettings.DefaultNumberFormat, AppSettings.LastMessage, Nothing))
                    QrOleFacto.CommandText = Col_tbl_Transaction & " where" & " [" & Col_Attrib_Id & "]" & "=@" + Col_Attrib_Id
                    Dim Para11 As OleDbParameter = QrOleFacto.Parameters.AddWithValue(Col_Attrib_Id, tgv_Taxonomy.CurrentNode.Tag(0))
                    Dim Para21 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("AccessString", StrTempText)
                    Dim Para31 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("CurrFootID", AppSettings.DefaultNumberFormat)
                    Dim Para41 As OleDbParameter = QrOleFacto.Parameters.AddWithValue(ChildNode, 5)
                    Dim Para51 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("PrevFootID", AppSettings.DefaultDateFormat)
                    Dim Para61 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("PriorFootID", AppSettings.DefaultNumberFormat)
                    Dim Para81 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("FootnoteValue", StrTempText1)

                    If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, QrOleFacto.CommandText, AppSettings.LastMessage, SessionState.GetStrArray(QrOleFacto))) > 0 Or CStr(AppSettings.LastMessage) = "" Then
                        SetModifiedFont(tgv_Taxonomy.CurrentNode, 1)
                    Else
                        SessionState.ShowError(Concate_Str & AppSettings.LastMessage)
                    End If
                    If AppSettings.ColumnCount = 2 Then
                        ' The third pass uses the prior-previous-year footnote text.
                        StrTempText = PriorPrvYrFootNote
                        StrTempText1 = PriorPrvYrFootNote

                        QrOleFacto = New OleDbCommand
                        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, 0)
                        Dim C11 As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "where " & Col_Attrib_Id & "  = '" & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "'" & AppSettings.DefaultCurrencyFormat, AppSettings.LastMessage, Nothing))
                        QrOleFacto.CommandText = Col_tbl_Transaction & " where" & " [" & Col_Attrib_Id & "]" & "=@" + Col_Attrib_Id

                        Dim Para12 As OleDbParameter = QrOleFacto.Parameters.AddWithValue(Col_Attrib_Id, tgv_Taxonomy.CurrentNode.Tag(0))
                        Dim Para22 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("AccessString", StrTempText)
                        Dim Para32 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("CurrFootID", AppSettings.DefaultCurrencyFormat)
                        Dim Para42 As OleDbParameter = QrOleFacto.Parameters.AddWithValue(ChildNode, 6)
                        Dim Para52 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("PrevFootID", AppSettings.DefaultDateFormat)
                        Dim Para62 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("PriorFootID", AppSettings.DefaultNumberFormat)
                        Dim Para82 As OleDbParameter = QrOleFacto.Parameters.AddWithValue("FootnoteValue", StrTempText1)

                        If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, QrOleFacto.CommandText, AppSettings.LastMessage, SessionState.GetStrArray(QrOleFacto))) > 0 Or CStr(AppSettings.LastMessage) = "" Then
                            SetModifiedFont(tgv_Taxonomy.CurrentNode, 2)
                        Else
                            SessionState.ShowError(Concate_Str & AppSettings.LastMessage)
                        End If
                    End If
                    ' The tree is reloaded only after all footnote passes have run.
                    ReloadTaxonomy3()
                End If
            End If
        Catch ex As Exception
            ' Any exception ends the handler with a message, but steps already done stay in place,
            ' such as rows added to _sourceTable or earlier passes.
            SessionState.ShowError(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the node should be skipped. Any exception, such as a missing table, makes
    ''' it return False.
    ''' </summary>
    Private Function IsNodeExcluded(ByVal i As TreeGridNode) As Boolean
        Try
            ' Nodes whose first-cell text contains Unit_meas are excluded before any table lookup.
            If Convert.ToString(i.Cells(0).Value).ToUpper.Trim.Contains(Unit_meas) Then Return True
            ' Concatenating with "" turns a Nothing result into an empty string, so the filter
            ' below never gets Nothing.
            Dim Layout As String = "" & FindAncestorKey(i) & ""
            Dim UnitReference As String = FindAncestorLabel(i)
            Dim DtChk1 As DataTable = AppSettings.ExportData.Tables(Frm_ExcelData)
            ' Looks for a Frm_ExcelData row matching the node's first-cell text and the ancestor's
            ' label.
            Dim FoundInExcelData As Boolean = DtChk1.Select(Col1 & SessionState.ToStr(i.Cells(0).Value) & Col2 & SessionState.QuoteStr(UnitReference) & "'").Length > 0
            Dim DtChk As DataTable = AppSettings.ExportData.Tables(Frm_Search)
            ' A node is also excluded if Frm_Search has a row with its Tag(0) and the ancestor key
            ' in Col8. Because Or does not short-circuit, both lookups always run.
            If FoundInExcelData Or DtChk.Select(Col_Attrib_Id & EQUAL_TO_STR & SessionState.ToStr(i.Tag(0)) & LOGICAL_AND & Col8 & EQUAL_TO_STR & SessionState.ToStr(Layout) & "'").Length > 0 Then Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Prepares the property form for the current node, then shows the opacity form modally.
    ''' </summary>
    Private Sub OpenPropertiesDialog(ByVal sender As Object, ByVal e As EventArgs) Handles PropertiesToolStripMenuItem.Click
        FormRegistry.PropertyForm = New Frm_Property
        FormRegistry.PropertyForm.ShowInTaskbar = False
        With FormRegistry.PropertyForm
            ' CInt throws if Tag(0) is not numeric. There is no Try here, so the exception leaves
            ' the handler.
            .SendOption(CInt(tgv_Taxonomy.CurrentNode.Tag(0)), "")
        End With
        FormRegistry.OpacityForm = New Frm_Opacity
        Frm_Opacity.FormType = ""
        Dim dlgResult As DialogResult = FormRegistry.OpacityForm.ShowDialog
    End Sub

    ''' <summary>
    ''' Marks cell i as changed by drawing it in bold blue at 8.25 pt. Callers pass 0, 1 or 2 to
    ''' match the footnote pass.
    ''' </summary>
    Public Sub SetModifiedFont(ByVal node As TreeGridNode, ByVal i As Integer)
        node.Cells(i).Style.ForeColor = Color.Blue
        node.Cells(i).Style.Font = New Font("", 8.25F, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Clears the three footnote id columns for the current node's CDID on the remote side. Only if
    ''' rows were affected does it drop the matching local rows and restyle the node.
    ''' </summary>
    Private Sub DeleteSelectedNode(sender As Object, e As EventArgs)
        Try
            ' These values are stored in form fields before the update runs, so they are set even
            ' if the update later fails.
            _currentYearText = GetParentCellValue(tgv_Taxonomy.CurrentNode)
            _previousYearText = FindAncestorKey(tgv_Taxonomy.CurrentNode)
            Dim l_strValue As String
            l_strValue = CStr(tgv_Taxonomy.CurrentNode.Tag(0))
            Dim sccm As OleDbCommand = New OleDbCommand
            sccm.CommandText = "Update Frm_ExcelData set CurrFootID = Null, PrevFootID = Null, PriorFootID = Null Where CDID =@ichd"
            Dim ichd As OleDbParameter = sccm.Parameters.AddWithValue("@ichd", l_strValue)
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, 0)
            ' Local rows are deleted only when the remote update reports changed rows; otherwise a
            ' coded error is shown.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sccm.CommandText, AppSettings.LastMessage, SessionState.GetStrArray(sccm))) > 0 Then
                Dim IsRemoved As DataRow()

                ' Select returns a separate array, so calling Delete inside the loop does not
                ' disturb the iteration. Deleted rows stay marked as Deleted until AcceptChanges,
                ' except rows still in the Added state, which are removed at once.
                IsRemoved = AppSettings.ExportData.Tables("").Select("" & SessionState.ToStr(Trim(l_strValue)) & "'")

                For Each item As DataRow In IsRemoved
                    item.Delete()
                Next

                StyleNodeCells(tgv_Taxonomy.CurrentNode)
            Else
                Dim D As MsgBoxResult = MsgBox("Error in code (2001)")

            End If
        Catch ex As Exception
            SessionState.ShowError(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs a remote statement built from valueId. A message is shown only when no rows were
    ''' affected and LastMessage is not empty.
    ''' </summary>
    Private Sub UpdateStatusFlag(ByVal valueId As Integer)
        Try
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, 0)
            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "" & CStr(valueId), AppSettings.LastMessage, Nothing) > 0 Or CStr(AppSettings.LastMessage) = "") Then
                Dim dlgResult As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            SessionState.ShowError(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the elements table in ExportData with a fresh copy decompressed from the server,
    ''' then refills the tree in the background.
    ''' </summary>
    Private Sub ReloadTaxonomyData()
        Dim emptyTable As DataTable = New DataTable
        Dim compressedData As Byte() = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, "", AppSettings.LastMessage)
        Dim elementsTable As DataTable
        Dim resultCode As Integer = 0
        elementsTable = WebControlCS.DataSetCodec.DecompressDataTable(compressedData, resultCode)
        ' The table must carry this name, because other code looks it up under Nat_Tbl_Elements.
        elementsTable.TableName = Nat_Tbl_Elements
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, 0)
        ' The old table is removed before the add, because adding a second table with the same
        ' name throws a DuplicateNameException.
        AppSettings.ExportData.Tables.Remove(Nat_Tbl_Elements)
        AppSettings.ExportData.Tables.Add(elementsTable)
        ' AcceptChanges marks every row as Unchanged, so the reloaded data is not reported as
        ' pending edits.
        AppSettings.ExportData.AcceptChanges()
        ' RunWorkerAsync throws an InvalidOperationException if bkw_FillTree is still busy from an
        ' earlier run.
        bkw_FillTree.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' After a Yes answer, calls UpdateStatusFlag once for each of the three settings, then reloads
    ''' the elements and shows the difference message.
    ''' </summary>
    Private Sub ConfirmAndReset(sender As Object, e As EventArgs)
        Dim LcIntReturnVal1 As Integer = 0
        If MessageBox.Show("Do You Want to Delete Entire Entity", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' CInt throws if a setting is not numeric. With no Try here, the remaining calls and
            ' the reload are skipped.
            LcIntReturnVal1 = CInt(AppSettings.DefaultDateFormat)
            UpdateStatusFlag(LcIntReturnVal1)
            LcIntReturnVal1 = CInt(AppSettings.DefaultNumberFormat)
            UpdateStatusFlag(LcIntReturnVal1)
            LcIntReturnVal1 = CInt(AppSettings.DefaultCurrencyFormat)
            UpdateStatusFlag(LcIntReturnVal1)
            ' The reload comes after all three updates, so the refreshed table reflects them.
            ReloadTaxonomyData()
            ShowDifferenceMessage()
        End If
    End Sub

    Private Sub OnNodeEmpty(ByVal node As TreeGridNode)
    End Sub

    ''' <summary>
    ''' Handles the Close button by hiding btn_AutoTag before closing the form.
    ''' </summary>
    Private Sub ToggleAutoTag(sender As Object, e As EventArgs) Handles btn_Close.Click
        btn_AutoTag.Visible = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Expands a node and then, recursively, each of its children, so a parent is always expanded
    ''' before its descendants. The recursion depth equals the depth of the branch.
    ''' </summary>
    Private Sub ExpandAllNodes(ByVal e As TreeGridNode)
        Dim a As Boolean
        a = e.Expand()
        For Each node As TreeGridNode In e.Nodes
            ExpandAllNodes(node)
        Next
    End Sub

    Private Sub OnExpandClick(sender As Object, e As EventArgs) Handles ExpandAllToolStripMenuItem.Click
        ' Without a current node there is nothing to expand, so the click does nothing.
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            ExpandAllNodes(tgv_Taxonomy.CurrentNode)
        End If
    End Sub

    ''' <summary>
    ''' Clears the filter box and resets its text to black. OnSetDefaultClick does the same with
    ''' gray text.
    ''' </summary>
    Private Sub OnClearFilterClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        WebTextBox1.Text = ""
        WebTextBox1.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Opens the node-selection dialog seeded with the pressed key, and afterwards jumps to a node
    ''' if the auto-save flag is set.
    ''' </summary>
    Private Sub ShowKeySearch(sender As Object, e As KeyEventArgs)
        If tgv_Taxonomy.Nodes.Count > 0 Then
            Dim dlgResult As DialogResult
            Dim fr As New Frm_NewSelectNodeNew
            With fr
                ' ChrW of the key code gives the key's character code. For example, Keys.A (65)
                ' gives "A" and Keys.D1 (49) gives "1".
                .SendOption(AppSettings.ExportData, ChrW(e.KeyCode).ToString, dt_taxonomy)
            End With
            ' The dialog opens at the spreadsheet control's location.
            fr.Location = New Point(Spreadsheet.Location)
            dlgResult = fr.ShowDialog
            Dim AllowReplace As Boolean = Me.tgv_Taxonomy.IsCurrentCellInEditMode
            ' The flag is cleared before the node is selected, so it triggers at most one
            ' selection.
            If AppSettings.IsAutoSave = True Then
                AppSettings.IsAutoSave = False
                Dim SetDefaultValue As String = CStr(_fullPathTable(AppSettings.TemplateName))

                Try
                    ' Errors during selection are ignored, so TemplateName and OutputFile are
                    ' still cleared below.
                    SelectNodeByPath(SetDefaultValue, AppSettings.TemplateName, True, True)
                Catch ex As Exception
                End Try
                AppSettings.TemplateName = ""
                AppSettings.OutputFile = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the filter box like OnClearFilterClick, but leaves the text gray instead of black.
    ''' </summary>
    Private Sub OnSetDefaultClick(ByVal sender As Object, ByVal e As EventArgs)
        WebTextBox1.Text = ""
        WebTextBox1.ForeColor = Color.Gray
    End Sub

    Private Sub OnEmptyClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

End Class
