' Handles the tagging form's cell reads, keyboard shortcuts, load and close steps, and builds the
' taxonomy tree grid from the TOC_ELEMENTS table of mdl_ds. Form load fetches data and fills
' cmb_Name, whose three parallel lists give each entry a name, a taxonomy id and an element id,
' then starts a background worker. Tree fills rebuild LabelPathIndex and CodePathIndex and keep
' _isFillingTree set while nodes are added. Ctrl+C in the tree finds the node tagged for the
' selected cell through REPORTING_ELEMENTS rows, and Ctrl+V in the spreadsheet opens a node
' selection dialog. Most steps swallow exceptions, so failures end quietly.
Imports System.IO
Imports System.Text
Imports AdvancedDataGridView

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Splits the address in e into a column index, row count and row index, then reads the raw
    ''' Value of the cell at (RowCnt, Rownum) on the worksheet that owns the addressed cell, passing
    ''' it through RoundValue; any exception on the way returns "N/A".
    ''' </summary>
    Private Function ReadCellValue(ByVal e As String) As Object
        Try
            Dim ColIndx As Integer = GetColumnIndex(e)
            Dim RowCnt As Integer = GetRowCount(e)
            Dim Rownum As Integer = GetRowIndex(e)
            ' The loop leaves only when ColIndx equals the active worksheet's row count, and an
            ' exception inside it returns "N/A" without reaching the read.
            Try
                While True
                    If ColIndx > Spreadsheet.ActiveWorksheet.Rows.Count Then
                        Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx)).CopyFrom(Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx + 10)))
                    ElseIf ColIndx < Spreadsheet.ActiveWorksheet.Rows.Count Then
                        Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx)).CopyFrom(Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx - 10)))
                    Else
                        Exit While
                    End If
                End While
            Catch ex As Exception
                Return "N/A"
            End Try
            Return RoundValue(CStr(Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx)).Worksheet.Cells(RowCnt, Rownum).Value), "")
        Catch ex As Exception
            Return "N/A"
        End Try
    End Function

    ''' <summary>
    ''' Works like ReadCellValue but reads the cell's DisplayText, the formatted text, instead of
    ''' its Value.
    ''' </summary>
    Private Function ReadCellValueFormatted(ByVal e As String) As Object
        Try
            Dim ColIndx As Integer = GetColumnIndex(e)
            Dim RowCnt As Integer = GetRowCount(e)
            Dim Rownum As Integer = GetRowIndex(e)
            Try
                While True
                    If ColIndx > Spreadsheet.ActiveWorksheet.Rows.Count Then
                        Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx)).CopyFrom(Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx + 10)))
                    ElseIf ColIndx < Spreadsheet.ActiveWorksheet.Rows.Count Then
                        Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx)).CopyFrom(Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx - 10)))
                    Else
                        Exit While
                    End If
                End While
            Catch ex As Exception
                Return "N/A"
            End Try
            Return RoundValue(Spreadsheet.ActiveWorksheet.Cells(CStr(ColIndx)).Worksheet.Cells(RowCnt, Rownum).DisplayText.Replace("", "").Replace("", "").Replace("", ""), "")
        Catch ex As Exception
            Return "N/A"
        End Try
    End Function

    ''' <summary>
    ''' Runs on Ctrl+C in the tree: it finds the concept tagged for the selected cell and selects
    ''' that node. It resets _pendingItems first.
    ''' </summary>
    Private Sub TagSelectedNodes()
        Dim conceptId As String = ""
        _pendingItems = New ArrayList
        Try
            Dim cellAddress As String = BuildCellAddress(Spreadsheet.SelectedCell)
            ' nextAddress is the cell address with the _cellRefSeed-based text removed, giving a
            ' second address to look up when the exact cell has no row.
            Dim nextAddress As String = cellAddress.Replace(_cellRefSeed.ToString() & "", "")
            Dim dtReporting As DataTable = mdl_ds.Tables(REPORTING_ELEMENTS)
            ' Filters are built from the address and the element id held in ItemData1 at the
            ' combo's selected index, so a combo selection must exist or the lookup throws and the
            ' swallowed exception ends the method.
            If dtReporting.Select("" & cellAddress & "" & nextAddress & "" & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & "").Length > 0 Then
                Dim dtCurrent As DataTable = mdl_ds.Tables(REPORTING_ELEMENTS)
                Dim drCurrent() As DataRow = dtCurrent.Select("" & cellAddress & "" & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & "")
                For Each dr As DataRow In drCurrent
                    conceptId = CStr(dr(COL_TAXONOMY_ID)).Trim()
                    SelectNodeByPath(CStr(LabelPathIndex(conceptId)), "", False, False)
                    ' The first matching row for the exact cell wins, and the jump skips the
                    ' nextAddress lookup entirely.
                    GoTo NodeSelected
                Next
                ' Only reached when the exact cell had no rows; the first row for nextAddress is
                ' used.
                Dim dtNext As DataTable = mdl_ds.Tables(REPORTING_ELEMENTS)
                Dim drNext() As DataRow = dtNext.Select("" & nextAddress & "" & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & "")
                For Each dr As DataRow In drNext
                    conceptId = CStr(dr(COL_TAXONOMY_ID)).Trim()
                    SelectNodeByPath(CStr(LabelPathIndex(conceptId)), "", False, False)
                    Exit For
                Next
NodeSelected:
                tgv_Taxonomy.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Collects every non-blank concept id tagged for the current tree node and the selected combo
    ''' item into a fresh _pendingItems list, calling ShiftSpreadsheetRange for each in row order.
    ''' </summary>
    Private Sub RemoveTagsFromSelection()
        Dim conceptId As String = ""
        _pendingItems = New ArrayList
        Dim dtReporting As DataTable = mdl_ds.Tables(REPORTING_ELEMENTS)
        ' CurrentNode.Tag(0) is the element id stored by the tree fill methods, so this needs a
        ' current node with an ArrayList Tag.
        If dtReporting.Select("" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "" & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & "").Length > 0 Then
            Dim dtTagged As DataTable = mdl_ds.Tables(REPORTING_ELEMENTS)
            Dim drList() As DataRow = dtTagged.Select("" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "" & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & "")
            For Each dr As DataRow In drList
                conceptId = CStr(dr("")).Trim()
                If conceptId <> "" Then
                    _pendingItems.Add(conceptId)
                    ShiftSpreadsheetRange(conceptId)
                End If
            Next
            Spreadsheet.Focus()
        End If
    End Sub

    ''' <summary>
    ''' On any node expansion, resets each queued node in _nodeList and then empties the list, so
    ''' each queued node is reset once.
    ''' </summary>
    Private Sub ProcessPendingNodes(ByVal sender As Object, ByVal e As EventArgs) Handles tgv_Taxonomy.NodeExpanding
        If _nodeList.Count > 0 Then
            For i As Integer = 0 To _nodeList.Count - 1
                RefreshNodeState(_nodeList(i))
            Next
        End If
        _nodeList.Clear()
    End Sub

    ''' <summary>
    ''' Always restores a white background; a Tag that cannot be compared with True raises an
    ''' exception that is swallowed, so only the background reset applies to it.
    ''' </summary>
    Private Sub RefreshNodeState(ByVal node As AdvancedDataGridView.TreeGridNode)
        node.DefaultCellStyle.BackColor = Color.White
        Try
            If node.Tag = True Then
                node.Tag = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the X coordinate in _columnIndex and the Y coordinate in _levelCount, the same pair
    ''' the mouse down handler records.
    ''' </summary>
    Private Sub TrackMouseLocation(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        _columnIndex = e.X
        _levelCount = e.Y
    End Sub

    Private Sub TrackMouseDownLocation(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgv_Taxonomy.MouseDown
        _columnIndex = e.X
        _levelCount = e.Y
    End Sub

    ''' <summary>
    ''' Sets _isFootNoteChecked and aborts the worker thread before saving; if the thread is already
    ''' Nothing the exception is ignored and the save still runs.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            _isFootNoteChecked = True
            _workerThread.Abort()
            _workerThread = Nothing
        Catch ex As Exception
        End Try

        Try
            ' Persists the combo's selected index as a single line, overwriting the file each
            ' close.
            Dim objWriter As New StreamWriter(Application.StartupPath & "NamesForTables.txt")
            objWriter.WriteLine(cmb_Name.SelectedIndex)
            objWriter.Dispose()
        Catch ex As Exception
        End Try
        Dispose(True)
    End Sub

    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' And does not short-circuit, so all three conditions are evaluated; Ctrl+C only acts
        ' while the tree has focus.
        If e.Control And e.KeyCode = Keys.C And tgv_Taxonomy.Focused = True Then
            TagSelectedNodes()
        ElseIf e.Control And e.KeyCode = Keys.V And Spreadsheet.Focused Then
            Dim frm As New Frm_NewSelectNodeNew
            frm.SendOption(mdl_ds, CStr(Spreadsheet.SelectedCell.Value), dt_taxonomy)
            ' The dialog is modal, so the IsAutoSave check below sees the settings as the dialog
            ' left them.
            Dim i As DialogResult = frm.ShowDialog()
            ' When the dialog set IsAutoSave, the flag is cleared first, the node for TemplateName
            ' is selected through LabelPathIndex, and TemplateName and OutputFile are emptied so
            ' the next paste starts clean.
            If App.AppSettings.IsAutoSave Then
                App.AppSettings.IsAutoSave = False
                Dim strnwConName As String = CStr(LabelPathIndex(App.AppSettings.TemplateName))
                Try
                    SelectNodeByPath(strnwConName, App.AppSettings.TemplateName, False, False)
                Catch ex As Exception
                End Try
                App.AppSettings.TemplateName = ""
                App.AppSettings.OutputFile = ""
            End If
        End If
    End Sub

    Private Sub RebuildTree()
        RefreshTaggingRows()
    End Sub

    ''' <summary>
    ''' Refills the three combo lists together from REPORTING_ELEMENTS rows whose DisplayIdentifier
    ''' contains SaveSheet, keeping the same index in Items, ItemData and ItemData1 for one row.
    ''' </summary>
    Private Sub LoadComboData()
        Try
            cmb_Name.Items.Clear()
            cmb_Name.ItemData.Clear()
            cmb_Name.ItemData1.Clear()
            Dim DrList() As DataRow = mdl_ds.Tables(REPORTING_ELEMENTS).Select("DisplayIdentifier Like '%SaveSheet%'")

            For Each dr As DataRow In DrList
                cmb_Name.Items.Add(CStr(dr(COL_NAME)))
                cmb_Name.ItemData.Add(CStr(dr(COL_TAXONOMY_ID)))
                cmb_Name.ItemData1.Add(CStr(dr(COL_ELEMENT_ID)))
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: data and tables must exist before the combo is filled, and the first entry is
    ''' selected so later ItemData1(SelectedIndex) lookups have a valid index.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            Console.WriteLine("Running Customer Tag Form")
            GetData()
            InitializeTables()
            LoadComboData()
            If cmb_Name.Items.Count > 0 Then
                cmb_Name.SelectedIndex = 0
            End If
            bkw_FillTree.RunWorkerAsync()
            Spreadsheet.Enabled = True
            EditFootNoteToolStripMenuItem.Visible = True
            bkw_FillTree.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree: each TOC row becomes a top-level node whose Tag list starts with
    ''' its element id, and AddTaxonomyNodes fills its children from depth 0.
    ''' </summary>
    Private Sub BuildTaxonomyNodes()
        Try
            InitializeTables()
            tgv_Taxonomy.Nodes.Clear()
            LabelPathIndex = New Hashtable
            CodePathIndex = New Hashtable
            _isFillingTree = True
            ' A row that throws is skipped by the inner handler, so one bad row does not stop the
            ' others.
            Dim Fldrows() As DataRow = mdl_ds.Tables(TOC_ELEMENTS).Select("")
            For Each Fldrow As DataRow In Fldrows
                Try
                    _messageBuilder = New StringBuilder
                    Dim n As TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                    Dim ptnode As TreeGridNode = n
                    Dim fr As TreeNode = New TreeNode()
                    ptnode.Tag = New ArrayList
                    ptnode.Tag.Add(Fldrow(COL_ELEMENT_ID))
                    ptnode.DefaultCellStyle.ForeColor = Color.Black
                    Try
                        ptnode.Cells(1).Value = Fldrow("")
                    Catch ex As Exception
                    End Try
                    ptnode.ImageIndex = 0
                    ' Hashtable.Add throws on a duplicate key, so the element id is mapped to
                    ' _footNoteText only when it is absent.
                    If CodePathIndex(CStr(ptnode.Tag(0))) Is Nothing Then
                        CodePathIndex.Add(CStr(ptnode.Tag(0)), _footNoteText)
                    End If
                    SetBoldCellFont(ptnode)
                    AddTaxonomyNodes(Fldrow, ptnode, mdl_ds.Tables(TOC_ELEMENTS), "", 0)
                Catch ex As Exception
                End Try
            Next
            ' State is cleared and the filling flag dropped before the wait form closes and the
            ' tagging rows refresh through RebuildTree.
            ClearState()
            _isFillingTree = False
            Try
                App.AppSettings.WaitForm.Close()
            Catch ex As Exception
            End Try
            RebuildTree()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' For each TOC row this adds a top-level node, appends a dt_taxonomy row numbered by the
    ''' running RowSequence, and applies the row's element id, label and image to the first
    ''' top-level node, Nodes(0), before PopulateTaggingTree adds children from depth 0.
    ''' </summary>
    Public Sub FillTaxonomyTree()
        InitializeTables()
        tgv_Taxonomy.Nodes.Clear()
        LabelPathIndex = New Hashtable
        CodePathIndex = New Hashtable
        _isFillingTree = True
        Dim Fldrows() As DataRow = mdl_ds.Tables(TOC_ELEMENTS).Select("")
        For Each Fldrow As DataRow In Fldrows
            Try
                _messageBuilder = New StringBuilder
                Dim n As TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                Dim ptnode As TreeGridNode = tgv_Taxonomy.Nodes(0)
                Dim fr As TreeNode = New TreeNode()
                RowSequence += 1
                dt_taxonomy.Rows.Add(RowSequence, CInt(Fldrow(COL_ELEMENT_ID)), 0, CInt(Fldrow("")), Fldrow(""), "", "", "", "", "", "", 0, "")
                ptnode.Tag = New ArrayList
                ptnode.Tag.Add(Fldrow(COL_ELEMENT_ID))
                ' The second Tag entry is chosen from the trimmed, upper-cased field value,
                ' falling back to the raw field value.
                If CStr(Fldrow("")).Trim().ToUpper() = "" Then
                    ptnode.Tag.Add("")
                ElseIf CStr(Fldrow("")).Trim().ToUpper() = "" Then
                    ptnode.Tag.Add("")
                Else
                    ptnode.Tag.Add(Fldrow(""))
                End If
                ptnode.DefaultCellStyle.ForeColor = Color.Black
                Try
                    ptnode.Cells(1).Value = Fldrow("")
                Catch ex As Exception
                End Try
                ptnode.ImageIndex = 0
                If cmb_Name.Text = "" Then
                    PopulateTaggingTree(Fldrow, ptnode, mdl_ds.Tables(TOC_ELEMENTS), "", 0)
                ElseIf cmb_Name.Text = "" Then
                    PopulateTaggingTree(Fldrow, ptnode, mdl_ds.Tables(TOC_ELEMENTS), "", 0)
                Else
                    PopulateTaggingTree(Fldrow, ptnode, mdl_ds.Tables(TOC_ELEMENTS), "", 0)
                End If
                ' _messageBuilder is reset per row, so only messages gathered for this row are
                ' appended to the log file.
                If _messageBuilder.ToString() <> "" Then
                    Dim objWriter As New StreamWriter(Application.StartupPath & "", True)
                    objWriter.WriteLine(_messageBuilder.ToString())
                    objWriter.Flush()
                    objWriter.Dispose()
                End If
            Catch ex As Exception
            End Try
        Next
        ' This sits outside any handler, so with no TOC rows Nodes(0) raises to the caller.
        tgv_Taxonomy.Nodes(0).Expand()
        _isFillingTree = False
        ClearState()
        Try
            ' A pending TargetName is selected and expanded once, then cleared; a failure here is
            ' shown to the user instead of being swallowed.
            If App.AppSettings.TargetName <> "" Then
                Dim strnwConName As String = CStr(LabelPathIndex(App.AppSettings.TargetName))
                SelectNodeByPath(strnwConName, "", False, False)
                tgv_Taxonomy.CurrentNode.Expand()
                App.AppSettings.TargetName = ""
            End If
        Catch ex As Exception
            Dim dr As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns whether any TOC_ELEMENTS row matches the filter built from i.
    ''' </summary>
    Private Function HasChildRows(ByVal i As Integer) As Boolean
        If mdl_ds.Tables(TOC_ELEMENTS).Select("" & CStr(i) & "").Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
