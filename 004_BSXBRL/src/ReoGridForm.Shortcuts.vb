' Routes keyboard shortcuts on the grid form to record actions, cell editors and display toggles.
' HandleKeyDown tests modifier and key combinations in a fixed order, so the first matching branch
' wins and narrower combinations must sit above broader ones. Several branches first call
' FillCellRange for the row below the selection and stop depending on the lock flag. They then
' read the selected cell's ElementNode, through ResolveElementNode when _viewMode is 1 or from the
' cell's nested Data otherwise. AppSettings.ImportFormat, SelectedKeys, ReferenceCells and
' FormRegistry are shared with the rest of the class and with modal dialogs, and values are read
' back from them after each dialog closes.
Imports System.IO
Imports unvell.ReoGrid
Imports WebControlCS
Imports App

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Shortcut Functions
    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Any exception raised by a shortcut branch that has no handler of its own ends up in the
        ' final Catch and is shown as a message box, so a failing shortcut never leaves the
        ' KeyDown handler.
        Try
            ' VB's And on Booleans does not short-circuit, but every operand here is a plain
            ' property read. Comparisons bind tighter than And, so each test reads as modifiers
            ' plus an exact key code.
            If e.Control And e.Shift And e.KeyCode = Keys.D Then
                ' The record is submitted only after the user confirms with Yes. Any other answer
                ' leaves the grid untouched.
                If MessageBox.Show(mod_PubFun.getMsg(512205), clsDeclaration.msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) _
                       = System.Windows.Forms.DialogResult.Yes Then
                    SubmitCurrentRecord()
                End If

            ElseIf e.Alt And e.Shift And e.KeyCode = Keys.I Then
                If MessageBox.Show(mod_PubFun.getMsg(512332), clsDeclaration.msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) _
                        = System.Windows.Forms.DialogResult.Yes Then
                    SaveRecordChanges()
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                ExportGrid()

            ElseIf e.Control And e.Alt = True And e.KeyCode = Keys.V Then
                SyncAllCells()
            ElseIf e.Control And e.KeyCode = Keys.V Then
                ApplyLayout()

            Else
                ' The branches below handle the remaining keys. H and R are tested without any
                ' modifier, so they fire whenever nothing above matched.
                If e.Control And e.KeyCode = Keys.S Then
                    Dim valtype As String = ""

                    ' The text-block editor works on exactly one cell. A multi-cell selection ends
                    ' the shortcut at once.
                    If Not ReoGridControl1.CurrentWorksheet.SelectionRange.IsSingleCell Then Exit Sub
                    Dim lockrow As Boolean = True
                    Dim m_elid As String = General_ElementId(Convert.ToString(ReoGridControl1.CurrentWorksheet.Cells(ReoGridControl1.CurrentWorksheet.SelectionRange.Row,
                                                                            ReoGridControl1.CurrentWorksheet.SelectionRange.Col).Tag))
                    ' FillCellRange gets the row below the selection and the sheet's column count.
                    ' The shortcut stops only when lockrow is still True and the resolved element
                    ' id is empty.
                    FillCellRange(ReoGridControl1.CurrentWorksheet.SelectionRange.Row + 1, ReoGridControl1.CurrentWorksheet.ColumnCount, lockrow, m_elid)
                    If lockrow = True And m_elid = "" Then Exit Sub
                    Dim xx As String = ""
                    Dim m_in As unvell.ReoGrid.Cell
                    m_in = ReoGridControl1.CurrentWorksheet.Cells(ReoGridControl1.CurrentWorksheet.SelectionRange.Row,
                                                    ReoGridControl1.CurrentWorksheet.SelectionRange.Col)

                    ' In view mode 1 the node comes from ResolveElementNode. Otherwise the cell's
                    ' Data must be a nested collection whose first item holds the ElementNode at
                    ' index 0, or the cast throws and the outer Catch reports it.
                    If _viewMode = 1 Then
                        valtype = ResolveElementNode(m_in).DataType
                        xx = ResolveElementNode(m_in).ElementName
                    Else
                        valtype = CType(m_in.Data(0)(0), ElementNode).DataType
                        xx = CType(m_in.Data(0)(0), ElementNode).ElementName
                    End If
                    ' The match is case-insensitive and uses Contains, so any data type whose name
                    ' includes either marker opens an editor.
                    If LCase(valtype).Contains("htmlnoteitemtype") Or LCase(valtype).Contains("htmlblockitemtype") Then
                        Try
                            ' The web status uses one of the notes forms; every other status uses
                            ' Frm_txtblock below. In the web path the form chosen depends on
                            ' whether a Local folder exists under the application's startup path.
                            If AppSettings.StatusText = clsCode.Web Then
                                If Directory.Exists(Application.StartupPath & "\Local") Then
                                    ' Failures while building or showing the notes form are
                                    ' swallowed. Execution still moves on to the IsConnected step,
                                    ' which may write to the cell.
                                    Try
                                        FormRegistry.NotesControlDevForm = New frm_NotesControlDev
                                        FormRegistry.NotesControlDevForm.StartPosition = FormStartPosition.CenterScreen
                                        FormRegistry.NotesControlDevForm.WindowState = FormWindowState.Normal
                                        FormRegistry.NotesControlDevForm.TopMost = True
                                        FormRegistry.NotesControlDevForm.Text = xx
                                        ' The form receives the cell's Body as a string together
                                        ' with the data type, and it is shown modally, so the code
                                        ' below runs only after it closes.
                                        FormRegistry.NotesControlDevForm.SendOption(Convert.ToString(m_in.Body), valtype)
                                        Dim res As Windows.Forms.DialogResult = FormRegistry.NotesControlDevForm.ShowDialog()
                                    Catch ex As Exception
                                    End Try
                                Else

                                    Try
                                        FormRegistry.NotesControlForm = New frm_NotesControl
                                        FormRegistry.NotesControlForm.StartPosition = FormStartPosition.CenterScreen
                                        FormRegistry.NotesControlForm.TopMost = True
                                        FormRegistry.NotesControlForm.Text = xx
                                        FormRegistry.NotesControlForm.SendOption(Convert.ToString(m_in.Body), valtype)
                                        Dim res As Windows.Forms.DialogResult = FormRegistry.NotesControlForm.ShowDialog()

                                    Catch ex As Exception
                                    End Try
                                End If

                                ' When connected, the cell's new Data is built from
                                ' AppSettings.Version after the dialog. The text passes through
                                ' generatehtmlforxbrlUnFormated and RemoveTags, and each
                                ' txtblk_sound_tag1 marker is replaced by the opening of an img
                                ' tag.
                                If AppSettings.IsConnected Then
                                    Dim prvtxt As String = AppSettings.Version
                                    prvtxt = UtilHelper.generatehtmlforxbrlUnFormated(prvtxt)
                                    prvtxt = UtilHelper.RemoveTags(prvtxt)
                                    prvtxt = Trim(prvtxt.Replace("txtblk_sound_tag1", "<img "))
                                    ' Text containing the middle dot has every dot turned into
                                    ' <nbsp/> and is trimmed. Then one trailing character is cut,
                                    ' and a second one if the dot is still present. Text
                                    ' containing a bullet only has bullets replaced. Any other
                                    ' text is stored as it is.
                                    If prvtxt.Contains("·") Then
                                        prvtxt = Trim(prvtxt.Replace("·", "<nbsp/>"))
                                        prvtxt = Trim(prvtxt.Replace("·", "<nbsp/>"))
                                        prvtxt = prvtxt.Substring(0, prvtxt.Length - 1)
                                        If prvtxt.Contains("·") Then
                                            prvtxt = prvtxt.Substring(0, prvtxt.Length - 1)
                                        End If
                                        m_in.Data = prvtxt
                                    ElseIf prvtxt.Contains("•") Then
                                        prvtxt = Trim(prvtxt.Replace("•", "<nbsp/>"))
                                        m_in.Data = prvtxt
                                    Else
                                        m_in.Data = prvtxt
                                    End If
                                End If
                            Else
                                ' The non-web path loads the cell's Body into Frm_txtblock. The
                                ' cell's Data is overwritten only when the form reports that the
                                ' text block was saved, so cancelling keeps the old value.
                                FormRegistry.TextBlockForm = New Frm_txtblock
                                FormRegistry.TextBlockForm.gettxt(Convert.ToString(m_in.Body))

                                Dim res As Windows.Forms.DialogResult = FormRegistry.TextBlockForm.ShowDialog()

                                If FormRegistry.TextBlockForm.TxtBlockSaved() Then m_in.Data = FormRegistry.TextBlockForm.htmltext()
                            End If
                        Catch Ex As Exception
                            MessageBox.Show(Ex.Message)
                        End Try
                    End If
                ElseIf e.Control And e.KeyCode = Keys.Q And (ReoGridControl1.CurrentWorksheet.SelectionRange.Row < 5) = True Then
                    Try
                        Dim lockrw As Boolean = True
                        Dim m_elid As String = General_ElementId(Convert.ToString(ReoGridControl1.CurrentWorksheet.Cells(
                                                ReoGridControl1.CurrentWorksheet.SelectionRange.Row, ReoGridControl1.CurrentWorksheet.SelectionRange.Col).Tag))
                        FillCellRange(ReoGridControl1.CurrentWorksheet.SelectionRange.Row + 1,
                                               ReoGridControl1.CurrentWorksheet.ColumnCount, lockrw, m_elid)
                        If lockrw = True And m_elid = "" Then
                            Exit Sub
                        End If

                        Dim year As Integer = 0
                        ' The year comes from the first setting when cmb_Year shows gv_strCY1 or
                        ' is hidden, from the second when it shows gv_strCY2, and from the third
                        ' otherwise. CInt throws on non-numeric text, which the Catch below
                        ' reports.
                        If Me.cmb_Year.Text = gv_strCY1 Or Me.cmb_Year.Visible = False Then
                            year = CInt(AppSettings.DefaultDateFormat)
                        ElseIf Me.cmb_Year.Text = gv_strCY2 Then
                            year = CInt(AppSettings.DefaultNumberFormat)
                        Else
                            year = CInt(AppSettings.DefaultCurrencyFormat)
                        End If

                        'Execute only if it is for footnote
                        If FormRegistry.AddTrailFootNoteForm IsNot Nothing Then FormRegistry.AddTrailFootNoteForm.Dispose()
                        ' Any earlier footnote form is disposed first, so each Ctrl+Q starts with
                        ' a fresh dialog.
                        FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote()
                        Dim ElId As String = ""
                        ElId = BuildSelectionText(ReoGridControl1.CurrentWorksheet.Ranges(ReoGridControl1.CurrentWorksheet.SelectionRange))
                        ' In VB a String compared with Nothing is also equal when empty, so both
                        ' tests stop on an empty selection text.
                        If ElId = Nothing OrElse Trim(ElId) = "" Then
                            Exit Sub
                        End If

                        Dim trailId As String = ""

                        ' AppSettings.ImportFormat acts as the exchange slot with the footnote
                        ' dialog. It is cleared, then filled from the first Data entry of the
                        ' selection's first cell that lacks XBRLTrailFootNodeReferences. This
                        ' happens only when the ArrayList holds more than one entry.
                        If _viewMode = 1 Then
                            AppSettings.ImportFormat = ""
                            Dim ds As unvell.ReoGrid.Cell = ReoGridControl1.CurrentWorksheet.Ranges(ReoGridControl1.CurrentWorksheet.SelectionRange.ToAddress()).Cells.ToList()(0)
                            If CType(ds.Data, ArrayList).Count > 1 Then
                                For x As Integer = 0 To CType(ds.Data, ArrayList).Count - 1
                                    If Not CStr(ds.Data(x)).Contains("XBRLTrailFootNodeReferences") Then
                                        AppSettings.ImportFormat = CStr(ds.Data(x))
                                        Exit For
                                    End If
                                Next
                            End If
                            If Not AppSettings.ImportFormat = "" Then
                                ' trailId is the text between the first and second colon. For
                                ' example "k:7:x" gives "7". An entry without a colon throws
                                ' IndexOutOfRange, and the Catch below reports it.
                                trailId = AppSettings.ImportFormat.Split(New String() {":"}, StringSplitOptions.None)(1)
                            End If
                            FormRegistry.AddTrailFootNoteForm.SendOption(ElId, year, getMsg(13180), trailId, 0)
                            Dim result As Windows.Forms.DialogResult = FormRegistry.AddTrailFootNoteForm.ShowDialog()

                            ' ImportFormat is read again after the dialog closes. A non-empty
                            ' value replaces the old entry. For example, Data
                            ' ["XBRLTrailFootNodeReferences…", "k:7"] with ImportFormat "k:9"
                            ' becomes ["XBRLTrailFootNodeReferences…", "k:9"], with the new entry
                            ' always appended at the end.
                            If Not AppSettings.ImportFormat = "" Then
                                HasChanges = True

                                trailId = AppSettings.ImportFormat.Split(New String() {":"}, StringSplitOptions.None)(1)
                                Dim ind As Integer
                                For x As Integer = 0 To CType(ds.Data, ArrayList).Count - 1
                                    If Not CStr(ds.Data(x)).Contains("XBRLTrailFootNodeReferences") Then
                                        CType(ds.Data, ArrayList).RemoveAt(x)
                                        Exit For
                                    End If
                                Next
                                ind = CType(ds.Data, ArrayList).Add(AppSettings.ImportFormat)
                            ElseIf AppSettings.ImportFormat = "" Then
                                If Not trailId = "" Then
                                    If CType(ds.Data, ArrayList).Count > 1 Then
                                        Dim parts As String()
                                        For x As Integer = 0 To CType(ds.Data, ArrayList).Count - 1
                                            If Not CStr(ds.Data(x)).Contains("XBRLTrailFootNodeReferences") Then
                                                AppSettings.ImportFormat = CStr(ds.Data(x))
                                                CType(ds.Data, ArrayList).RemoveAt(x)
                                                Exit For
                                            End If
                                        Next
                                        parts = AppSettings.ImportFormat.Split(New String() {":"}, StringSplitOptions.None)
                                        If Not SelectedKeys.Contains(parts(1)) Then
                                            Dim keyIndex As Integer = SelectedKeys.Add(parts(1))
                                        End If
                                        AppSettings.ImportFormat = ""
                                        trailId = ""
                                    End If
                                End If
                            End If
                        ElseIf DisplayMode = 0 Then
                            trailId = GetYearLabel(ElId)
                            FormRegistry.AddTrailFootNoteForm.SendOption(ElId, year, getMsg(13180), trailId, 0)
                            Dim result As Windows.Forms.DialogResult = FormRegistry.AddTrailFootNoteForm.ShowDialog()
                            LoadData()
                            trailId = GetYearValue(ElId)
                        End If
                        ' The selection's fill follows the final trailId: blank clears it,
                        ' anything else applies it. When neither mode matched, no dialog is shown
                        ' and trailId stays blank, so the fill is cleared.
                        If Trim(trailId) = "" Then
                            ClearRangeFill(ReoGridControl1.CurrentWorksheet.Ranges(ReoGridControl1.CurrentWorksheet.SelectionRange))
                        Else
                            ApplyRangeFill(ReoGridControl1.CurrentWorksheet.Ranges(ReoGridControl1.CurrentWorksheet.SelectionRange))
                        End If
                    Catch Ex As Exception
                        MessageBox.Show("Save Record -> Save Record Failed DataGrid ENtType" & Ex.Message)
                    End Try
                ElseIf e.Alt And e.KeyCode = Keys.Back Then
                    ' Alt+Backspace acts only while the grid has focus. It clears just the Data of
                    ' a cell whose type is exactly htmlnoteitemtype; block items are left alone.
                    If ReoGridControl1.Focused Then
                        Try
                            Dim m_in As unvell.ReoGrid.Cell
                            m_in = ReoGridControl1.CurrentWorksheet.Cells(ReoGridControl1.CurrentWorksheet.SelectionRange.Row,
                                                        ReoGridControl1.CurrentWorksheet.SelectionRange.Col)

                            Dim enm_temp As ElementNode
                            If _viewMode = 1 Then
                                enm_temp = ResolveElementNode(m_in)
                            Else
                                enm_temp = CType(m_in.Data(0)(0), ElementNode)
                            End If

                            ' A Nothing node is possible in view mode 1 and skips the clear
                            ' instead of throwing.
                            If Not enm_temp Is Nothing Then
                                If LCase(enm_temp.DataType) = "htmlnoteitemtype" Then
                                    ReoGridControl1.CurrentWorksheet.ClearRangeContent(m_in.PositionAsRange, CellElementFlag.Data)
                                End If
                            End If
                        Catch Ex As Exception
                            MessageBox.Show(Ex.Message)
                        End Try
                    End If
                ElseIf e.KeyCode = Keys.H Then
                    ' If the column is visible, it is shown and the splitter fixed. Once hidden, H
                    ' toggles GroupBox3 instead. The toggle is skipped only when PendingItems is
                    ' empty and _viewMode is 1 together.
                    If Not clsCode.CheckColumnIsHidden(SplitContainer1) Then
                        clsCode.ShowColumn(SplitContainer1)
                        clsCode.FixSplitter(SplitContainer1, True)
                    Else

                        If PendingItems.Count = 0 Then If _viewMode = 1 Then Exit Sub
                        If GroupBox3.Visible = False Then
                            GroupBox3.Visible = True
                        Else
                            GroupBox3.Visible = False
                        End If
                    End If

                ElseIf e.KeyCode = Keys.R Then
                    ' This uses the form's own SelectionRange field, not the worksheet's
                    ' selection. Keys are collected only when more than one cell matches
                    ' MatchesHighlight, so a single match adds nothing.
                    If _viewMode = 1 And Not SelectionRange Is Nothing Then
                        Dim lis As List(Of unvell.ReoGrid.Cell) = SelectionRange.Cells.Where(AddressOf MatchesHighlight).Select(Function(c) c).ToList()
                        If lis.Count > 1 Then
                            For res = 0 To lis.Count - 1
                                ' The key is the row, a newline, the quoted element name, a comma
                                ' and _reportCode. For example, row 12 with "Revenue" and report
                                ' "R1" gives 12, newline, "Revenue",R1. Duplicates are skipped.
                                Dim n As String = lis(res).Row.ToString() & vbNewLine & """" &
                                ResolveElementNode(lis(res)).ElementName & """," & _reportCode
                                If Not SelectedKeys.Contains(n) Then
                                    Dim result As Integer = SelectedKeys.Add(n)
                                End If
                            Next
                        End If
                    End If

                ElseIf e.Control And e.KeyCode = Keys.U Then
                    Dim lockrow As Boolean = True
                    ' Unlike Ctrl+S, the raw tag text is passed instead of General_ElementId's
                    ' result. While lockrow stays True the key is marked handled and processing
                    ' stops.
                    FillCellRange(ReoGridControl1.CurrentWorksheet.SelectionRange.Row + 1, ReoGridControl1.CurrentWorksheet.ColumnCount, lockrow,
                                  Convert.ToString(ReoGridControl1.CurrentWorksheet.Cells(ReoGridControl1.CurrentWorksheet.SelectionRange.Row,
                                                                                            ReoGridControl1.CurrentWorksheet.SelectionRange.Col).Tag))
                    If lockrow Then
                        e.Handled = True
                        Exit Sub
                    End If
                    ' When the year filter is active, a message is shown and the key marked
                    ' handled. Processing then continues with the reload below.
                    If IsYearFilterActive() Then
                        MessageBox.Show(getMsg(499012), getMsg(99458))
                        e.Handled = True
                    End If
                    LoadGridData()
                    ' Only non-empty selected cells are compared by address with ReferenceCells.
                    ' Any read-only match marks the key handled. Exit For leaves only the inner
                    ' loop, so the outer scan continues.
                    Dim yy As List(Of unvell.ReoGrid.Cell) = ReoGridControl1.CurrentWorksheet.Ranges(ReoGridControl1.CurrentWorksheet.SelectionRange).Cells.Where(Function(c) CStr(c.Data) <> "").Select(Function(c) c).ToList()
                    If yy.Count > 0 Then
                        For i As Integer = 0 To yy.Count - 1
                            For j As Integer = 0 To ReferenceCells.Count - 1
                                If yy(i).Address = ReferenceCells(j).Address Then
                                    If ReferenceCells(j).IsReadOnly Then
                                        e.Handled = True
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    End If
                ElseIf e.Control And e.KeyCode = Keys.E Then
                    ' Ctrl+E runs the same read-only check as Ctrl+U but without the lock or
                    ' year-filter guards.
                    LoadGridData()
                    Dim cin As List(Of unvell.ReoGrid.Cell) = ReoGridControl1.CurrentWorksheet.Ranges(ReoGridControl1.CurrentWorksheet.SelectionRange).Cells.Where(Function(c) CStr(c.Data) <> "").Select(Function(c) c).ToList()
                    If cin.Count > 0 Then
                        For i As Integer = 0 To cin.Count - 1
                            For j As Integer = 0 To ReferenceCells.Count - 1
                                If cin(i).Address = ReferenceCells(j).Address Then
                                    If ReferenceCells(j).IsReadOnly Then
                                        e.Handled = True
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If


            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns False when GroupBox1 is hidden, through the Boolean default set first. When it is
    ''' visible, an index below 1 means nothing or only the first item is chosen; ComboBox2 then
    ''' gets focus and the result is False. Otherwise the result is True.
    ''' </summary>
    Private Function IsYearFilterActive() As Boolean
        IsYearFilterActive = Nothing
        If GroupBox1.Visible Then
            If ComboBox2.SelectedIndex < 1 Then
                Dim success As Boolean = ComboBox2.Focus()
                IsYearFilterActive = False
            Else
                IsYearFilterActive = True
            End If
        End If
    End Function
End Class
