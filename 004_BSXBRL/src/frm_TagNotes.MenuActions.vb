' Acts on the tree grid CalendarTree and the shared TagData DataSet. Its handlers delete a node's
' entry, expand subtrees, open property and footnote dialogs, show footnote balloons, save tree
' levels and reload amounts. Most handlers read CalendarTree.CurrentNode, whose Tag holds an id at
' index 0 and DataTables of footnote rows at indexes 1 and 2. Data goes from the remote server
' into TagData, from there into grid cells, and from the footnote dialog back into pending-change
' tables. Each dialog is opened through a new Frm_Opacity after its shared FormType is set, and
' the footnote text is read from footnte once that dialog closes.
Imports System.ComponentModel
Imports System.Xml
Imports RemoteClass
Imports System.Data.OleDb
Imports AdvancedDataGridView

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only after a Yes answer. If the node's first or second cell matches one of two
    ''' normalized manifest keys, it takes the remote delete path. Otherwise it only looks up the
    ''' node's row number and redraws that node.
    ''' </summary>
    Private Sub ConfirmDeleteClick(sender As Object, e As EventArgs)

        If MessageBox.Show("Are you sure want to delete?", "BSXBRL", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            ' VB Or does not short-circuit, so both cells are normalized on every call. A match in
            ' either cell is enough to choose the delete path.
            If App.TextNormalizer.Normalize(CStr(Me.CalendarTree.CurrentNode.Cells(0).Value)) = CStr(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(450689))) Or App.TextNormalizer.Normalize(CStr(Me.CalendarTree.CurrentNode.Cells(1).Value)) = CStr(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(452780))) Then
                Dim cnt As OleDbConnection = New OleDbConnection(App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)))
                Try

                    App.ProjectErrorClearer.ClearProjectError()
                    Dim cmd As OleDbCommand = New OleDbCommand("", cnt)
                    ' Only sub-schedule nodes send the delete command and reload the table. Other
                    ' matching nodes skip straight to clearing cell 5.
                    If IsSubScheduleNode(Me.CalendarTree.CurrentNode) Then
                        Dim vid = Me.CalendarTree.CurrentNode.Tag
                        ' Val reads the leading number of Tag(0), so "17" gives 17. CInt then
                        ' makes it whole before it is appended to the command text.
                        Dim adr As Integer = CInt(Val(vid(0)))
                        cmd.CommandText = App.ManifestDataHolder.GetString2(450992) & adr
                        cmd.CommandType = CommandType.Text
                        ' The connection is initialised again before each remote call; the same
                        ' call is repeated before GetDataSet below.
                        _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.ServerPath(), 0)
                        ' Success needs both exactly one affected row and an empty
                        ' ConnectionStatus. Any other outcome shows the status text to the user.
                        If _remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, cmd.CommandText, App.AppSettings.ConnectionStatus, Nothing) = 1 And App.AppSettings.ConnectionStatus = "" Then
                        Else
                            Dim rslt As DialogResult = App.MessageDisplayer.ShowStatus(App.AppSettings.ConnectionStatus)
                        End If
                        ' The table is emptied here before GetDataSet fills it again under the
                        ' same table name.
                        TagData.Tables(App.ManifestDataHolder.GetString2(44861)).Rows.Clear()
                        _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.ServerPath(), 0)
                        _remoteServer.GetDataSet(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(400022), App.AppSettings.ConnectionStatus, TagData, App.ManifestDataHolder.GetString2(44861))
                    End If
                    ' The Catch swallows any exception raised earlier in the Try, and then this
                    ' clearing of cell 5 is skipped.
                    Me.CalendarTree.CurrentNode.Cells(5).Value = ""
                Catch ex As Exception
                End Try
            Else
                ' Takes ROW_NO from the first TagData row whose filter matches the node's id. An
                ' id with no match makes the (0) index throw, and this branch has no Try.
                Dim rowNO As Integer = CInt(TagData.Tables(0).Select(App.ManifestDataHolder.GetString2(46450) & CDbl(Me.CalendarTree.CurrentNode.Tag(0)))(0)("ROW_NO"))
                Dim rowName As TreeGridNode = GetNode(rowNO, Nothing)
                RefreshNode(rowName)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Descends only while the Tables(1) filter built from the node's id finds no rows. Each child
    ''' that also finds none is expanded and then walked recursively, so a node with matches stops
    ''' the walk beneath it.
    ''' </summary>
    Private Sub ExpandChildNodes(trv As TreeGridNode)
        If TagData.Tables(1).Select(App.ManifestDataHolder.GetString2(28053) & trv.Tag(0) & App.ManifestDataHolder.GetString2(424949)).Length <= 0 Then

            For Each cRow As TreeGridNode In trv.Nodes
                If TagData.Tables(1).Select(App.ManifestDataHolder.GetString2(28053) & cRow.Tag(0) & App.ManifestDataHolder.GetString2(424949)).Length <= 0 Then
                    Dim dd = cRow.Expand
                    ' Lets pending window messages run between expansions, so the grid repaints
                    ' during a deep walk and other events can fire partway through it.
                    Application.DoEvents()
                    ExpandChildNodes(cRow)
                End If
            Next
        End If
    End Sub
    Private Sub ExpandCurrentNodeClick(sender As Object, e As EventArgs) Handles ExpandAllToolStripMenuItem.Click
        ' The current node is expanded first because ExpandChildNodes only expands its children.
        Dim expanded As Boolean = Me.CalendarTree.CurrentNode.Expand()
        ExpandChildNodes(Me.CalendarTree.CurrentNode)
    End Sub
    ''' <summary>
    ''' Opens the property view modelessly through the opacity form, with the flag from
    ''' FormFlagSetter set to True. ShowPropertyDialog instead uses TopMostSetter with False and
    ''' blocks until the form closes.
    ''' </summary>
    Private Sub OpenPropertyForm(sender As Object, e As EventArgs) Handles PropertiesToolStripMenuItem.Click
        App.FormRegistry.PropertyForm = New Frm_Property()
        App.FormFlagSetter.SetFlag(App.FormRegistry.PropertyForm, True)
        ' Tag(0) is converted to an integer id and passed with "Concept" before the form appears.
        App.FormRegistry.PropertyForm.SendOption(App.IntConverter.ToInteger(Me.CalendarTree.CurrentNode.Tag(0)), "Concept")
        App.FormRegistry.OpacityForm = New Frm_Opacity
        ' FormType is shared by the class, so it is set here, as in ShowPropertyDialog, before the form is shown.
        Frm_Opacity.FormType = App.ManifestDataHolder.GetString2(378477)
        App.FormRegistry.OpacityForm.Show()
    End Sub

    Private Sub ShowPropertyDialog(sender As Object, e As EventArgs) Handles PropertiesToolStripMenuItem1.Click
        App.FormRegistry.PropertyForm = New Frm_Property()
        App.TopMostSetter.SetFlag(App.FormRegistry.PropertyForm, False)
        App.FormRegistry.PropertyForm.SendOption(App.IntConverter.ToInteger(Me.CalendarTree.CurrentNode.Tag(0)), "Concept")
        App.FormRegistry.OpacityForm = New Frm_Opacity
        Frm_Opacity.FormType = App.ManifestDataHolder.GetString2(378477)
        ' ShowDialog blocks this handler until the opacity form closes.
        Dim rslt As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Prefills a footnote form from the active spreadsheet cell and shows it modally. If footnte
    ''' is non-empty afterwards, it records the change in DtDel and TagTable, then saves the node
    ''' and marks its font as modified.
    ''' </summary>
    Private Sub AddFootNote4(sender As Object, e As EventArgs)
        Try
            ' The text box is filled from the clipboard, so the cell must be copied there first.
            AxSpreadsheet1.ActiveCell.Copy()
            App.FormRegistry.AddFootNoteForm = New frm_AddFootNote
            App.FormRegistry.AddFootNoteForm.TextBox1.Text = App.SessionState.Clean(Clipboard.GetText())
            App.TopMostSetter.SetFlag(App.FormRegistry.AddFootNoteForm, True)
            App.FormRegistry.OpacityForm = New Frm_Opacity
            Frm_Opacity.FormType = "FootNot"
            Dim rslt As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
            ' An empty footnte leaves the tables and the node unchanged.
            If footnte <> "" Then
                Dim rslt3 As DataRowCollection = DtDel.Rows
                ' One marker row per node, holding its id and an empty string, is added before the
                ' per-row entries.
                Dim ddx As DataRow = rslt3.Add(New Object() {CDbl(Me.CalendarTree.CurrentNode.Tag(0)), ""})
                For Each rr As DataRow In CType(Me.CalendarTree.CurrentNode.Tag(1), DataTable).Rows
                    rr("FootNot") = footnte
                    Dim rslt4 As DataRowCollection = TagTable.Rows
                    ' Every footnote row in Tag(1) gets its own entry: 0, uniqueid, serial via
                    ' Val, desc, indent, logchk and the note. The order must match TagTable's
                    ' columns.
                    Dim ddx4 As DataRow = rslt4.Add(New Object() {0, CDbl(rr("uniqueid")), Val(App.SessionState.Clean(rr("serial"))), App.SessionState.Clean(rr("desc")), App.SessionState.Clean(rr("indent")), App.SessionState.Clean(rr("logchk")), footnte})
                Next
                saveSelectedNode()
                SetModifiedFont(Me.CalendarTree.CurrentNode, 1)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Show treats the point as relative to _Control's client area, and the balloon hides after
    ''' 1000 ms. With the mouse at (300, 400) in that area, the defaults give (320, 380) and the cell-click call
    ''' with 600 and 50 gives (900, 350).
    ''' </summary>
    Public Sub PopupBalloon(ByVal _Message As String, ByVal _Control As Control, Optional ByVal _TipIcon As ToolTipIcon = ToolTipIcon.Info, Optional ByVal _TipTitle As String = "Input Validation Error..!!", Optional ByVal addXaXIS As Integer = 20, Optional ByVal addyaXIS As Integer = 20)
        ' _toolTip is reused across calls, so title, icon and style are set again each time before
        ' Show.
        _toolTip.IsBalloon = True
        _toolTip.ToolTipTitle = _TipTitle
        _toolTip.ToolTipIcon = _TipIcon
        _toolTip.ShowAlways = True
        _toolTip.UseFading = True
        _toolTip.Show(_Message, _Control, _Control.PointToClient(MousePosition).X + addXaXIS, _Control.PointToClient(MousePosition).Y - addyaXIS, 1000)
    End Sub

    ''' <summary>
    ''' Row index -1 is the header and is excluded. A click in column 1 reads the Tag(1) table and a
    ''' click in column 2 reads Tag(2); only the first row's FootNot is shown, and only when it is
    ''' not blank.
    ''' </summary>
    Private Sub OnCalendarCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles CalendarTree.CellClick
        Try
            If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
                If CType(Me.CalendarTree.Rows(e.RowIndex).Tag(1), DataTable).Rows.Count > 0 Then
                    If App.SessionState.Clean(CType(Me.CalendarTree.Rows(e.RowIndex).Tag(1), DataTable).Rows(0)("FootNot")) <> "" Then
                        ' The form itself is passed as the control, so the 600 and 50 offsets are
                        ' measured from the form's client area.
                        PopupBalloon(CStr(CType(Me.CalendarTree.Rows(e.RowIndex).Tag(1), DataTable).Rows(0)("FootNot")), Me, ToolTipIcon.Info, App.ManifestDataHolder.GetString2(364763), 600, 50)
                    End If
                End If
            ElseIf e.ColumnIndex = 2 And e.RowIndex >= 0 Then
                If CType(Me.CalendarTree.Rows(e.RowIndex).Tag(2), DataTable).Rows.Count > 0 Then
                    If App.SessionState.Clean(CType(Me.CalendarTree.Rows(e.RowIndex).Tag(2), DataTable).Rows(0)("FootNot")) <> "" Then
                        PopupBalloon(CStr(CType(Me.CalendarTree.Rows(e.RowIndex).Tag(2), DataTable).Rows(0)("FootNot")), Me, ToolTipIcon.Info, App.ManifestDataHolder.GetString2(364763), 600, 50)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Does the same as AddFootNote4 but writes to PrevDtDel and Prevdt. It still takes the rows
    ''' from the node's Tag(1) table.
    ''' </summary>
    Private Sub AddPreviousFootNote2(sender As Object, e As EventArgs)
        Try
            AxSpreadsheet1.ActiveCell.Copy()
            App.FormRegistry.AddFootNoteForm = New frm_AddFootNote
            App.FormRegistry.AddFootNoteForm.TextBox1.Text = App.SessionState.Clean(Clipboard.GetText())
            App.TopMostSetter.SetFlag(App.FormRegistry.AddFootNoteForm, True)
            App.FormRegistry.OpacityForm = New Frm_Opacity
            Frm_Opacity.FormType = "FootNot"
            Dim rslt As DialogResult = App.FormRegistry.OpacityForm.ShowDialog()
            If footnte <> "" Then
                Dim rslt3 As DataRowCollection = PrevDtDel.Rows
                Dim ddx As DataRow = rslt3.Add(New Object() {CDbl(Me.CalendarTree.CurrentNode.Tag(0)), ""})
                For Each rr As DataRow In CType(Me.CalendarTree.CurrentNode.Tag(1), DataTable).Rows
                    rr("FootNot") = footnte
                    Dim rslt4 As DataRowCollection = Prevdt.Rows
                    Dim ddx4 As DataRow = rslt4.Add(New Object() {0, CDbl(rr("uniqueid")), Val(App.SessionState.Clean(rr("serial"))), App.SessionState.Clean(rr("desc")), App.SessionState.Clean(rr("indent")), App.SessionState.Clean(rr("logchk")), footnte})
                Next
                saveSelectedNode()
                SetModifiedFont(Me.CalendarTree.CurrentNode, 1)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Yes sets PageSize to 1 and No sets it to 0. Both branches then scan the rows and call
    ''' SaveTreeLevels with the same arguments.
    ''' </summary>
    Private Sub ConfirmSaveTreeLevel(sender As Object, e As EventArgs)

        Dim adu1 As Integer = 0
        Dim rslt As DialogResult = MessageBox.Show(App.ManifestDataHolder.GetString2(455113), "BSXBRL", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        Dim rwi As DataGridViewRow
        Dim nd1 As TreeGridNode
        If rslt = DialogResult.Yes Then
            App.ConfigCache.PageSize = 1
            ' adu1 ends as the deepest Level among the grid rows; levels 0, 1 and 3 give 3.
            For Each rwi In CalendarTree.Rows
                nd1 = CalendarTree.GetNodeForRow(rwi)
                If nd1.Level > adu1 Then
                    adu1 = nd1.Level
                End If
            Next
            App.ConfigCache.SaveTreeLevels(TagData, CalendarTree)
        ElseIf rslt = DialogResult.No Then
            App.ConfigCache.PageSize = 0
            For Each rwi In CalendarTree.Rows
                nd1 = CalendarTree.GetNodeForRow(rwi)
                If nd1.Level > adu1 Then
                    adu1 = nd1.Level
                End If
            Next

            App.ConfigCache.SaveTreeLevels(TagData, CalendarTree)
        End If
    End Sub

    Private Sub DoNothing(sender As Object, e As EventArgs)

    End Sub

    Private Sub OnWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
    End Sub

    Private Sub ShowHelp(sender As Object, e As EventArgs) Handles btn_help.Click
        ' Opens a new help form modally each time.
        Dim gd1 As DialogResult = (New frm_help).ShowDialog()
    End Sub

    ''' <summary>
    ''' Acts only on leaf nodes. A selectable leaf gets cell 0 locked and focus moved to cell 5; any
    ''' other leaf gets cells 2 to 4 locked and focus moved to cell 0.
    ''' </summary>
    Private Sub UpdateNodeVisibility(sender As Object, e As EventArgs)
        If Me.CalendarTree.CurrentNode.HasChildren = False Then
            If CanSelectNode(Me.CalendarTree.CurrentNode) Then
                Me.CalendarTree.CurrentNode.Cells(0).ReadOnly = True
                Me.CalendarTree.CurrentCell = Me.CalendarTree.CurrentNode.Cells(5)
            Else
                Me.CalendarTree.CurrentNode.Cells(4).ReadOnly = True
                Me.CalendarTree.CurrentNode.Cells(2).ReadOnly = True
                Me.CalendarTree.CurrentNode.Cells(3).ReadOnly = True
                Me.CalendarTree.CurrentCell = Me.CalendarTree.CurrentNode.Cells(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The wait form stays open while both amount tables are cleared and reloaded, each load after
    ''' a fresh InitialiseConn. After that only the leaves under one named node are refilled.
    ''' </summary>
    Public Sub refreshData()
        App.AppSettings.WaitForm = New frm_wait
        App.AppSettings.WaitForm.Show()
        _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.ServerPath(), 0)
        TagData.Tables(App.ManifestDataHolder.GetString2(45037)).Rows.Clear()
        _remoteServer.GetDataSet(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(295774), App.AppSettings.ConnectionStatus, TagData, App.ManifestDataHolder.GetString2(45037))
        TagData.Tables(App.ManifestDataHolder.GetString2(45131)).Rows.Clear()
        _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.ServerPath(), 0)
        _remoteServer.GetDataSet(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(295827), App.AppSettings.ConnectionStatus, TagData, App.ManifestDataHolder.GetString2(45131))
        Connection.Close()
        ' The node is found by this literal name, so only leaves below it receive new amounts.
        Dim agh88 As TreeGridNode = GetNodeByName("BalancesheetNonCurrentLiabilitiesPleTProperty", Nothing, True)

        FillLeafNodeCells(agh88)
        App.AppSettings.WaitForm.Close()
    End Sub
    ''' <summary>
    ''' Recurses through non-leaf nodes. Each leaf takes the first matching con_Amt from the first
    ''' table into cell 2 and from the second table into cell 4; for example 1234.5 becomes "1234.5"
    ''' before RoundAmountByLevel.
    ''' </summary>
    Private Sub FillLeafNodeCells(agh88 As TreeGridNode)
        Try
            For Each rw1 As TreeGridNode In agh88.Nodes
                If rw1.HasChildren = False Then
                    If TagData.Tables(App.ManifestDataHolder.GetString2(45037)).Select(App.ManifestDataHolder.GetString2(43199) & CDbl(rw1.Tag(0))).Length > 0 Then
                        ' The amount goes through Double and then String before rounding. A null
                        ' con_Amt cannot pass CDbl, so that cell keeps its old value and the loop
                        ' goes on with the next leaf.
                        Try
                            rw1.Cells(2).Value = RoundAmountByLevel(CStr(CDbl(TagData.Tables(App.ManifestDataHolder.GetString2(45037)).Select(App.ManifestDataHolder.GetString2(43199) & CDbl(rw1.Tag(0)))(0)("con_Amt"))))
                        Catch ex1 As Exception
                        End Try
                    End If
                    ' Cell 4 follows the same rule as cell 2 but reads the second reloaded table,
                    ' and a missing match leaves the cell as it was.
                    If TagData.Tables(App.ManifestDataHolder.GetString2(45131)).Select(App.ManifestDataHolder.GetString2(43199) & CDbl(rw1.Tag(0))).Length > 0 Then
                        Try
                            rw1.Cells(4).Value = RoundAmountByLevel(CStr(CDbl(TagData.Tables(App.ManifestDataHolder.GetString2(45131)).Select(App.ManifestDataHolder.GetString2(43199) & CDbl(rw1.Tag(0)))(0)("con_Amt"))))
                        Catch ex2 As Exception
                        End Try
                    End If
                Else
                    ' Each recursive call has its own outer Try, so an error in one branch of the
                    ' tree ends only that branch's loop.
                    FillLeafNodeCells(rw1)

                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True when either amount table has a row matching the filter built around the node's id. Or
    ''' evaluates both Selects on every call.
    ''' </summary>
    Private Function NodeHasRecords(ByVal ld As TreeGridNode) As Boolean

        If TagData.Tables(App.ManifestDataHolder.GetString2(45037)).Select(App.ManifestDataHolder.GetString2(43199) & ld.Tag(0) & App.ManifestDataHolder.GetString2(455464)).Length > 0 Or _
        TagData.Tables(App.ManifestDataHolder.GetString2(45131)).Select(App.ManifestDataHolder.GetString2(43199) & ld.Tag(0) & App.ManifestDataHolder.GetString2(455464)).Length > 0 Then
            NodeHasRecords = True
        Else
            NodeHasRecords = False
        End If

    End Function


End Class
