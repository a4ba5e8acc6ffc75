' Drives the taxonomy design grid: it paints custom cell borders, maps keystrokes and menu clicks
' to save, delete, insert and move actions, loads remote data on first show, and writes per-node
' settings to the ReportTemplate table. OnFormLoad calls GetData to fill _dataSet and mdl_Voucher,
' then starts bkw_FillTree to build tgv_Taxonomy. OnNodeExpanding formats each child as it appears
' and gives a child a placeholder node when TaxonomyData lists rows under it. The three SaveNode
' routines share one pattern: they update the ReportTemplate row named by the node's Tag(0), or
' insert one if TaxonomyData lacks that name, then call RefreshTaxonomyData. ReadNodeInteger and
' ReadNodeText read values back from the matching TaxonomyData row.
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

#Region "Form Level & Public Variables"
    Private _command As OleDbCommand
    ''' <summary>
    ''' Filled by GetData from GetVoucherDataset, after _dataSet has been loaded.
    ''' </summary>
    Public mdl_Voucher As DataSet
    ''' <summary>
    ''' Set in OnFormLoad after cmb_Details and cmb_ReprtType get their indexes, so a handler that
    ''' checks it sees False only during those first two assignments.
    ''' </summary>
    Private _isInitialized As Boolean

    ''' <summary>
    ''' Written by RecordMousePosition with the mouse X coordinate relative to the control that
    ''' raised the event.
    ''' </summary>
    Private _menuOffsetX As Integer
    ''' <summary>
    ''' Despite its name, RecordMousePosition stores the mouse Y coordinate here.
    ''' </summary>
    Private _columnIndex As Integer

#End Region
    ''' <summary>
    ''' Paints only the cell background, so no text is drawn, then draws two one-pixel lines at the
    ''' bottom of the clip rectangle as a double underline.
    ''' </summary>
    Private Sub DrawBorderPair(ByVal e As DataGridViewCellPaintingEventArgs)
        e.Paint(e.ClipBounds, DataGridViewPaintParts.Background)
        Dim dbn As New Pen(Color.Black, 1.0F)
        Try
            Dim dcf As Rectangle = e.ClipBounds
            ' Example: ClipBounds Y=40 and Height=20 puts this line at Y=59 and the next line at
            ' Y=58.
            dcf.Y = dcf.Y + e.ClipBounds.Height - 1
            dcf.Height = 1
            e.Graphics.DrawRectangle(dbn, dcf)
        Finally
            ' The Finally block disposes the pen even if DrawRectangle throws, so no GDI pen is
            ' left open.
            dbn.Dispose()
        End Try

        Dim dbu As New Pen(Color.Black, 1.0F)
        Try
            Dim dcg As Rectangle = e.ClipBounds
            dcg.Y = dcg.Y + e.ClipBounds.Height - 2
            dcg.Height = 1
            e.Graphics.DrawRectangle(dbu, dcg)
        Finally
            dbu.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same as DrawBorderPair, but adds a third line along the top edge of the clip rectangle. The
    ''' result is an overline plus a double underline.
    ''' </summary>
    Private Sub DrawTripleBorder(ByVal e As DataGridViewCellPaintingEventArgs)
        e.Paint(e.ClipBounds, DataGridViewPaintParts.Background)
        Dim dbn As New Pen(Color.Black, 1.0F)
        Try
            Dim dcf As Rectangle = e.ClipBounds
            ' Keeping the original Y places this line on the first pixel row of the clip area.
            dcf.Height = 1
            e.Graphics.DrawRectangle(dbn, dcf)
        Finally
            dbn.Dispose()
        End Try

        Dim dbu As New Pen(Color.Black, 1.0F)
        Try
            Dim dcg As Rectangle = e.ClipBounds
            dcg.Y = dcg.Y + e.ClipBounds.Height - 1
            dcg.Height = 1
            e.Graphics.DrawRectangle(dbu, dcg)
        Finally
            dbu.Dispose()
        End Try

        Dim dbw As New Pen(Color.Black, 1.0F)
        Try
            Dim dch As Rectangle = e.ClipBounds
            dch.Y = dch.Y + e.ClipBounds.Height - 2
            dch.Height = 1
            e.Graphics.DrawRectangle(dbw, dch)
        Finally
            dbw.Dispose()
        End Try
    End Sub

    Private Sub HandleDragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs)

    End Sub

    Private Sub HandleDragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs)

    End Sub
    Private Sub HandleKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        ' The Ctrl combinations are tested first. VB's `=` binds tighter than `And`, so each test
        ' reads as "Control held and key matches".
        If e.Control And e.KeyCode = Keys.Oemplus Then
            SaveTaxonomyRows()
        ElseIf e.Control And e.KeyCode = Keys.OemMinus Then
            SaveTaxonomyLevelOne()
        ElseIf e.Control And e.KeyCode = Keys.Delete Then
            SaveTaxonomyLevelTwo()
        ElseIf e.KeyCode = Keys.Up Then
            If Not tgv_Taxonomy.CurrentNode Is Nothing Then

                ' Nothing happens when the current node's Tag(1) equals that of the first
                ' top-level node. Otherwise Tag(2)=1 chooses ConfirmDeleteSelected, and any other
                ' value chooses ConfirmDeleteBranch.
                If tgv_Taxonomy.CurrentNode.Tag(1) <> tgv_Taxonomy.Nodes(0).Tag(1) Then
                    If tgv_Taxonomy.CurrentNode.Tag(2) = 1 Then
                        ConfirmDeleteSelected(Nothing, Nothing)
                    Else
                        ConfirmDeleteBranch(Nothing, Nothing)
                    End If
                End If

            End If
        ElseIf e.KeyCode = Keys.Down Then
            If Not tgv_Taxonomy.CurrentNode Is Nothing Then

                ' Same guard as the Up branch. Tag(2)=1 adds a child, and any other value inserts
                ' after the current node.
                If tgv_Taxonomy.CurrentNode.Tag(1) <> tgv_Taxonomy.Nodes(0).Tag(1) Then
                    If tgv_Taxonomy.CurrentNode.Tag(2) = 1 Then
                        OnAddChildClick(Nothing, Nothing)
                    Else
                        OnInsertAfterClick(Nothing, Nothing)
                    End If
                End If

            End If
        ElseIf e.Alt And e.KeyCode = Keys.Left Then
            ' Alt+Left moves the current node one step back. A first sibling moves out to its
            ' grandparent, just before its former parent.
            Dim df As TreeGridNode = tgv_Taxonomy.CurrentNode
            If Not df Is Nothing Then
                ' Example: the parent sits at index 2 under the grandparent. The node is inserted
                ' at 2, the former parent shifts to 3, and index inx+1=3 is selected, which is the
                ' former parent.
                If df.IsFirstSibling = True Then
                    Dim dg As TreeGridNode = df
                    Dim dh As TreeGridNode = dg.Parent
                    Dim di As TreeGridNode = dg.Parent.Parent
                    Dim inx As Integer = dh.Index
                    dh.Nodes.RemoveAt(dg.Index)
                    ' Each changed parent is collapsed, passed to AssignChildIndexes, then
                    ' expanded again, so its rows are rebuilt from the reordered Nodes collection.
                    Dim dj As Boolean = dh.Collapse()
                    Call AssignChildIndexes(dh)
                    Dim dk As Boolean = dh.Expand()
                    di.Nodes.Insert(inx, dg)
                    Dim dl As Boolean = di.Collapse()
                    Call AssignChildIndexes(di)
                    Dim de As Boolean = di.Expand()
                    tgv_Taxonomy.CurrentCell = di.Nodes(inx + 1).Cells(0)
                Else
                    Dim dg As TreeGridNode = tgv_Taxonomy.CurrentNode
                    Dim dh As TreeGridNode = dg.Parent
                    Dim inx As Integer = dg.Index
                    ' When the previous sibling is expanded and has children, the node becomes
                    ' that sibling's last child instead of swapping places with it.
                    If dh.Nodes(inx - 1).HasChildren Then
                        If dh.Nodes(inx - 1).Expanded = True Then
                            dh.Nodes.RemoveAt(inx)
                            Dim di As Boolean = dh.Collapse()
                            Call AssignChildIndexes(dh)
                            dh.Nodes(inx - 1).Nodes.Add(dg)
                            Call AssignChildIndexes(dh.Nodes(inx - 1))
                            Dim dj As Boolean = dh.Expand()
                            ' After the removal, inx can be past the end. Example: with three
                            ' children and inx=2, the count drops to 2, and Math.Min(2, 1) selects
                            ' index 1, the new parent.
                            tgv_Taxonomy.CurrentCell = dh.Nodes(Math.Min(inx, dh.Nodes.Count - 1)).Cells(0)
                            Exit Sub
                        End If
                    End If
                    Dim dk As Boolean
                    dh.Nodes.RemoveAt(dg.Index)
                    dk = dh.Collapse()
                    Call AssignChildIndexes(dh)
                    ' Plain swap: the node goes back to inx-1, and the sibling it passed now sits
                    ' at inx and gets the selection.
                    dh.Nodes.Insert(inx - 1, dg)
                    Call AssignChildIndexes(dh)
                    dk = dh.Expand()
                    tgv_Taxonomy.CurrentCell = dh.Nodes(inx).Cells(0)
                End If
            End If
        ElseIf e.Alt And e.KeyCode = Keys.Right Then
            ' Alt+Right mirrors Alt+Left. A last sibling moves out to its grandparent at dj+1,
            ' just after its former parent.
            Dim df As TreeGridNode = tgv_Taxonomy.CurrentNode
            If Not df Is Nothing Then
                If df.IsLastSibling = True Then
                    Dim dg As TreeGridNode = tgv_Taxonomy.CurrentNode
                    Dim dh As TreeGridNode = dg.Parent
                    Dim di As TreeGridNode = dg.Parent.Parent
                    Dim dj As Integer = dh.Index
                    dh.Nodes.RemoveAt(dg.Index)
                    Dim dk As Boolean
                    dk = dh.Collapse()

                    Call AssignChildIndexes(dh)
                    dk = dh.Expand()
                    di.Nodes.Insert(dj + 1, dg)
                    dk = di.Collapse()
                    Call AssignChildIndexes(di)
                    dk = di.Expand()
                    ' Selects the former parent's new last child, or the former parent when it has
                    ' no children left.
                    If dh.Nodes.Count > 0 Then
                        tgv_Taxonomy.CurrentCell = dh.Nodes(dh.Nodes.Count - 1).Cells(0)
                    Else
                        tgv_Taxonomy.CurrentCell = dh.Cells(0)
                    End If
                Else

                    Dim dk As TreeGridNode = tgv_Taxonomy.CurrentNode
                    Dim dl As TreeGridNode = dk.Parent
                    Dim dm As Integer = dk.Index

                    ' When the next sibling is expanded and has children, the node becomes its
                    ' first child. After the removal, that sibling has shifted down to index dm.
                    If dl.Nodes(dm + 1).HasChildren Then

                        If dl.Nodes(dm + 1).Expanded = True Then
                            dl.Nodes.RemoveAt(dm)
                            Dim de As Boolean
                            de = dl.Collapse()
                            Call AssignChildIndexes(dl)
                            de = dl.Expand()
                            dl.Nodes(dm).Nodes.Insert(0, dk)
                            de = dl.Nodes(dm).Collapse()
                            ' The outer parent is renumbered before and after the new parent's own
                            ' children, so both levels are assigned after the insert.
                            Call AssignChildIndexes(dl)
                            AssignChildIndexes(dl.Nodes(dm))
                            Call AssignChildIndexes(dl)
                            de = dl.Nodes(dm).Expand()
                            tgv_Taxonomy.CurrentCell = dl.Nodes(dm).Cells(0)
                            Exit Sub
                        End If
                    End If
                    Dim db As Boolean
                    dl.Nodes.RemoveAt(dk.Index)
                    db = dl.Collapse()
                    Call AssignChildIndexes(dl)
                    ' Plain swap: the node goes to dm+1, and the sibling it passed moves down to
                    ' dm, which is then selected.
                    dl.Nodes.Insert(dm + 1, dk)
                    Call AssignChildIndexes(dl)
                    db = dl.Expand()
                    tgv_Taxonomy.CurrentCell = dl.Nodes(dm).Cells(0)
                End If
            End If
        End If
    End Sub
    Public Sub GetData()
        ' The connection string is built by appending AppSettings.SourcePath to
        ' AppSettings.ConnectionString. This call must come before GetConsolData, which reads over
        ' that connection.
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, UserName, Password)
        _dataSet = _remoteServer.GetConsolData(AppSettings.Connection, AppSettings.ConnectionStatus)

        _consolidatedTable.TableName = "ControlData"

        ' DataTableCollection.Add throws if _consolidatedTable still belongs to an earlier
        ' DataSet, which matters when GetData runs a second time.
        _dataSet.Tables.Add(_consolidatedTable)
        ' Runs after ControlData is added, so that table is included in the duplicate check.
        objcommon.RemoveDuplicateDataTable(_dataSet)
        mdl_Voucher = _remoteServer.GetVoucherDataset(AppSettings.Connection, AppSettings.ConnectionStatus)

    End Sub

    ''' <summary>
    ''' Everything happens only while _dataSet is Nothing, so a repeated Load event does not fetch
    ''' again or rebuild the tree.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As System.EventArgs)

        tgv_Taxonomy.AllowUserToAddRows = False
        Me.WindowState = FormWindowState.Maximized
        tgv_Taxonomy.CellBorderStyle = DataGridViewCellBorderStyle.None

        If _dataSet Is Nothing Then
            ' The progress display surrounds only GetData. Font, menu and combo setup happen after
            ' it is hidden.
            Call ShowProgress()
            Call SetLabelText("Loading Data...")
            GetData()
            Call SetLabelText("Processing Data...")
            Call HideProgress()

            Call LoadFontFamilies()
            Call LoadDirectorMenuItems()

            cmb_Details.selectedIndex = AppSettings.YearFilter
            ' MonthFilter is stored one-based: 1 selects the first entry. A value of 0 gives -1,
            ' which ComboBox treats as no selection.
            cmb_ReprtType.selectedIndex = AppSettings.MonthFilter - 1
            _isInitialized = True
            cmb_LvlOfRounding.selectedIndex = AppSettings.DayFilter
            cmb_Roundingoff.selectedIndex = AppSettings.HourFilter
            _isInitialized = True
            ' The tree is emptied before bkw_FillTree starts, so the worker fills it from scratch.
            tgv_Taxonomy.Nodes.Clear()
            bkw_FillTree.RunWorkerAsync()
            Dim cm As Boolean = tgv_Taxonomy.Focus()
        End If

    End Sub

    ''' <summary>
    ''' These handlers each pass a fixed code to SyncRowsToRemote: 1–3 for the three report levels,
    ''' 4 filter, 5 sort, 6 group, 7 expand, 8 collapse, 9 print, 10 export, 11 import, 12 reset.
    ''' </summary>
    Private Sub OnReportLevelOneClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(1)
    End Sub
    Private Sub OnReportLevelTwoClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(2)
    End Sub
    Private Sub OnReportLevelThreeClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(3)
    End Sub

    Private Sub OnRefreshClick2(sender As Object, e As System.EventArgs)
        ' Same action as Ctrl+Plus in HandleKeyDown.
        SaveTaxonomyRows()
    End Sub
    Private Sub OnEmptyClick(sender As Object, e As System.EventArgs)

    End Sub
    Private Sub OnFilterClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(4)
    End Sub
    Private Sub OnSortClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(5)
    End Sub
    Private Sub OnGroupClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(6)
    End Sub
    Private Sub OnExpandClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(7)
    End Sub
    Private Sub OnCollapseClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(8)
    End Sub
    Private Sub OnPrintClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(9)
    End Sub
    Private Sub OnExportClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(10)
    End Sub
    Private Sub OnImportClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(11)
    End Sub
    Private Sub OnResetClick(sender As Object, e As System.EventArgs)
        SyncRowsToRemote(12)
    End Sub
    Private Sub OnMoveUpClick(sender As Object, e As System.EventArgs)
        ' Same action as Ctrl+Minus. OnMoveDownClick below matches Ctrl+Delete.
        SaveTaxonomyLevelOne()
    End Sub
    Private Sub OnMoveDownClick(sender As Object, e As System.EventArgs)
        SaveTaxonomyLevelTwo()
    End Sub
    Private Sub OnContextMenuOpening(sender As Object, e As System.EventArgs)
        ' Uses the screen cursor position, not the event's location, so the menu opens under the
        ' pointer whichever control raised it.
        ContextMenuStrip2.Show(Cursor.Position)
    End Sub
    Private Sub RecordMousePosition(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        _menuOffsetX = e.X
        _columnIndex = e.Y
    End Sub
    Private Sub HandleMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)

    End Sub
    Private Sub HandleMouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub OnNodeExpanding(sender As Object, e As ExpandingEventArgs) Handles tgv_Taxonomy.NodeExpanding

        Dim df As TreeGridNode
        ' Each child is handled inside its own Try, so a failure on one node does not stop the
        ' rest from being formatted.
        For Each df In e.Node.Nodes
            Try
                Dim dp As Boolean
                dp = df.Tag(3) = 1

                ' IsNodeSelectable always returns True, so every child goes to FormatNodeCells and
                ' the hiding branch is never taken.
                If IsNodeSelectable(df) Then
                    FormatNodeCells(df)
                Else
                    df.Visible = False
                End If

                Try
                    ' A child with no nodes gets one empty placeholder when TaxonomyData has a row
                    ' whose ParentName equals the child's first cell and whose RootValue equals
                    ' GetAncestorCellValue for that child.
                    If df.Nodes.Count = 0 Then
                        Dim id As DataTable = _dataSet.Tables("TaxonomyData")
                        If id.Select("ParentName = '" & SessionState.ToText(df.Cells(0).Value) & "' and RootValue = '" & SessionState.ToText(GetAncestorCellValue(df)) & "'").Length > 0 Then
                            df.Nodes.Add(New TreeGridNode())
                            Continue For
                        End If
                    End If
                Catch df2 As Exception
                End Try

            Catch df1 As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Walks up from df until it finds a node whose parent's column 1 equals column 1 of the first
    ''' top-level node, then returns that node's column 3 as text.
    ''' </summary>
    Private Function GetAncestorCellValue(ByVal df As TreeGridNode) As String
        Dim dl As String = ""
        Dim dm As TreeGridNode = df
        Dim dn As Integer = 3
        Do
            Try
                ' Example: for Nodes(0) > A > B > df, the walk checks B's parent, then A's parent,
                ' and matches at A, so A.Cells(3) is returned.
                If dm.Parent.Cells(1).Value = tgv_Taxonomy.Nodes(0).Cells(1).Value Then
                    dl = CStr(dm.Cells(dn).Value)

                    Exit Do
                Else
                    dm = dm.Parent

                End If
            Catch ex As Exception
                dl = ""
                Exit Do
            End Try
        Loop

        Return dl

    End Function

    Private Function IsNodeSelectable(ByVal df As TreeGridNode) As Boolean
        Return True
    End Function

    Private Sub OnAddNodeClick(sender As Object, e As System.EventArgs)
        ' Writes InsertAfter=1. OnEditNodeClick uses the same routine with 2.
        SaveNodeAsChild(1, tgv_Taxonomy.CurrentNode)
    End Sub

    ''' <summary>
    ''' Upsert of ReportTemplate.InsertAfter for the row whose DisplayName is dg.Tag(0). The
    ''' update-or-insert choice is made from the local TaxonomyData table, not from a query against
    ''' ReportTemplate.
    ''' </summary>
    Private Sub SaveNodeAsChild(ByVal df As Integer, ByVal dg As TreeGridNode)
        Try
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, UserName, Password)
            Dim dl As String = CStr(dg.Tag(0))
            If _dataSet.Tables("TaxonomyData").Select("DisplayName = '" & ToStr(dl) & "'").Length > 0 Then
                _command2 = New OleDbCommand
                ' OleDbCommand binds parameters by position, not by name. They are therefore added
                ' in the order they appear in each SQL text: InsertAfter then DisplayName here,
                ' and the reverse for the insert.
                _command2.CommandText = "Update ReportTemplate Set InsertAfter = @InsertAfter Where DisplayName = @Displayname"
                Dim orm As OleDbParameter = _command2.Parameters.AddWithValue("@InsertAfter", df)
                Dim ose As OleDbParameter = _command2.Parameters.AddWithValue("@Displayname", dl)
                ' The status message box appears only when no row was affected and
                ' ConnectionStatus is not empty. VB's Or evaluates both sides. RefreshTaxonomyData
                ' runs either way.
                If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command2.CommandText, AppSettings.ConnectionStatus, SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    MsgBox(AppSettings.ConnectionStatus)
                End If
                Call RefreshTaxonomyData()
            Else
                _command2 = New OleDbCommand
                _command2.CommandText = "insert into ReportTemplate(DisplayName,InsertAfter) values(@Displayname,@InsertAfter)"
                Dim ose As OleDbParameter = _command2.Parameters.AddWithValue("@Displayname", dl)
                Dim orm As OleDbParameter = _command2.Parameters.AddWithValue("@InsertAfter", df)
                If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command2.CommandText, AppSettings.ConnectionStatus, SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    MsgBox(AppSettings.ConnectionStatus)
                End If
                Call RefreshTaxonomyData()
            End If
        Catch oqa As Exception
            ' Any failure, including a missing TaxonomyData table or a null node, is reported in a
            ' message box rather than rethrown.
            MsgBox(oqa.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same upsert pattern as SaveNodeAsChild, but it writes the integer df into the FlagValue
    ''' column.
    ''' </summary>
    Private Sub SaveNodeAsSibling(ByVal df As Integer, ByVal dg As TreeGridNode)
        Try
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, UserName, Password)
            Dim dl As String = CStr(dg.Tag(0))
            If _dataSet.Tables("TaxonomyData").Select("DisplayName = '" & ToStr(dl) & "'").Length > 0 Then
                _command2 = New OleDbCommand
                _command2.CommandText = "Update ReportTemplate Set FlagValue = @FlagValue Where DisplayName = @Displayname"
                Dim orm As OleDbParameter = _command2.Parameters.AddWithValue("@FlagValue", df)
                Dim ose As OleDbParameter = _command2.Parameters.AddWithValue("@Displayname", dl)
                If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command2.CommandText, AppSettings.ConnectionStatus, SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    MsgBox(AppSettings.ConnectionStatus)
                End If
                Call RefreshTaxonomyData()
            Else
                _command2 = New OleDbCommand
                _command2.CommandText = "insert into ReportTemplate(DisplayName,FlagValue) values(@Displayname,@FlagValue)"
                Dim ose As OleDbParameter = _command2.Parameters.AddWithValue("@Displayname", dl)
                Dim orm As OleDbParameter = _command2.Parameters.AddWithValue("@FlagValue", df)
                If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command2.CommandText, AppSettings.ConnectionStatus, SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    MsgBox(AppSettings.ConnectionStatus)
                End If
                Call RefreshTaxonomyData()
            End If
        Catch oqa As Exception
            MsgBox(oqa.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same upsert pattern, but it writes the string flgname into the COA column.
    ''' </summary>
    Private Sub SaveNodeWithText(ByVal flgname As String, ByVal dg As TreeGridNode)
        Try
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, UserName, Password)
            Dim dl As String = CStr(dg.Tag(0))
            If _dataSet.Tables("TaxonomyData").Select("DisplayName = '" & ToStr(dl) & "'").Length > 0 Then
                _command2 = New OleDbCommand
                _command2.CommandText = "Update ReportTemplate Set COA = @Flag Where DisplayName = @Displayname"
                Dim ror As OleDbParameter = _command2.Parameters.AddWithValue("@Flag", flgname)
                Dim ose As OleDbParameter = _command2.Parameters.AddWithValue("@Displayname", dl)
                If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command2.CommandText, AppSettings.ConnectionStatus, SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    MsgBox(AppSettings.ConnectionStatus)
                End If
                Call RefreshTaxonomyData()
            Else
                _command2 = New OleDbCommand
                _command2.CommandText = "insert into ReportTemplate(DisplayName,COA) values(@Displayname,@Flag)"
                Dim ose As OleDbParameter = _command2.Parameters.AddWithValue("@Displayname", dl)
                Dim ror As OleDbParameter = _command2.Parameters.AddWithValue("@Flag", flgname)
                If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command2.CommandText, AppSettings.ConnectionStatus, SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    MsgBox(AppSettings.ConnectionStatus)
                End If
                Call RefreshTaxonomyData()

            End If
        Catch oqa As Exception
            MsgBox(oqa.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns column 7 of the first TaxonomyData row with this node's DisplayName, passed through
    ''' Clean and NumberConverter.Format and then CInt. It returns 0 when no row matches. The Select
    ''' runs twice on a hit.
    ''' </summary>
    Private Function ReadNodeInteger(ByVal df As TreeGridNode) As Integer
        Dim dm As String = CStr(df.Tag(0))
        If _dataSet.Tables("TaxonomyData").Select("DisplayName = '" & ToStr(dm) & "'").Length > 0 Then
            Return CInt(NumberConverter.Format(Clean(_dataSet.Tables("TaxonomyData").Select("DisplayName = '" & ToStr(dm) & "'")(0).Item(7))))
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Reads column 3 of the first matching TaxonomyData row through Clean. It returns an empty
    ''' string when no row matches.
    ''' </summary>
    Private Function ReadNodeText(ByVal df As TreeGridNode) As String
        Dim dm As String = CStr(df.Tag(0))
        If _dataSet.Tables("TaxonomyData").Select("DisplayName = '" & ToStr(dm) & "'").Length > 0 Then
            Return CStr(Clean(_dataSet.Tables("TaxonomyData").Select("DisplayName = '" & ToStr(dm) & "'")(0).Item(3)))
        End If
        Return ""

    End Function
    Private Sub OnEditNodeClick(sender As Object, e As System.EventArgs)
        SaveNodeAsChild(2, tgv_Taxonomy.CurrentNode)
    End Sub
    Private Function IsLevelOneCode(ByVal df As Integer) As Boolean
        ' A ReportTemplate row with this HierarchyId must exist, since indexing (0) on an empty
        ' Select result throws IndexOutOfRangeException. String.Contains is case-sensitive, so
        ' "opd" does not match.
        If Clean(_dataSet.Tables("ReportTemplate").Select("HierarchyId = " & df.ToString())(0).Item(3)).ToString().Contains("OPD") Then
            Return True
        End If
        Return False
    End Function
    Private Function IsLevelTwoCode(ByVal df As Integer) As Boolean
        ' Same lookup as IsLevelOneCode, testing column 3 for "GRP" instead of "OPD".
        If Clean(_dataSet.Tables("ReportTemplate").Select("HierarchyId = " & df.ToString())(0).Item(3)).ToString().Contains("GRP") Then
            Return True
        End If
        Return False

    End Function

End Class
