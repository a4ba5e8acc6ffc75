' Handles tagging of taxonomy tree nodes in the form. A key press in the search box opens a node
' selection dialog, and may then jump to a template's node. A save writes the current node's
' Original and Current value rows into dt_SaveData and _workTable, refreshes taxonomy rows and
' calls SaveTaggingData. A rebuild walks the tree, collects yellow-highlighted nodes into
' _footNoteList and refreshes each of them. The auto-tag checkbox stops or starts the thread held
' in _workerThread, while tgv_Taxonomy, ModelDataSet and AppSettings flags such as IsAutoSave and
' TemplateName are shared across these handlers.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Threading
Imports System.Data.Common
Imports DevExpress.Office.Utils
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when the tree has nodes; the pressed key's character is passed to the dialog as
    ''' its starting text, together with ModelDataSet and dt_taxonomy.
    ''' </summary>
    Private Sub OnTaggingKeyDown(e As Object, f As KeyEventArgs) Handles WebTextBox1.KeyDown
        If tgv_Taxonomy.Nodes.Count > 0 Then
            Dim frm As New Frm_NewSelectNodeNew
            Call frm.SendOption(ModelDataSet, ChrW(f.KeyCode).ToString(), dt_taxonomy)

            ' The dialog is placed at exl's location, converted to a Point through a Size.
            frm.Location = New Point(CType(exl.Location, Size))
            Dim dr_Result As DialogResult
            dr_Result = frm.ShowDialog
            Dim bl_Treeview As Boolean = tgv_Taxonomy.Focus()
            ' The flag is consumed here: it is reset before the jump, and TemplateName and
            ' OutputFile are emptied after it, so a later key press repeats the jump only if the
            ' flag is set again.
            If AppSettings.IsAutoSave Then
                AppSettings.IsAutoSave = False
                Dim str As String = CStr(LabelPathIndex(AppSettings.TemplateName))

                ' A failure in SelectNodeByPath is swallowed, so the clearing of TemplateName and
                ' OutputFile below still runs.
                Try
                    Call SelectNodeByPath(str, AppSettings.TemplateName, False, False)
                Catch ex As Exception
                End Try
                AppSettings.TemplateName = ""
                AppSettings.OutputFile = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leaving the text box, its value is stored under "SrcThm" and the auto-complete source is
    ''' rebuilt.
    ''' </summary>
    Private Sub OnSetFilterClicked(e As Object, f As EventArgs) Handles WebTextBox1.Leave
        Call SetValue(WebTextBox1, "SrcThm")
        Call InitAutoTextBox(WebTextBox1, Getstring)
    End Sub

    Private Sub OnFormShown(e As Object, f As EventArgs)

    End Sub

    ''' <summary>
    ''' Stores the current node's tagging as two rows in dt_SaveData, one for the Original flag and
    ''' one for the Current flag, then refreshes the tree and saves. Any exception is reported; a
    ''' failure part-way leaves the rows added up to that point.
    ''' </summary>
    Private Sub SaveCurrentNode()
        Try
            Dim sql As String = ""
            sql = "UPDATE TREESTRUCT SET AUDITOR = " & ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & " and ORDERID = " & ToStr(CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex))) & " WHERE TREEID = "
            ' The local save goes ahead when the command's cleaned result is above zero or
            ' ConnectionStatus is empty; otherwise MsgBox_CnfSaveFalse shows the status. A
            ' non-numeric result makes CDbl throw into the outer Catch.
            If CInt(CDbl(Clean(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing)))) > 0 Or CStr(AppSettings.ConnectionStatus) = "" Then

                ' COLHEAD and VALUE2 are copied as numbers into RPTVALUE and RPTVALUE2; a
                ' non-numeric cell throws into the outer Catch before any row is added.
                Call SetValue(tgv_Taxonomy.CurrentNode.Cells("RPTVALUE"), CDbl(Clean(tgv_Taxonomy.CurrentNode.Cells("COLHEAD").Value)) * 1)
                Call SetValue(tgv_Taxonomy.CurrentNode.Cells("RPTVALUE2"), CDbl(Clean(tgv_Taxonomy.CurrentNode.Cells("VALUE2").Value)) * 1)

                Dim aa As DataRow
                Dim ad As DataRow
                Dim drNew As DataRow
                Dim node As AdvancedDataGridView.TreeGridNode

                ' Select(...)(0) throws when no FORMULABHD row matches the node, name and flag.
                ' The catch then uses a blank dt_SaveData row, so VALUE, VALUE2 and ROUNDLEV come
                ' from an empty row. For example, with no Original row for TREEID 12, aa is blank.
                Try
                    aa = ModelDataSet.Tables("FORMULABHD").Select("TREEID = " & ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & " and ORDERID = " & ToStr(CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex))) & " and REFERFLAG = " & AppSettings.Original)(0)
                Catch ex As Exception
                    aa = dt_SaveData.NewRow()
                End Try


                Try
                    ad = ModelDataSet.Tables("FORMULABHD").Select("TREEID = " & ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & " and ORDERID = " & ToStr(CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex))) & " and REFERFLAG = " & AppSettings.Current)(0)
                Catch ex As Exception
                    ad = dt_SaveData.NewRow()
                End Try

                node = tgv_Taxonomy.CurrentNode

                ' The Original row takes its name from the COLHEAD cell, its TREEID from Tag(0),
                ' and its values from aa.
                drNew = dt_SaveData.NewRow()
                drNew("NAMEBHD") = tgv_Taxonomy.CurrentNode.Cells("COLHEAD").Value
                drNew("TREEID") = node.Tag(0)
                drNew("REFERFLAG") = AppSettings.Original
                drNew("VALUE") = Clean(aa("VALUE"))
                drNew("VALUE2") = Clean(aa("VALUE2"))
                drNew("ROUNDLEV") = Clean(aa("ROUNDLEV"))
                dt_SaveData.Rows.Add(drNew)

                ' The Current row is built the same way, but with values from ad.
                drNew = dt_SaveData.NewRow()
                drNew("NAMEBHD") = tgv_Taxonomy.CurrentNode.Cells("COLHEAD").Value
                drNew("TREEID") = node.Tag(0)
                drNew("REFERFLAG") = AppSettings.Current
                drNew("VALUE") = Clean(ad("VALUE"))
                drNew("VALUE2") = Clean(ad("VALUE2"))
                drNew("ROUNDLEV") = Clean(ad("ROUNDLEV"))
                dt_SaveData.Rows.Add(drNew)


                ' Two rows are added to _workTable, one per flag, with Tag(0) in the second column
                ' and empty strings elsewhere.
                Dim drs As DataRow = _workTable.Rows.Add("", tgv_Taxonomy.CurrentNode.Tag(0), "", "", AppSettings.Original)
                Dim drw As DataRow = _workTable.Rows.Add("", tgv_Taxonomy.CurrentNode.Tag(0), "", "", AppSettings.Current)
                ' When Tag(1) contains "dei_", compared case-insensitively, the parent's totals
                ' are recalculated before the taxonomy row is refreshed.
                If CStr(tgv_Taxonomy.CurrentNode.Tag(1)).ToLower().Contains("dei_") Then
                    Call UpdateNodeTotals(tgv_Taxonomy.CurrentNode.Parent)
                    If LookupTaxonomyField(CStr(tgv_Taxonomy.CurrentNode.Tag(1))) <> "" Then
                        Call RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(1)))
                    Else
                        Call RefreshTaxonomyRow(Convert.ToString(tgv_Taxonomy.CurrentNode.Tag(1)))
                    End If
                Else
                    If LookupTaxonomyField(CStr(tgv_Taxonomy.CurrentNode.Tag(1))) <> "" Then
                        Call RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(1)))
                    Else
                        Call RefreshTaxonomyRow(Convert.ToString(tgv_Taxonomy.CurrentNode.Tag(1)))
                    End If
                End If


                ' These run only after all four rows are added, so SaveTaggingData sees the new
                ' data.
                Call HandleNodeChanged(tgv_Taxonomy.CurrentNode)
                Call SaveTaggingData()
            Else

                Dim dr_Result As DialogResult = MsgBox_CnfSaveFalse(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub OnSaveClick(e As Object, f As EventArgs)
        Call SaveCurrentNode()
    End Sub

    ''' <summary>
    ''' Recursive depth-first walk. Because isFirst is local to each call, only the first yellow
    ''' child under each parent is added to _footNoteList. Every child with children is recursed
    ''' into whatever its colour. Example: yellow siblings A and B give only A, but a yellow child
    ''' of B is still added.
    ''' </summary>
    Private Sub CollectExpandedNodes(node As AdvancedDataGridView.TreeGridNode)

        ' Calling Expand opens each node as it is visited.
        Dim isExpanded As Boolean = node.Expand
        Dim isFirst As Boolean = False

        Dim ck As AdvancedDataGridView.TreeGridNode

        For Each ck In node.Nodes
            If ck.DefaultCellStyle.BackColor = Color.Yellow Then

                Call ShowProgress(CStr(ck.Cells("COLHEAD").Value & "_________"), 0, 0)

                If isFirst = False Then
                    Dim ind As Integer = _footNoteList.Add(ck)
                    isFirst = True
                End If
            End If

            Dim v5 As Boolean = ck.Cells("REPPERIOD01").Value = "_________"

            If ck.HasChildren Then
                Call CollectExpandedNodes(ck)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Runs in two passes. The first collects nodes from the root inside one BeginUpdate/EndUpdate.
    ''' The second uses a range of count plus one for the refresh loop and saves before its
    ''' EndUpdate. The tree must have a root node, or Nodes(0) throws.
    ''' </summary>
    Private Sub OnRebuildTagsClick(e As Object, f As EventArgs)
        ' A fresh list keeps repeated rebuilds from accumulating nodes.
        _footNoteList = New ArrayList
        Call BeginUpdate(0, 1)
        Call ShowProgress("Searching tags...", 0, 0)
        Call CollectExpandedNodes(tgv_Taxonomy.Nodes(0))
        Call EndUpdate()
        Call BeginUpdate(0, _footNoteList.Count + 1)
        For Each ck As AdvancedDataGridView.TreeGridNode In _footNoteList
            Call ShowProgress(CStr("Updating " & ck.Cells("COLHEAD").Value & " ..."), 0, 0)
            Dim isBlank As Boolean = ck.Cells("REPPERIOD01").Value = "_________"
            ' Applies the same "dei_" rule as the save: parent totals are updated first.
            If CStr(ck.Tag(1)).ToLower().Contains("dei_") Then
                Call UpdateNodeTotals(ck.Parent)
                If LookupTaxonomyField(CStr(ck.Tag(1))) <> "" Then
                    Call RefreshTaxonomyRow(Convert.ToString(ck.Tag(1)))
                Else
                    Call RefreshTaxonomyRow(Convert.ToString(ck.Tag(1)))
                End If
            Else
                If LookupTaxonomyField(CStr(ck.Tag(1))) <> "" Then
                    Call RefreshTaxonomyRow(Convert.ToString(ck.Tag(1)))
                Else
                    Call RefreshTaxonomyRow(Convert.ToString(ck.Tag(1)))
                End If
            End If
        Next
        Call ShowProgress("Done", 0, 0)
        Call SaveTaggingData()
        Call EndUpdate()
    End Sub

    ''' <summary>
    ''' After the tree is filled, the first name is selected, and the root is expanded and focused.
    ''' </summary>
    Private Sub OnWorkerCompleted(e As Object, f As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_FillTree.RunWorkerCompleted
        If cmb_Name.Items.Count > 0 Then
            cmb_Name.SelectedIndex = 0
        End If
        If tgv_Taxonomy.Nodes.Count > 0 Then
            Dim bw As Boolean = tgv_Taxonomy.Nodes(0).Expand()
            Dim cm As Boolean = tgv_Taxonomy.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commas and ")" are removed and "(" becomes "-" before the numeric test. For example,
    ''' "(1,250)" becomes "-1250" and returns True. Non-empty text that is not numeric falls back to
    ''' testing the raw cell value, and empty display text returns False without that check.
    ''' </summary>
    Private Function HasSpreadsheetData() As Boolean
        If Len(CStr(Clean(Spreadsheet.ActiveCell.DisplayText)).Replace(",", "").Replace("(", "-").Replace(")", "")) > 0 Then
            If IsNumeric(CStr(Clean(Spreadsheet.ActiveCell.DisplayText)).Replace(",", "").Replace("(", "-").Replace(")", "")) Then
                HasSpreadsheetData = True
            ElseIf IsNumeric(Clean(Spreadsheet.ActiveCell.Value)) Then
                HasSpreadsheetData = True
            Else
                HasSpreadsheetData = False
            End If
        Else
            HasSpreadsheetData = False
        End If
    End Function

    Private Sub OnUnusedEventOne(e As Object, f As EventArgs)

    End Sub

    Private Sub OnUnusedEventTwo(e As Object, f As EventArgs)

    End Sub

    ''' <summary>
    ''' Every path first calls EnableButton with 0 on both buttons. When the box is checked, an OK
    ''' answer calls SetValue(chk_AutoTag, 0), stops the worker and hides Label2, while Cancel stops
    ''' any worker and starts a new RunSafely thread. Unchecking stops the worker and hides Label2.
    ''' Errors from stopping or starting the thread are swallowed.
    ''' </summary>
    Private Sub ToggleAutoTag(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_AutoTag.CheckedChanged
        If chk_AutoTag.Checked Then
            If (MsgBox(getString(Getstring(1273)), MsgBoxStyle.OkCancel) = MsgBoxResult.Ok) Then
                SetValue(chk_AutoTag, 0)
                EnableButton(btn_AutoTag, 0)
                EnableButton(btn_UpdteLblName, 0)
                Try
                    _isFootNoteChecked = False
                    StopThread(_workerThread)
                    _workerThread = Nothing
                Catch ex As Exception
                End Try
                VisibleControl(Label2, 0)
            Else
                EnableButton(btn_AutoTag, 0)
                EnableButton(btn_UpdteLblName, 0)
                Try
                    StopThread(_workerThread)
                    _workerThread = Nothing
                Catch ex As Exception
                End Try
                Try
                    _isFootNoteChecked = False
                    ' The old thread is stopped and its reference cleared beforehand, so
                    ' _workerThread holds at most one worker started here.
                    _workerThread = New Thread(New ThreadStart(AddressOf RunSafely))
                    _workerThread.Start()
                Catch ex As Exception
                End Try
            End If

        Else
            EnableButton(btn_AutoTag, 0)
            EnableButton(btn_UpdteLblName, 0)
            Try
                _isFootNoteChecked = False
                StopThread(_workerThread)
                _workerThread = Nothing
            Catch ex As Exception
            End Try
            VisibleControl(Label2, 0)
        End If
    End Sub

    ''' <summary>
    ''' The dialog edits ModelDataSet modally; the combo is reloaded afterwards so that changes
    ''' appear.
    ''' </summary>
    Private Sub OnOpenPlanAlias(e As Object, f As EventArgs)
        Dim frm As New frm_PlanAlias
        frm.Sendoption(ModelDataSet)
        Dim dr_Result As DialogResult = frm.ShowDialog
        Call LoadComboData()
    End Sub

    ''' <summary>
    ''' With no argument, clearing starts at the root's children, so the root itself keeps its
    ''' cells; otherwise it starts at the given node's children. COLHEAD and REPPERIOD01 are emptied
    ''' at every depth. An exception is swallowed and stops the walk at that point.
    ''' </summary>
    Private Sub ClearNodeCells(Optional ByVal node As AdvancedDataGridView.TreeGridNode = Nothing)
        Try
            Dim ck As AdvancedDataGridView.TreeGridNode

            If node Is Nothing Then
                For Each ck In tgv_Taxonomy.Nodes(0).Nodes
                    Call SetValue(ck.Cells("COLHEAD"), "")
                    Call SetValue(ck.Cells("REPPERIOD01"), "")
                    Call ClearNodeCells(ck)
                Next
            Else
                For Each ck In node.Nodes
                    Call SetValue(ck.Cells("COLHEAD"), "")
                    Call SetValue(ck.Cells("REPPERIOD01"), "")
                    Call ClearNodeCells(ck)
                Next

            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
