' Keeps footnotes for the tree-grid nodes of this form, where each node's Tag is indexed to reach
' DataTables of records and key values. DeleteCurrentNode sends two remote commands keyed on a Tag
' value, reloads two TagData tables, then blanks the note column in the node's own tables.
' AddFootNote and AddPreviousFootNote show a modal dialog and copy the form's footnte value into
' the node rows, appending rows to the pending tables before saveSelectedNode runs.
' ProcessTableRows checks the reloaded TagData rows against spreadsheet cells read through
' EvaluateCellValue. FillNodeCells rebuilds the node's cells 3 to 5 from the node's tables.
Imports System.Data.OleDb
Imports App

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

#Region "CalendarTree"
    ''' <summary>
    ''' Does nothing unless NodeHasRecords accepts the current node. A failed command only shows a
    ''' message, and every later step still runs, so the local reload and the blanking happen even
    ''' when the remote delete did not.
    ''' </summary>
    Private Sub DeleteCurrentNode(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmd As OleDbCommand
        If NodeHasRecords(CalendarTree.CurrentNode) Then
            cmd = New OleDbCommand()
            ' The command text is a fixed prefix joined directly to a value read from the node's
            ' Tag, with no parameters.
            cmd.CommandText = ManifestDataHolder.GetString2(455499) & CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(339572))
            cmd.CommandType = CommandType.Text
            ' InitialiseConn is called before each remote call, with the connection name built
            ' from the report file name, the user name and a fixed suffix.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(339580))
            ' Success needs both a matching return value and an empty LastMessage; "And" evaluates
            ' both sides. The Then branch is empty, so only the failure path does anything.
            If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, DbQuery(cmd), AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(339584) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then

            Else
                Dim r As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            ' Reuses the same command object; only its text and the Tag value it is keyed on
            ' change.
            cmd.CommandText = ManifestDataHolder.GetString2(455602) & CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(339608))
            cmd.CommandType = CommandType.Text
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(339616))
            If _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, DbQuery(cmd), AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(339620) And StringConverter2.AsString(AppSettings.LastMessage) = "" Then

            Else
                Dim r As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            ' Rows are cleared before GetDataSet refills the table, so the reload starts from an
            ' empty table. ProcessTableRows later reads these same two tables.
            TagData.Tables(ManifestDataHolder.GetString2(45037)).Rows.Clear()
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(339636))
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(295774), AppSettings.LastMessage, TagData, ManifestDataHolder.GetString2(45037))
            TagData.Tables(ManifestDataHolder.GetString2(45131)).Rows.Clear()
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(339640))
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(295827), AppSettings.LastMessage, TagData, ManifestDataHolder.GetString2(45131))

            Try
                ' The Tag is cast to ArrayList and one element to DataTable. If the cast or a
                ' column write throws, the Catch ends the loop, and rows after the failing one
                ' keep their note.
                For Each rw As DataRow In CType(CType(CalendarTree.CurrentNode.Tag, ArrayList)(ManifestKeyHolder.GetInt(339644)), DataTable).Rows
                    rw(ManifestDataHolder.GetString2(131184)) = ""
                Next
            Catch ex As Exception
            End Try

            Try
                For Each rw As DataRow In CType(CType(CalendarTree.CurrentNode.Tag, ArrayList)(ManifestKeyHolder.GetInt(339648)), DataTable).Rows
                    rw(ManifestDataHolder.GetString2(131184)) = ""
                Next
            Catch ex As Exception
            End Try

            ' Runs only after both blanking loops, so the node's font changes even if either loop
            ' failed.
            SetRegularFont(CalendarTree.CurrentNode)
        End If

    End Sub

    ''' <summary>
    ''' Splits the location string into sheet, row and column with three parse helpers, then reads
    ''' the cell late-bound with CallByName. The text is cleaned, rounded by level and converted.
    ''' Any exception returns a fixed constant, so a caller cannot tell a failed read from a cell
    ''' holding that value.
    ''' </summary>
    Private Function EvaluateCellValue(ByVal location As String) As Double
        Try
            Dim sheetIndex As Integer = ParseNumberAfterMarker(location)
            Dim rowIndex As Integer = ParseNumberBeforeMarker(location)
            Dim columnIndex As Integer = ParseNumberBetweenMarkers(location)
            Dim sheet As Object = AxSpreadsheet1.Sheets(sheetIndex)
            ' The row and column go as arguments to a property getter named by the string, so a
            ' wrong name fails only at run time and falls to the Catch.
            Dim cell As Object = CallByName(sheet, ManifestDataHolder.GetString2(295701), CallType.Get, rowIndex, columnIndex)
            Dim cellText As String = StringConverter2.AsString(SessionState.Clean(CallByName(cell, ManifestDataHolder.GetString2(33016), CallType.Get)))
            Return DoubleConverter.ToDouble(RoundAmountByLevel(cellText))
        Catch ex As Exception
            Return ManifestKeyHolder.GetConstant(339704)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Checks note amounts against the spreadsheet, first for current-year rows, then previous-year
    ''' rows. Each row has its own Try, so an error skips only that row.
    ''' </summary>
    Private Sub ProcessTableRows(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim rows() As DataRow
        Dim row As DataRow
        Try
            ' Both loops use the same Select filter, on different tables.
            rows = TagData.Tables(ManifestDataHolder.GetString2(45037)).Select(ManifestDataHolder.GetString2(455721))
            For Each row In rows
                Try
                ' Rows with an empty location are skipped entirely; neither writer is called for
                ' them.
                If StringConverter2.AsString(SessionState.Clean(row(ManifestDataHolder.GetString2(296119)))) <> "" Then
                    ' Both sides of the Or compare the same stored amount, after rounding and a
                    ' format round trip, once against the cell value and once against its
                    ' negation. Each Boolean passes through DoubleConverter, a format and CLng
                    ' before Or combines them. For example, a stored 1500 against a cell of -1500
                    ' makes only the second comparison true. EvaluateCellValue runs twice per row.
                    If CLng(DoubleConverter.ToDouble(CDbl(RoundAmountByLevel(SessionState.Clean(row(ManifestDataHolder.GetString2(43218)))).ToString(ManifestDataHolder.GetString2(58274))) = DoubleConverter.ToDouble(EvaluateCellValue(StringConverter2.AsString(SessionState.Clean(row(ManifestDataHolder.GetString2(296119))))))).ToString(ManifestDataHolder.GetString2(58274))) Or
                        CLng(DoubleConverter.ToDouble(CDbl(RoundAmountByLevel(SessionState.Clean(row(ManifestDataHolder.GetString2(43218)))).ToString(ManifestDataHolder.GetString2(58274))) = DoubleConverter.ToDouble(-DoubleConverter.ToDouble(EvaluateCellValue(StringConverter2.AsString(SessionState.Clean(row(ManifestDataHolder.GetString2(296119)))))))).ToString(ManifestDataHolder.GetString2(58274))) Then
                        ' Matching rows go to WriteNoteCells and the rest to
                        ' WriteNoteCellsFormatted, both given the same cleaned location string.
                        WriteNoteCells(StringConverter2.AsString(SessionState.Clean(row(ManifestDataHolder.GetString2(296119)))))
                    Else
                        WriteNoteCellsFormatted(StringConverter2.AsString(SessionState.Clean(row(ManifestDataHolder.GetString2(296119)))))
                    End If
                End If
                Catch rowEx As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

        ' Same logic as the block above, over the second reloaded table; an error in the first
        ' block does not stop this one.
        Try
            Dim prevRows() As DataRow = TagData.Tables(ManifestDataHolder.GetString2(45131)).Select(ManifestDataHolder.GetString2(455721))
            For Each prevRow As DataRow In prevRows
                Try
                If StringConverter2.AsString(SessionState.Clean(prevRow(ManifestDataHolder.GetString2(296119)))) <> "" Then
                    If CLng(DoubleConverter.ToDouble(CDbl(RoundAmountByLevel(SessionState.Clean(prevRow(ManifestDataHolder.GetString2(43218)))).ToString(ManifestDataHolder.GetString2(58274))) = DoubleConverter.ToDouble(EvaluateCellValue(StringConverter2.AsString(SessionState.Clean(prevRow(ManifestDataHolder.GetString2(296119))))))).ToString(ManifestDataHolder.GetString2(58274))) Or
                        CLng(DoubleConverter.ToDouble(CDbl(RoundAmountByLevel(SessionState.Clean(prevRow(ManifestDataHolder.GetString2(43218)))).ToString(ManifestDataHolder.GetString2(58274))) = DoubleConverter.ToDouble(-DoubleConverter.ToDouble(EvaluateCellValue(StringConverter2.AsString(SessionState.Clean(prevRow(ManifestDataHolder.GetString2(296119)))))))).ToString(ManifestDataHolder.GetString2(58274))) Then
                        WriteNoteCells(StringConverter2.AsString(SessionState.Clean(prevRow(ManifestDataHolder.GetString2(296119)))))
                    Else
                        WriteNoteCellsFormatted(StringConverter2.AsString(SessionState.Clean(prevRow(ManifestDataHolder.GetString2(296119)))))
                    End If
                End If
                Catch rowEx As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Prefills the dialog from one row of a node table, shows it modally, then writes footnte to
    ''' every record. Any exception shows its message, but rows changed or added before it stay
    ''' changed.
    ''' </summary>
    Private Sub AddFootNote(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrentYearToolStripMenuItem.Click
        Try

            FormRegistry.AddFootNoteForm = New frm_AddFootNote()
            ' Reads one fixed row index, so a node table with too few rows throws here, before any
            ' dialog is shown.
            FormRegistry.AddFootNoteForm.TextBox1.Text = SessionState.Clean(CType(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(339752)), DataTable).Rows(ManifestKeyHolder.GetInt(339756))(ManifestDataHolder.GetString2(131184)))
            TopMostSetter.SetTopMost(FormRegistry.AddFootNoteForm, True)
            FormRegistry.OpacityForm = New Frm_Opacity()
            Frm_Opacity.FormType = ManifestDataHolder.GetString2(131184)
            ' The dialog result is not checked, so the steps below run however the dialog was
            ' closed.
            Dim res As Windows.Forms.DialogResult = FormRegistry.OpacityForm.ShowDialog()

            ' DtDel gets one row per call (the node's id and an empty string), while TagTable gets
            ' one row per record. Both tables need columns matching these arrays in count and
            ' order, or Rows.Add throws and the handler exits with an error message.
            Dim deletedRow As DataRow = DtDel.Rows.Add(New Object() {DoubleConverter.ToDouble(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(339780))), ""})
            ' Every record of the node gets the same footnte value, including an empty one.
            For Each rw As DataRow In CType(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(339796)), DataTable).Rows
                rw(ManifestDataHolder.GetString2(131184)) = footnte

                ' The first column is a fixed constant, followed by six values taken from the
                ' record; TagTable must have columns matching this order.
                Dim dr As DataRow = TagTable.Rows.Add(New Object() {ManifestKeyHolder.GetInt(339808),
                    DoubleConverter.ToDouble(rw(ManifestDataHolder.GetString2(295252))),
                    NumberConverter.Format(SessionState.Clean(rw(ManifestDataHolder.GetString2(21383)))),
                    SessionState.Clean(rw(ManifestDataHolder.GetString2(297277))),
                    SessionState.Clean(rw(ManifestDataHolder.GetString2(27604))),
                    SessionState.Clean(rw(ManifestDataHolder.GetString2(296138))),
                    footnte})

            Next
            ' Saving happens once, after all rows are written.
            saveSelectedNode()
            ' The font reflects whether the footnote is empty, with a fixed column index passed to
            ' each font helper.
            If StringConverter2.AsString(footnte) <> "" Then
                SetModifiedFont(CalendarTree.CurrentNode, ManifestKeyHolder.GetInt(339840))
            Else
                SetRegularFontSpecific(CalendarTree.CurrentNode, ManifestKeyHolder.GetInt(339844))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors AddFootNote for the previous-year menu item, but writes to PrevDtDel and Prevdt and
    ''' reads different Tag indexes.
    ''' </summary>
    Private Sub AddPreviousFootNote(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviousYearToolStripMenuItem.Click
        Try
            FormRegistry.AddFootNoteForm = New frm_AddFootNote()
            FormRegistry.AddFootNoteForm.TextBox1.Text = SessionState.Clean(CType(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(339856)), DataTable).Rows(ManifestKeyHolder.GetInt(339860))(ManifestDataHolder.GetString2(131184)))
            TopMostSetter.SetTopMost(FormRegistry.AddFootNoteForm, True)
            FormRegistry.OpacityForm = New Frm_Opacity()
            Frm_Opacity.FormType = ManifestDataHolder.GetString2(131184)
            Dim res As Windows.Forms.DialogResult = FormRegistry.OpacityForm.ShowDialog()

            ' One row per call with the node's key and an empty string, as for DtDel.
            Dim deletedRow As DataRow = PrevDtDel.Rows.Add(New Object() {DoubleConverter.ToDouble(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(339884))), ""})
            For Each rw As DataRow In CType(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(339900)), DataTable).Rows
                rw(ManifestDataHolder.GetString2(131184)) = footnte


                ' Same seven-value layout as the TagTable row, so Prevdt needs matching columns.
                Dim dr As DataRow = Prevdt.Rows.Add(New Object() {ManifestKeyHolder.GetInt(339912),
                    DoubleConverter.ToDouble(rw(ManifestDataHolder.GetString2(295252))),
                    NumberConverter.Format(SessionState.Clean(rw(ManifestDataHolder.GetString2(21383)))),
                    SessionState.Clean(rw(ManifestDataHolder.GetString2(297277))),
                    SessionState.Clean(rw(ManifestDataHolder.GetString2(27604))),
                    SessionState.Clean(rw(ManifestDataHolder.GetString2(296138))),
                    footnte})
            Next
            saveSelectedNode()
            If StringConverter2.AsString(footnte) <> "" Then
                SetModifiedFont(CalendarTree.CurrentNode, ManifestKeyHolder.GetInt(339944))
            Else
                SetRegularFontSpecific(CalendarTree.CurrentNode, ManifestKeyHolder.GetInt(339948))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears cells 3, 4 and 5, then fills two total cells and one joined-text cell from tables in
    ''' the node's Tag.
    ''' </summary>
    Private Sub FillNodeCells(ByVal level As Integer, Optional ByVal curnode As AdvancedDataGridView.TreeGridNode = Nothing)
        ' Clearing first matters because the loop at the end appends to the existing cell text;
        ' without it, repeated calls would keep adding to it.
        curnode.Cells(3).Value = ""
        curnode.Cells(4).Value = ""
        curnode.Cells(5).Value = ""


        ' A total is computed only when the table has more rows than the constant; otherwise the
        ' cell stays empty.
        If CType(curnode.Tag(ManifestKeyHolder.GetInt(339972)), DataTable).Rows.Count > ManifestKeyHolder.GetInt(339976) Then
            Try
                ' Compute with an empty filter aggregates over all rows. The result is cleaned,
                ' formatted and rounded, then stored as text. Any error leaves the cell empty from
                ' the clearing above.
                curnode.Cells(ManifestKeyHolder.GetInt(339980)).Value = RoundAmountByLevel(DoubleFormatter.FormatAmount(NumberConverter.Format(SessionState.Clean(CType(curnode.Tag(ManifestKeyHolder.GetInt(339992)), DataTable).Compute(ManifestDataHolder.GetString2(437528), ""))))).ToString()
            Catch ex As Exception
            End Try

        End If

        If CType(curnode.Tag(ManifestKeyHolder.GetInt(340004)), DataTable).Rows.Count > ManifestKeyHolder.GetInt(340008) Then
            Try
                ' Same computation on the second table, for its own cell.
                curnode.Cells(ManifestKeyHolder.GetInt(340012)).Value = RoundAmountByLevel(DoubleFormatter.FormatAmount(NumberConverter.Format(SessionState.Clean(CType(curnode.Tag(ManifestKeyHolder.GetInt(340024)), DataTable).Compute(ManifestDataHolder.GetString2(437528), ""))))).ToString()
            Catch ex As Exception
            End Try

        End If

        ' Appends each row's value to the cell. The separator is added only when the cell already
        ' holds text and the row's value is not empty. For example, values "A", "" and "B" give
        ' "A", then still "A", then "A", the separator and "B".
        For Each rw As DataRow In CType(curnode.Tag(ManifestKeyHolder.GetInt(340036)), DataTable).Rows
            curnode.Cells(ManifestKeyHolder.GetInt(340040)).Value = IIf(StringConverter2.AsString(SessionState.Clean(curnode.Cells(ManifestKeyHolder.GetInt(340044)).Value)) <> "" And StringConverter2.AsString(SessionState.Clean(rw(ManifestDataHolder.GetString2(27604)))) <> "",
                StringConverter2.AsString(SessionState.Clean(curnode.Cells(ManifestKeyHolder.GetInt(340064)).Value)) & ManifestDataHolder.GetString2(43338),
                StringConverter2.AsString(SessionState.Clean(curnode.Cells(ManifestKeyHolder.GetInt(340068)).Value))) & SessionState.Clean(rw(ManifestDataHolder.GetString2(27604)))
        Next
    End Sub
End Class
