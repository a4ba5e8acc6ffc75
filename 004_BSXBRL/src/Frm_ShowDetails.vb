''' <summary>
''' Shows the current-period and previous-period rows of one link side by side in the dgv_Detail
''' grid, then writes the grid back into the same two tables. A caller passes both tables and a link
''' id to SendOption, which fills the grid by pairing rows on Label and tag_name. The grid also
''' keeps the loaded values, units and keys in extra columns, so a save can tell edited cells from
''' untouched ones. A save resets the spreadsheet font of every cell named in a Units column and
''' empties both tables. It then rebuilds them from the grid, recolors cells whose values were kept,
''' and hands the tables to frm_TagNotes with its LinkId markers set.
''' </summary>
Public Class Frm_ShowDetails
    Dim CallerForm As String
    ''' <summary>
    ''' Current-period rows read by Label, tag_name, DEI_Value, Units and FootNote; a save refills
    ''' it in the order 0, link id, value, units, label, tag name, note.
    ''' </summary>
    Dim CurrentDt As DataTable
    ''' <summary>
    ''' Previous-period rows with the same columns and refill order as CurrentDt.
    ''' </summary>
    Dim privDt As DataTable
    ''' <summary>
    ''' SendOption replaces this starting value. It is stamped into each row a save adds and is the
    ''' key looked up in PrevDtDel and DtDel.
    ''' </summary>
    Dim lnkId As Integer = 6405811

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must be called before the form is used, since every grid and save method reads these fields.
    ''' The tables are kept as references, so a later save empties and refills the caller's own
    ''' tables.
    ''' </summary>
    Public Sub SendOption(ByRef CurrDt As DataTable, ByRef PrvDt As DataTable, ByVal LinkId As Integer)
        CurrentDt = CurrDt
        lnkId = LinkId
        privDt = PrvDt
        ' With no arguments this binds to the private grid-filling overload, not to the Button1
        ' click handler that saves.
        Me.Button1_Click()
    End Sub

    ''' <summary>
    ''' Turns a stored value string into a Double. When the string contains "(", the part before it
    ''' is the number and the part from "(" on decides rounding: at 0.5 or more the number moves one
    ''' away from zero, up for a non-negative whole string and down for a negative one. A string
    ''' CDbl rejects throws to the caller.
    ''' </summary>
    Private Function GetCurNo(ByVal strval As String) As Double
        Dim convert As Double = 0
        ' ItemCount 0 or 2 uses the value as it stands. Any other count scales by 1000, applies
        ' the same rule and scales back, so with ItemCount 1 the string 0.25 becomes 250 and
        ' returns 0.25.
        If App.AppSettings.ItemCount = 0 Or App.AppSettings.ItemCount = 2 Then
            If strval.Contains("(") Then
                If CDbl(strval) >= 0 Then
                    If CDbl(strval.Substring(strval.IndexOf("("))) >= 0.5 Then
                        convert = CDbl(strval.Substring(0, strval.IndexOf("("))) + 1
                    Else
                        convert = CDbl(strval.Substring(0, strval.IndexOf("(")))
                    End If
                ElseIf CDbl(strval.Substring(strval.IndexOf("("))) >= 0.5 Then
                    convert = CDbl(strval.Substring(0, strval.IndexOf("("))) - 1
                Else
                    convert = CDbl(strval.Substring(0, strval.IndexOf("(")))
                End If
            Else
                convert = CDbl(strval)
            End If
        Else
            strval = CStr(CDbl(strval) * 1000)
            If strval.Contains("(") Then
                If CDbl(strval) >= 0 Then
                    If CDbl(strval.Substring(strval.IndexOf("("))) >= 0.5 Then
                        convert = (CDbl(strval.Substring(0, strval.IndexOf("("))) + 1) / 1000
                    Else
                        convert = CDbl(strval.Substring(0, strval.IndexOf("("))) / 1000
                    End If
                ElseIf CDbl(strval.Substring(strval.IndexOf("("))) >= 0.5 Then
                    convert = (CDbl(strval.Substring(0, strval.IndexOf("("))) - 1) / 1000
                Else
                    convert = CDbl(strval.Substring(0, strval.IndexOf("("))) / 1000
                End If
            Else
                convert = CDbl(strval) / 1000
            End If
        End If
        Return convert

    End Function

    ''' <summary>
    ''' Rebuilds the grid with one row per current row, then one per previous row that has no
    ''' current match. Columns 1 and 2 show current and previous values; 4 and 6 keep their loaded
    ''' text, 3 and 5 the Units references, 7 and 8 the loaded Label and tag_name, and 9 and 10 the
    ''' footnotes.
    ''' </summary>
    Private Sub Button1_Click()
        Dim rowIndex As Integer
        Try
            ' Any exception, such as a DEI_Value that CDbl rejects, ends the fill silently and
            ' keeps the rows added so far.
            dgv_Detail.Rows.Clear()
            rowIndex = 0
            ' rowIndex tracks Rows.Add, so each new grid row is written by index.
            For Each dr As DataRow In CurrentDt.Rows
                dgv_Detail.Rows.Add()
                dgv_Detail.Rows(rowIndex).Cells(0).Value = dr("Label")
                dgv_Detail.Rows(rowIndex).Cells(1).Value = GetCurNo(CStr(dr("DEI_Value"))).ToString
                dgv_Detail.Rows(rowIndex).Cells(2).Value = PrevDataBind(CStr(dr("Label")), CStr(dr("tag_name")))
                dgv_Detail.Rows(rowIndex).Cells(4).Value = GetCurNo(CStr(dr("DEI_Value"))).ToString
                dgv_Detail.Rows(rowIndex).Cells(3).Value = dr("Units")
                dgv_Detail.Rows(rowIndex).Cells(6).Value = dgv_Detail.Rows(rowIndex).Cells(2).Value
                dgv_Detail.Rows(rowIndex).Cells(5).Value = decimalBind(CStr(dr("Label")), CStr(dr("tag_name")))
                dgv_Detail.Rows(rowIndex).Cells(7).Value = dr("Label")
                dgv_Detail.Rows(rowIndex).Cells(8).Value = dr("tag_name")
                dgv_Detail.Rows(rowIndex).Cells(9).Value = dr("FootNote")
                ' The previous footnote comes from the first previous row with the same Label and
                ' tag_name; with no match, cell 10 stays empty.
                Dim prevRows As DataRow() = privDt.Select("Label='" & SessionState.ToText(dr("Label")) & "' AND tag_name = '" & SessionState.ToText(dr("tag_name")) & "'")
                If prevRows.Length > 0 Then dgv_Detail.Rows(rowIndex).Cells(10).Value = prevRows(0)("FootNote")
                rowIndex = rowIndex + 1
            Next

            ' Previous rows already shown beside a current row are skipped, so each Label and
            ' tag_name pair appears once. For the rest cellsVisible is false, so CurDataBind and
            ' unitsBind find no match and fill the current value and units with empty strings.
            For Each dr As DataRow In privDt.Rows
                If Not cellsVisible(CStr(dr("Label")), CStr(dr("tag_name"))) Then
                    dgv_Detail.Rows.Add()
                    dgv_Detail.Rows(rowIndex).Cells(0).Value = dr("Label")
                    dgv_Detail.Rows(rowIndex).Cells(1).Value = CurDataBind(CStr(dr("Label")), CStr(dr("tag_name")))
                    dgv_Detail.Rows(rowIndex).Cells(2).Value = GetCurNo(CStr(dr("DEI_Value"))).ToString
                    dgv_Detail.Rows(rowIndex).Cells(4).Value = dgv_Detail.Rows(rowIndex).Cells(1).Value
                    dgv_Detail.Rows(rowIndex).Cells(3).Value = unitsBind(CStr(dr("Label")), CStr(dr("tag_name")))
                    dgv_Detail.Rows(rowIndex).Cells(6).Value = GetCurNo(CStr(dr("DEI_Value"))).ToString
                    dgv_Detail.Rows(rowIndex).Cells(5).Value = dr("Units")
                    dgv_Detail.Rows(rowIndex).Cells(7).Value = dr("Label")
                    dgv_Detail.Rows(rowIndex).Cells(8).Value = dr("tag_name")
                    dgv_Detail.Rows(rowIndex).Cells(10).Value = dr("FootNote")
                    rowIndex = rowIndex + 1
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True when CurrentDt has a row with this Label and tag_name. Single quotes are doubled so
    ''' that a label such as Owner's equity stays a valid DataTable.Select literal.
    ''' </summary>
    Private Function cellsVisible(ByVal cellvaluepar As String, ByVal cellvalueprev As String) As Boolean
        If (CurrentDt.Select("Label='" & cellvaluepar.Replace("'", "''") & "' AND tag_name = '" & cellvalueprev.Replace("'", "''") & "'").Length > 0) Then

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the converted DEI_Value of the first current row matching Label and tag_name, or an
    ''' empty string when none matches. The filter runs twice: once to test and once to read.
    ''' </summary>
    Private Function CurDataBind(ByVal cellvaluepar As String, ByVal cellvalueprev As String) As String
        If (CurrentDt.Select("Label='" & cellvaluepar.Replace("'", "''") & "' AND tag_name = '" & cellvalueprev.Replace("'", "''") & "'").Length > 0) Then

            Dim newval As Double = GetCurNo(CStr(CurrentDt.Select("Label='" & cellvaluepar.Replace("'", "''") & "' AND tag_name = '" & cellvalueprev.Replace("'", "''") & "'")(0).Item("DEI_Value")))

            Return newval.ToString
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The same lookup as CurDataBind, but it returns the current row's Units reference or an empty
    ''' string.
    ''' </summary>
    Private Function unitsBind(ByVal cellvaluepar As String, ByVal cellvalueprev As String) As String
        If (CurrentDt.Select("Label='" & cellvaluepar.Replace("'", "''") & "' AND tag_name = '" & cellvalueprev.Replace("'", "''") & "'").Length > 0) Then

            Return CStr(CurrentDt.Select("Label='" & cellvaluepar.Replace("'", "''") & "' AND tag_name = '" & cellvalueprev.Replace("'", "''") & "'")(0).Item("Units"))

        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Previous-table counterpart of CurDataBind: the converted DEI_Value of the first match, or an
    ''' empty string.
    ''' </summary>
    Private Function PrevDataBind(ByVal cellvaluepar As String, ByVal cellvalueprev As String) As String
        If (privDt.Select("Label='" & cellvaluepar.Replace("'", "''") & "' AND tag_name = '" & cellvalueprev.Replace("'", "''") & "'").Length > 0) Then

            Dim newval As Double = GetCurNo(CStr(privDt.Select("Label='" & cellvaluepar.Replace("'", "''") & "' AND tag_name = '" & cellvalueprev.Replace("'", "''") & "'")(0).Item("DEI_Value")))

            Return newval.ToString
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns the matching previous row's Units, which fills grid column 5, or an empty string.
    ''' </summary>
    Private Function decimalBind(ByVal cellvaluepar As String, ByVal cellvalueprev As String) As String
        If (privDt.Select("Label='" & cellvaluepar.Replace("'", "''") & "' AND tag_name = '" & cellvalueprev.Replace("'", "''") & "'").Length > 0) Then

            Return CStr(privDt.Select("Label='" & cellvaluepar.Replace("'", "''") & "' AND tag_name = '" & cellvalueprev.Replace("'", "''") & "'")(0).Item("Units"))

        Else
            Return ""
        End If
    End Function

    Private Sub dgv_Detail_CellClick(ByVal sender As Object, _
                                     ByVal e As DataGridViewCellEventArgs) _
        Handles dgv_Detail.CellClick
        Dim curRowId As Integer = e.RowIndex
    End Sub

    ''' <summary>
    ''' Sets font color 0 on the spreadsheet cell of every row in both tables, then empties both
    ''' tables for the save to refill. It must run before the refill, because the old cell
    ''' references are lost afterwards.
    ''' </summary>
    Private Sub Cal_Details()
        Try
            With frm_TagNotes
                For Each dr As DataRow In CurrentDt.Rows
                    Try
                        ' Units holds a cell reference as row,col!sheet: 5,3!2 gives row 5, column
                        ' 3, sheet 2.
                        Dim cellRef As String = Convert.ToString(dr("Units"))
                        Dim sheetNo As Integer = CInt(CDbl(cellRef.Substring(cellRef.IndexOf("!") + 1)))
                        Dim rowNo As Integer = CInt(CDbl(cellRef.Substring(0, cellRef.IndexOf(","))))
                        Dim colNo As Integer = CInt(CDbl(cellRef.Substring(cellRef.IndexOf(",") + 1, cellRef.IndexOf("!") - (cellRef.IndexOf(",") + 1))))
                        ' Protection is off only around the font change. A reference that fails to
                        ' parse or reach a cell is caught for that row alone, so the other rows
                        ' are still reset.
                        .AxSpreadsheet1.Sheets(sheetNo).Protection.Enabled = False
                        .AxSpreadsheet1.Sheets(sheetNo).Cells(rowNo, colNo).Font.Color = 0
                        .AxSpreadsheet1.Sheets(sheetNo).Protection.Enabled = True
                    Catch ex As Exception
                    End Try
                Next

                For Each dr As DataRow In privDt.Rows
                    Try
                        Dim cellRef As String = Convert.ToString(dr("Units"))
                        Dim sheetNo As Integer = CInt(CDbl(cellRef.Substring(cellRef.IndexOf("!") + 1)))
                        Dim rowNo As Integer = CInt(CDbl(cellRef.Substring(0, cellRef.IndexOf(","))))
                        Dim colNo As Integer = CInt(CDbl(cellRef.Substring(cellRef.IndexOf(",") + 1, cellRef.IndexOf("!") - (cellRef.IndexOf(",") + 1))))
                        .AxSpreadsheet1.Sheets(sheetNo).Protection.Enabled = False
                        .AxSpreadsheet1.Sheets(sheetNo).Cells(rowNo, colNo).Font.Color = 0
                        .AxSpreadsheet1.Sheets(sheetNo).Protection.Enabled = True
                    Catch ex As Exception
                    End Try
                Next
                ' This clears the caller's tables themselves, because these fields share their
                ' objects with SendOption's arguments.
                CurrentDt.Rows.Clear()
                privDt.Rows.Clear()
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        Dim variable As String = ""
        Dim Cunits As String = ""
        Dim Pvunits As String = ""
        Dim SecondVa As String = ""
        Dim currValue As Double = 2
        Dim preValue As Double = 2
        Dim Lblstr As String = ""
        Dim prevlblstr As String = ""
        Cal_Details()
        Try
            For Each rw As DataGridViewRow In dgv_Detail.Rows
                Try
                    ' A blank or non-numeric value leaves that period's row out.
                    Dim hasCurrent As Boolean = IsNumeric(Convert.ToString(rw.Cells(1).Value).Trim)
                    Dim hasPrevious As Boolean = IsNumeric(Convert.ToString(rw.Cells(2).Value).Trim)
                    ' A changed label (cell 0 no longer equals the loaded label in cell 7) is
                    ' saved with an empty tag name; an unchanged label keeps its tag_name from
                    ' cell 8.
                    If Convert.ToString(rw.Cells(7).Value).ToString.Trim <> Convert.ToString(rw.Cells(0).Value).ToString.Trim Then
                        variable = Convert.ToString(rw.Cells(0).Value).ToString.Trim
                        SecondVa = ""
                    Else
                        variable = Convert.ToString(rw.Cells(7).Value).ToString.Trim
                        SecondVa = CStr(rw.Cells(8).Value)
                    End If

                    ' An edited value (cell 1 differs from its loaded text in cell 4) is saved
                    ' with empty units, which drops its cell reference. An unchanged value keeps
                    ' the reference from cell 3, and Get_Unit recolors that cell. The test
                    ' compares text, so retyping 12 as 12.0 counts as an edit.
                    If Convert.ToString(rw.Cells(1).Value).ToString.Trim <> Convert.ToString(rw.Cells(4).Value).ToString.Trim AndAlso hasCurrent Then
                        currValue = CDbl(Convert.ToString(rw.Cells(1).Value).ToString.Trim)
                        Cunits = ""
                    ElseIf hasCurrent Then
                        currValue = CDbl(Convert.ToString(rw.Cells(4).Value).ToString.Trim)
                        Cunits = CStr(rw.Cells(3).Value)
                        Call Get_Unit(CStr(rw.Cells(3).Value))
                    End If
                    Lblstr = Convert.ToString(rw.Cells(9).Value).ToString
                    prevlblstr = Convert.ToString(rw.Cells(10).Value).ToString
                    ' A row without a numeric current value adds nothing to CurrentDt.
                    If hasCurrent Then CurrentDt.Rows.Add(New Object() {0, lnkId, currValue, Cunits, variable, SecondVa, Lblstr})

                    ' The previous value follows the same rule, using cells 2, 6 and 5.
                    If Convert.ToString(rw.Cells(2).Value).ToString.Trim <> Convert.ToString(rw.Cells(6).Value).ToString.Trim AndAlso hasPrevious Then
                        preValue = CDbl(Convert.ToString(rw.Cells(2).Value).ToString.Trim)
                        Pvunits = ""
                    ElseIf hasPrevious Then
                        preValue = CDbl(Convert.ToString(rw.Cells(6).Value).ToString.Trim)
                        Pvunits = CStr(rw.Cells(5).Value)
                        Call Get_Unit(CStr(rw.Cells(5).Value))
                    End If
                    ' Errors are caught per row, so a current row already added stays even if the
                    ' previous part then fails.
                    If hasPrevious Then privDt.Rows.Add(New Object() {0, lnkId, preValue, Pvunits, variable, SecondVa, prevlblstr})
                Catch ex As Exception
                End Try
            Next

            ' The refilled tables go back to frm_TagNotes under both pairs of property names, and
            ' NeedsUpdate is raised.
            With frm_TagNotes
                .NeedsUpdate = True
                .PrevDataTable = privDt
                .CurDataTable = CurrentDt
                .Prevdt = privDt
                .TagTable = CurrentDt
                ' Each of PrevDtDel and DtDel gets a LinkId row only if that link id is not
                ' already there, so repeated saves leave one marker in each.
                If .PrevDtDel.Select("LinkId = " & lnkId).Length = 0 Then
                    .PrevDtDel.Rows.Add(New Object() {lnkId, ""})
                End If
                If .DtDel.Select("LinkId = " & lnkId).Length = 0 Then
                    .DtDel.Rows.Add(New Object() {lnkId, ""})
                End If
            End With
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Parses a row,col!sheet reference the same way as Cal_Details and sets that cell's font color
    ''' to 255, marking values saved unchanged from their cell. An empty or unparsable reference is
    ''' dropped by the catch.
    ''' </summary>
    Private Sub Get_Unit(ByVal cellRef As String)
        Try
            With frm_TagNotes
                Dim sheetNo As Integer = CInt(CDbl(cellRef.Substring(cellRef.IndexOf("!") + 1)))
                Dim rowNo As Integer = CInt(CDbl(cellRef.Substring(0, cellRef.IndexOf(","))))
                Dim colNo As Integer = CInt(CDbl(cellRef.Substring(cellRef.IndexOf(",") + 1, cellRef.IndexOf("!") - (cellRef.IndexOf(",") + 1))))
                .AxSpreadsheet1.Sheets(sheetNo).Protection.Enabled = False
                .AxSpreadsheet1.Sheets(sheetNo).Cells(rowNo, colNo).Font.Color = 255
                .AxSpreadsheet1.Sheets(sheetNo).Protection.Enabled = True
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The form is disposed as it closes, so a closed instance cannot be shown again.
    ''' </summary>
    Private Sub Frm_ShowDetails_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(True)

    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes without saving, and the tables stay as SendOption received them.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Does the same save as btn_Save_Click, except that each row's notes are built from the grid
    ''' values instead of the FootNote cells. It also calls SetModifiedFont with 1 and then 2 on the
    ''' current calendar node of frm_TagNotes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim variable As String = ""
        Dim Cunits As String = ""
        Dim Pvunits As String = ""
        Dim SecondVa As String = ""
        Dim currValue As Double = 2
        Dim preValue As Double = 2
        Dim Lblstr As String = ""
        Dim prevlblstr As String = ""
        Cal_Details()
        Try
            For Each rw As DataGridViewRow In dgv_Detail.Rows
                Try
                    ' A blank or non-numeric value leaves that period's row out.
                    Dim hasCurrent As Boolean = IsNumeric(Convert.ToString(rw.Cells(1).Value).Trim)
                    Dim hasPrevious As Boolean = IsNumeric(Convert.ToString(rw.Cells(2).Value).Trim)
                    If Convert.ToString(rw.Cells(7).Value).ToString.Trim <> Convert.ToString(rw.Cells(0).Value).ToString.Trim Then
                        variable = Convert.ToString(rw.Cells(0).Value).ToString.Trim
                        SecondVa = ""
                    Else
                        variable = Convert.ToString(rw.Cells(7).Value).ToString.Trim
                        SecondVa = CStr(rw.Cells(8).Value)
                    End If

                    If Convert.ToString(rw.Cells(1).Value).ToString.Trim <> Convert.ToString(rw.Cells(4).Value).ToString.Trim AndAlso hasCurrent Then
                        currValue = CDbl(Convert.ToString(rw.Cells(1).Value).ToString.Trim)
                        Cunits = ""
                    ElseIf hasCurrent Then
                        currValue = CDbl(Convert.ToString(rw.Cells(4).Value).ToString.Trim)
                        Cunits = CStr(rw.Cells(3).Value)
                        Call Get_Unit(CStr(rw.Cells(3).Value))
                    End If

                    Dim curNotes As String = ""
                    Dim prevNotes As String = ""
                    ' This inner scan repeats for every outer row, so all rows added in one save
                    ' carry the same two lists.
                    For Each dr As DataGridViewRow In dgv_Detail.Rows
                        If dr.Index <> dgv_Detail.Rows.Count - 1 Then
                            ' Every row but the last is read here. An empty or non-numeric current
                            ' or previous value is left out of its list. With rows Cash
                            ' 100 and Bank 50 the lists read "Cash=100,Bank=50".
                            If IsNumeric(CStr(dr.Cells(1).Value)) Then
                                If curNotes <> "" Then curNotes = curNotes & ","
                                curNotes = curNotes & CStr(dr.Cells(0).Value) & "=" & CStr(CDbl(CStr(dr.Cells(1).Value)))
                            End If
                            If IsNumeric(CStr(dr.Cells(2).Value)) Then
                                If prevNotes <> "" Then prevNotes = prevNotes & ","
                                prevNotes = prevNotes & CStr(dr.Cells(0).Value) & "=" & CStr(CDbl(CStr(dr.Cells(2).Value)))
                            End If
                        End If
                    Next
                    Lblstr = curNotes
                    prevlblstr = prevNotes
                    If hasCurrent Then CurrentDt.Rows.Add(New Object() {0, lnkId, currValue, Cunits, variable, SecondVa, Lblstr})

                    If Convert.ToString(rw.Cells(2).Value).ToString.Trim <> Convert.ToString(rw.Cells(6).Value).ToString.Trim AndAlso hasPrevious Then
                        preValue = CDbl(Convert.ToString(rw.Cells(2).Value).ToString.Trim)
                        Pvunits = ""
                    ElseIf hasPrevious Then
                        preValue = CDbl(Convert.ToString(rw.Cells(6).Value).ToString.Trim)
                        Pvunits = CStr(rw.Cells(5).Value)
                        Call Get_Unit(CStr(rw.Cells(5).Value))
                    End If
                    If hasPrevious Then privDt.Rows.Add(New Object() {0, lnkId, preValue, Pvunits, variable, SecondVa, prevlblstr})
                Catch ex As Exception
                End Try
            Next

            With frm_TagNotes
                .NeedsUpdate = True
                .PrevDataTable = privDt
                .CurDataTable = CurrentDt
                .Prevdt = privDt
                .TagTable = CurrentDt
                .SetModifiedFont(.CalendarTree.CurrentNode, 1)
                .SetModifiedFont(.CalendarTree.CurrentNode, 2)
                If .PrevDtDel.Select("LinkId = " & lnkId).Length = 0 Then
                    .PrevDtDel.Rows.Add(New Object() {lnkId, ""})
                End If
                If .DtDel.Select("LinkId = " & lnkId).Length = 0 Then
                    .DtDel.Rows.Add(New Object() {lnkId, ""})
                End If
            End With
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closes without saving, the same as Escape.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
