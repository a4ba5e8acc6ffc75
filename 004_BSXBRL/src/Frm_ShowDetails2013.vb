' Shows the current-year and prior-year facts of one context in an editable grid and, when asked,
' turns the grid back into rows and footnote strings on frm_Home for saving. SendOption must run
' first: it stores the DataSet, the tree node whose context reference filters the rows, the year
' and the open type, then fills the grid through GetReport. GetReport labels each account with
' _replaceValueAccountFootNote and pairs prior-year facts with current-year rows by that label.
' The save buttons set a flag on frm_Home and call SaveData, which compares each value column with
' its loaded copy to decide which footnotes to keep. With open type 0, VisibleChanged clears
' frm_Home's save state and hides both save buttons, so the dialog only displays data.
Imports AdvancedDataGridView
Public Class Frm_ShowDetails2013
    ''' <summary>
    ''' Despite its name this is the whole DataSet. GetReport and _replaceValueAccountFootNote read
    ''' only its strValueAccount table.
    ''' </summary>
    Dim dt As DataSet
    ''' <summary>
    ''' The node whose strContextRef cell filters the rows in GetReport and is written into every
    ''' row SaveData produces.
    ''' </summary>
    Dim nd As TreeGridNode
    ''' <summary>
    ''' Read by VisibleChanged. The default 0 hides both save buttons and resets frm_Home's save
    ''' state.
    ''' </summary>
    Private _OpenType As Integer = 0

    ''' <summary>
    ''' Year filter used only by _replaceValueAccountFootNote when it looks up an account's context
    ''' reference.
    ''' </summary>
    Private _xbrl_YYYY As Integer = 0
    ''' <summary>
    ''' Call this before showing the form. GetReport fills the grid here, and _OpenType has to be
    ''' set before VisibleChanged reads it on show.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal nd As TreeGridNode, ByVal _yyyy As Integer, Optional OpenType As Integer = 0)
        Me._OpenType = OpenType
        Me.dt = ds
        Me.nd = nd
        Me._xbrl_YYYY = _yyyy
        Me.GetReport()

    End Sub
    ''' <summary>
    ''' 單位換算
    ''' </summary>
    Private Function ConvertAccountvalValue(ByVal _val As String) As Double
        ' The text before 億 is rounded by the part from 億 onward. If the before part parses to 3
        ' and the part from 億 parses to 0.6, the result is 4; with 0.4 it stays 3. When the whole
        ' value is below 1 the step goes down instead, so -3 with 0.6 gives -4.
        Dim _AccountValue As Double
        If CheckUnit_XBRL = 0 Or CheckUnit_XBRL = 1 Then
            If _val.Contains("億") Then
                If GetAccountvalValue(_val) >= 1 Then
                    If GetAccountvalValue(_val.Substring(_val.IndexOf("億"))) >= 0.5 Then
                        _AccountValue = GetAccountvalValue(_val.Substring(0, _val.IndexOf("億"))) + 1
                    Else
                        _AccountValue = GetAccountvalValue(_val.Substring(0, _val.IndexOf("億")))
                    End If
                Else
                    If GetAccountvalValue(_val.Substring(_val.IndexOf("億"))) >= 0.5 Then
                        _AccountValue = GetAccountvalValue(_val.Substring(0, _val.IndexOf("億"))) - 1
                    Else
                        _AccountValue = GetAccountvalValue(_val.Substring(0, _val.IndexOf("億")))
                    End If
                End If
            Else
                _AccountValue = GetAccountvalValue(_val)
            End If
        Else
            '千元型式
            _val = CStr(GetAccountvalValue(_val) * 1000)
            ' From here _val is the text of the value times 1000. Each branch mirrors the unit
            ' branch above and divides its result by 1000.
            If _val.Contains("億") Then
                If GetAccountvalValue(_val) >= 1 Then
                    If GetAccountvalValue(_val.Substring(_val.IndexOf("億"))) >= 0.5 Then
                        _AccountValue = (GetAccountvalValue(_val.Substring(0, _val.IndexOf("億"))) + 1) / 1000
                    Else
                        _AccountValue = GetAccountvalValue(_val.Substring(0, _val.IndexOf("億"))) / 1000
                    End If
                Else
                    If GetAccountvalValue(_val.Substring(_val.IndexOf("億"))) >= 0.5 Then
                        _AccountValue = (GetAccountvalValue(_val.Substring(0, _val.IndexOf("億"))) - 1) / 1000
                    Else
                        _AccountValue = GetAccountvalValue(_val.Substring(0, _val.IndexOf("億"))) / 1000
                    End If
                End If
            Else
                _AccountValue = GetAccountvalValue(_val) / 1000
            End If
        End If

        Return _AccountValue
    End Function
    ''' <summary>
    ''' 取得科目標題
    ''' </summary>
    ''' <param name="node">The node.</param>
    ''' <returns>System.String.</returns>
    Private Function GetAccountTitle(ByVal node As TreeGridNode) As String
        ' Climbs from node until its parent's strAccountName cell equals that of node 1 in
        ' frm_TagTrial's taxonomy grid, then returns the climbing node's account-title cell. If
        ' node's own parent already matches, node's own title is returned.
        Dim tmpNode As TreeGridNode = node
        Dim idx As Integer = 0
        'frm_TaxTrial 科目名稱欄位
        With frm_TagTrial

            ' Column index taken once from frm_TagTrial's grid and used for the final cell read.
            idx = .tgv_Taxonomy.Columns(strAccountTitle).Index

            Try
                Do Until tmpNode.Parent.Cells(strAccountName).Value = .tgv_Taxonomy.Nodes(1).Cells(strAccountName_X).Value

                    tmpNode = tmpNode.Parent

                Loop
                Return CStr(tmpNode.Cells(idx).Value)
            Catch ex As Exception

                ' Any failure in the climb or the read, such as running past the root, gives an
                ' empty title rather than an error.
                Return ""
            End Try

        End With
    End Function
    ''' <summary>
    ''' Builds the label that GetReport shows in Column1 and uses to pair current-year with
    ''' prior-year facts. SaveData later writes this same label back as the account key.
    ''' </summary>
    Private Function _replaceValueAccountFootNote(ByVal ac_key As String) As String
        ' Matches on account key and year only, not on filing indicator. Only the first match is
        ' used.
        Dim row() As DataRow = dt.Tables(strValueAccount).Select(strGoogleAccountKey & " = '" & ReplaceSpecialWords(ac_key) & "' AND " & strYYYY & "=" & _xbrl_YYYY.ToString)
        If row.Length > 0 Then
            With row(0)
                ' The key alone when it equals its context reference, otherwise key(contextRef).
                ' With no match the key is returned unchanged.
                Return CStr(IIf(Trim(CStr(.Item(strGoogleAccountKey))) = Trim(CStr(.Item(strGoogleContextRef))), Trim(CStr(.Item(strGoogleAccountKey))), Trim(CStr(.Item(strGoogleAccountKey))) & "(" & Trim(CStr(.Item(strGoogleContextRef))) & ")"))
            End With
        Else
            Return ac_key
        End If
    End Function
    ''' <summary>
    ''' Fills the grid in two passes: current-year facts first, then prior-year facts merged into
    ''' rows with the same label. Any exception only shows a message, so the grid can be left partly
    ''' filled.
    ''' </summary>
    Private Sub GetReport()
        Try
            dgv_Detail.Rows.Clear()
            ' Counts added rows, so after Rows.Clear it is the index of the next row Rows.Add
            ' creates.
            Dim xRow As Integer = 0
            For Each dr As DataRow In dt.Tables(strValueAccount).Select(strContextRef & " = '" & CStr(nd.Cells(strContextRef).Value) & "' AND " & strFilingIndicator & " = " & cnsST)
                dgv_Detail.Rows.Add()
                dgv_Detail.Rows(xRow).Cells(Column1.Index).Value = _replaceValueAccountFootNote(Trim(CStr(dr.Item(strGoogleAccountKey))))

                ' Column2 starts as the current-year value too. It keeps that value when no
                ' prior-year fact with the same label follows, and Column4 stays empty.
                dgv_Detail.Rows(xRow).Cells(Column2.Index).Value = CDbl(GetAccountvalValue(CStr(dr.Item(strGoogleAccountValue))))
                ' Column3 is the editable current-year value and Column5 its loaded copy. SaveData
                ' compares the two to detect an edit.
                dgv_Detail.Rows(xRow).Cells(Column3.Index).Value = CDbl(GetAccountvalValue(CStr(dr.Item(strGoogleAccountValue))))
                dgv_Detail.Rows(xRow).Cells(Column5.Index).Value = CDbl(GetAccountvalValue(CStr(dr.Item(strGoogleAccountValue))))
                dgv_Detail.Rows(xRow).Cells(CurrFootNote.Index).Value = CStr(dr.Item(strSummaryFootnote))
                dgv_Detail.Rows(xRow).Cells(PrevFootNote.Index).Value = ""
                dgv_Detail.Rows(xRow).Cells(Column7.Index).Value = CStr(dr.Item(strAccountKey))


                xRow = xRow + 1
            Next
            ' Keys are label & "前期" & grid row index, so each grid row takes at most one
            ' prior-year fact.
            Dim _list As Hashtable = New Hashtable
            For Each dr As DataRow In dt.Tables(strValueAccount).Select(strContextRef & " = '" & CStr(nd.Cells(strContextRef).Value) & "' AND " & strFilingIndicator & " = " & pyST)
                Dim datagrid_row As DataGridViewRow
                For Each datagrid_row In Me.dgv_Detail.Rows
                    ' The label from _replaceValueAccountFootNote is the only pairing key. Facts
                    ' whose labels differ never merge.
                    If datagrid_row.Cells(Column1.Index).Value = _replaceValueAccountFootNote(Trim(CStr(dr.Item(strGoogleAccountKey)))) Then
                        If _list.Item(_replaceValueAccountFootNote(Trim(CStr(dr.Item(strGoogleAccountKey)))) & "前期" & CStr(datagrid_row.Index)) Is Nothing Then
                            _list.Add(_replaceValueAccountFootNote(Trim(CStr(dr.Item(strGoogleAccountKey)))) & "前期" & CStr(datagrid_row.Index), "")
                        Else
                            ' Skips only this grid row. The search moves on to a later row with
                            ' the same label, and if none is free the fact gets a row of its own
                            ' below.
                            Continue For
                        End If
                        datagrid_row.Cells(Column2.Index).Value = CDbl(GetAccountvalValue(CStr(dr.Item(strGoogleAccountValue))))
                        datagrid_row.Cells(Column4.Index).Value = CDbl(GetAccountvalValue(CStr(dr.Item(strGoogleAccountValue))))
                        datagrid_row.Cells(PrevFootNote.Index).Value = CStr(dr.Item(strSummaryFootnote))
                        ' Jumps past the add-row block to the next prior-year fact once a match is
                        ' filled.
                        GoTo NextRow
                    End If
                Next
                ' A prior-year account with no current-year row gets its own row with only Column2
                ' and its loaded copy Column4 filled. Its saved current-year value will be empty.
                dgv_Detail.Rows.Add()
                dgv_Detail.Rows(xRow).Cells(Column1.Index).Value = _replaceValueAccountFootNote(Trim(CStr(dr.Item(strGoogleAccountKey))))
                dgv_Detail.Rows(xRow).Cells(Column2.Index).Value = CDbl(GetAccountvalValue(CStr(dr.Item(strGoogleAccountValue))))
                dgv_Detail.Rows(xRow).Cells(Column4.Index).Value = CDbl(GetAccountvalValue(CStr(dr.Item(strGoogleAccountValue))))
                dgv_Detail.Rows(xRow).Cells(PrevFootNote.Index).Value = CStr(dr.Item(strSummaryFootnote))
                dgv_Detail.Rows(xRow).Cells(Column7.Index).Value = CStr(dr.Item(strAccountKey))
                xRow = xRow + 1
NextRow:
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Disposes the form as it closes.
    ''' </summary>
    Private Sub Frm_ShowDetails_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)

    End Sub

    Private Sub Frm_ShowDetails_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape closes the dialog through the same ResourceControl call as btn_Close, without
            ' saving.
            ResourceControl(Me)
        End If
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click

        ResourceControl(Me)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Rebuilds frm_Home.dt_SaveData from the grid. Each grid row becomes one cnsST row and one
    ''' pyST row, and two footnote strings are built alongside.
    ''' </summary>
    Private Sub SaveData()
        Try
            ' Rows from any earlier save are dropped first, so dt_SaveData holds only this grid.
            frm_Home.dt_SaveData.Rows.Clear()
            Dim Row1 As Integer = 0
            Dim strCurrFootNote As String = ""
            Dim strPrevFootNote As String = ""
            For Each datagrid_row As DataGridViewRow In dgv_Detail.Rows

                Row1 = Row1 + 1
                ' Row1 reaches RowCount only on the last grid row, so that row is never saved.
                If Row1 = dgv_Detail.RowCount Then Continue For
                ' "^" goes between entries. Row 0 gets none, so a two-row result looks like
                ' label1~value1^label2~value2.
                If datagrid_row.Index > 0 Then
                    strCurrFootNote = strCurrFootNote & "^"
                    strPrevFootNote = strPrevFootNote & "^"
                End If
                ' Current-year entries use Column3 and prior-year entries use Column2. Both labels
                ' and values pass through ReplaceSpecialWords, and the values also pass through
                ' GetAccountvalValue.
                strCurrFootNote = strCurrFootNote & ReplaceSpecialWords(CStr(datagrid_row.Cells(Column1.Index).Value)) & "~" & CStr(GetAccountvalValue(ReplaceSpecialWords(CStr(datagrid_row.Cells(Column3.Index).Value))))
                strPrevFootNote = strPrevFootNote & ReplaceSpecialWords(CStr(datagrid_row.Cells(Column1.Index).Value)) & "~" & CStr(GetAccountvalValue(ReplaceSpecialWords(CStr(datagrid_row.Cells(Column2.Index).Value))))

                ' The four branches cover each edited/unedited combination. A footnote is kept
                ' only for a year whose value still equals its loaded copy. If Column3=100,
                ' Column5=100, Column2=80 and Column4=90, the second branch runs: the current row
                ' keeps CurrFootNote and the prior row is saved with value 80 and an empty
                ' footnote.
                If datagrid_row.Cells(Column3.Index).Value = datagrid_row.Cells(Column5.Index).Value And datagrid_row.Cells(Column2.Index).Value = datagrid_row.Cells(Column4.Index).Value Then
                    Dim data_row As DataRow
                    Dim data_row2 As DataRow
                    data_row = frm_Home.dt_SaveData.NewRow
                    data_row2 = frm_Home.dt_SaveData.NewRow

                    data_row.Item(strGoogleAccountKey) = datagrid_row.Cells(Column1.Index).Value
                    data_row.Item(strContextRef) = nd.Cells(strContextRef).Value
                    data_row.Item(strSummaryFootnote) = datagrid_row.Cells(CurrFootNote.Index).Value
                    data_row.Item(strGoogleAccountValue) = datagrid_row.Cells(Column3.Index).Value
                    data_row.Item(strFilingIndicator) = cnsST
                    data_row.Item(strAccountKey) = datagrid_row.Cells(Column7.Index).Value
                    frm_Home.dt_SaveData.Rows.Add(data_row)


                    data_row2.Item(strGoogleAccountKey) = datagrid_row.Cells(Column1.Index).Value
                    data_row2.Item(strContextRef) = nd.Cells(strContextRef).Value
                    data_row2.Item(strSummaryFootnote) = datagrid_row.Cells(PrevFootNote.Index).Value
                    data_row2.Item(strGoogleAccountValue) = datagrid_row.Cells(Column2.Index).Value
                    data_row2.Item(strFilingIndicator) = pyST
                    data_row2.Item(strAccountKey) = datagrid_row.Cells(Column7.Index).Value
                    frm_Home.dt_SaveData.Rows.Add(data_row2)
                ElseIf datagrid_row.Cells(Column3.Index).Value = datagrid_row.Cells(Column5.Index).Value And datagrid_row.Cells(Column2.Index).Value <> datagrid_row.Cells(Column4.Index).Value Then
                    Dim data_row As DataRow
                    Dim data_row2 As DataRow
                    data_row = frm_Home.dt_SaveData.NewRow
                    data_row2 = frm_Home.dt_SaveData.NewRow


                    data_row.Item(strGoogleAccountKey) = datagrid_row.Cells(Column1.Index).Value
                    data_row.Item(strContextRef) = nd.Cells(strContextRef).Value
                    data_row.Item(strSummaryFootnote) = datagrid_row.Cells(CurrFootNote.Index).Value
                    data_row.Item(strGoogleAccountValue) = datagrid_row.Cells(Column3.Index).Value
                    data_row.Item(strFilingIndicator) = cnsST
                    data_row.Item(strAccountKey) = datagrid_row.Cells(Column7.Index).Value
                    frm_Home.dt_SaveData.Rows.Add(data_row)

                    data_row2.Item(strGoogleAccountKey) = datagrid_row.Cells(Column1.Index).Value
                    data_row2.Item(strContextRef) = nd.Cells(strContextRef).Value
                    data_row2.Item(strSummaryFootnote) = ""
                    data_row2.Item(strGoogleAccountValue) = datagrid_row.Cells(Column2.Index).Value
                    data_row2.Item(strFilingIndicator) = pyST
                    data_row2.Item(strAccountKey) = datagrid_row.Cells(Column7.Index).Value
                    frm_Home.dt_SaveData.Rows.Add(data_row2)

                ElseIf datagrid_row.Cells(Column3.Index).Value <> datagrid_row.Cells(Column5.Index).Value And datagrid_row.Cells(Column2.Index).Value = datagrid_row.Cells(Column4.Index).Value Then
                    Dim data_row As DataRow
                    Dim data_row2 As DataRow
                    data_row = frm_Home.dt_SaveData.NewRow
                    data_row2 = frm_Home.dt_SaveData.NewRow

                    data_row.Item(strGoogleAccountKey) = datagrid_row.Cells(Column1.Index).Value
                    data_row.Item(strContextRef) = nd.Cells(strContextRef).Value
                    data_row.Item(strSummaryFootnote) = ""
                    data_row.Item(strGoogleAccountValue) = datagrid_row.Cells(Column3.Index).Value
                    data_row.Item(strFilingIndicator) = cnsST
                    data_row.Item(strAccountKey) = datagrid_row.Cells(Column7.Index).Value
                    frm_Home.dt_SaveData.Rows.Add(data_row)

                    data_row2.Item(strGoogleAccountKey) = datagrid_row.Cells(Column1.Index).Value
                    data_row2.Item(strContextRef) = nd.Cells(strContextRef).Value
                    data_row2.Item(strSummaryFootnote) = datagrid_row.Cells(PrevFootNote.Index).Value
                    data_row2.Item(strGoogleAccountValue) = datagrid_row.Cells(Column2.Index).Value
                    data_row2.Item(strFilingIndicator) = pyST
                    data_row2.Item(strAccountKey) = datagrid_row.Cells(Column7.Index).Value
                    frm_Home.dt_SaveData.Rows.Add(data_row2)

                ElseIf datagrid_row.Cells(Column3.Index).Value <> datagrid_row.Cells(Column5.Index).Value And datagrid_row.Cells(Column2.Index).Value <> datagrid_row.Cells(Column4.Index).Value Then
                    Dim data_row As DataRow
                    Dim data_row2 As DataRow
                    data_row = frm_Home.dt_SaveData.NewRow
                    data_row2 = frm_Home.dt_SaveData.NewRow

                    data_row.Item(strGoogleAccountKey) = datagrid_row.Cells(Column1.Index).Value
                    data_row.Item(strContextRef) = nd.Cells(strContextRef).Value
                    data_row.Item(strSummaryFootnote) = ""
                    data_row.Item(strGoogleAccountValue) = datagrid_row.Cells(Column3.Index).Value
                    data_row.Item(strFilingIndicator) = cnsST
                    data_row.Item(strAccountKey) = datagrid_row.Cells(Column7.Index).Value
                    frm_Home.dt_SaveData.Rows.Add(data_row)

                    data_row2.Item(strGoogleAccountKey) = datagrid_row.Cells(Column1.Index).Value
                    data_row2.Item(strContextRef) = nd.Cells(strContextRef).Value
                    data_row2.Item(strSummaryFootnote) = ""
                    data_row2.Item(strGoogleAccountValue) = datagrid_row.Cells(Column2.Index).Value
                    data_row2.Item(strFilingIndicator) = pyST
                    data_row2.Item(strAccountKey) = datagrid_row.Cells(Column7.Index).Value

                    frm_Home.dt_SaveData.Rows.Add(data_row2)

                End If
            Next
            ' These are set only if the loop ends without an exception. After a failure,
            ' dt_SaveData, the footnote strings and both save flags are cleared.
            frm_Home.CurrYrFootNote = strCurrFootNote
            frm_Home.PrvYrFootNote = strPrevFootNote
        Catch ex As Exception
            frm_Home.dt_SaveData.Rows.Clear()
            frm_Home.CurrYrFootNote = ""
            frm_Home.PrvYrFootNote = ""
            frm_Home.Save_Flag = False
            frm_Home.SaveWidFootNote_Flag = False
            MessageBox.Show(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Saves and then closes through ResourceControl. SaveData's result is not checked, so the
    ''' dialog closes even when saving failed.
    ''' </summary>
    Private Sub btn_SaveFootnote_Click(sender As Object, e As EventArgs) Handles btn_SaveFootnote.Click
        ' The flag stays set on frm_Home after the dialog closes. Only a failed SaveData or
        ' VisibleChanged with OpenType 0 resets it.
        frm_Home.SaveWidFootNote_Flag = True
        SaveData()
        ResourceControl(Me)

    End Sub

    ''' <summary>
    ''' Same path as btn_SaveFootnote, but it sets Save_Flag instead of SaveWidFootNote_Flag.
    ''' </summary>
    Private Sub btn_Save_Click_1(sender As Object, e As EventArgs) Handles btn_Save.Click
        ' The flag is set before SaveData, which clears it again if saving fails partway.
        frm_Home.Save_Flag = True
        SaveData()
        ResourceControl(Me)

    End Sub

    ''' <summary>
    ''' VisibleChanged fires both on show and on hide. With open type 0 each firing clears
    ''' frm_Home's flags and footnote strings and keeps both save buttons hidden.
    ''' </summary>
    Private Sub Frm_ShowDetails2013_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If _OpenType = 0 Then
            frm_Home.Save_Flag = False
            frm_Home.SaveWidFootNote_Flag = False
            frm_Home.CurrYrFootNote = ""
            frm_Home.PrvYrFootNote = ""
            btn_Save.Visible = False
            btn_SaveFootnote.Visible = False
        End If
    End Sub
End Class
