' Lets the user map a taxonomy node to other taxonomy elements and stores that mapping in the
' Cust_Cal_Link table. SendOption or a selection change in tgv_taxonomy sets the shared fields
' _dataSet, _parentNode and _calendarId. ApplyGridSelections then fills CalculationGrid, either
' from saved Element_List rows for that id or from the node's siblings. A mouse-down on the grid
' appends the current taxonomy node, and SaveChanges and OnDeleteClick write to the database
' before ReloadDataSet replaces _dataSet. Typing in TextBox1 filters ReferenceCells into
' _dataTable6 and rebuilds the tree from it.
Imports System.Data.OleDb
Imports GenericDataGridView
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_CustomCalSchema
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the data set and the chosen node, rebuilds the full tree, then selects the chosen
    ''' node using the path string kept in _hashtable3 under its id. Any failure in those steps is
    ''' ignored, but the grid is still made editable and rebuilt, so _dataSet has to be set before
    ''' ApplyGridSelections reads it.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal nd As TreeGridNode)
        Try

            _dataSet = ds
            _parentNode = nd
            ' Tag(0) holds the id used as the schema key in every query below; Tag(1) only feeds
            ' the label.
            _calendarId = CStr(nd.Tag(0))
            PopulateTree(Nothing)
            Label1.Text = CStr(LS(44) & nd.Tag(1))

            SelectNodeByPath(CStr(_hashtable3(_calendarId)), _calendarId, True, True)

        Catch ex As Exception
        End Try
        tgv_taxonomy.ReadOnly = False
        ApplyGridSelections()
    End Sub


#Region "Add Mapping Information"
    ''' <summary>
    ''' Returns True unless the loop finds a conflict. An empty grid returns True, so the
    ''' mouse-down handler can add the first row.
    ''' </summary>
    Private Function HasConflictingRows() As Boolean
        Dim CanAdd As Boolean = True

        For Each r As DataGridViewRow In CalculationGrid.Rows
            'check if given tag node is repeating 
            If tgv_taxonomy.CurrentNode.Tag = r.Tag Then
                Dim msgbRes As MsgBoxResult = MsgBox(RM.GetString("alert_mapped_earlier"))
                CanAdd = False
                Exit For
            End If

            ' This test does not use the row, so on the first pass it blocks mapping the node
            ' being mapped to itself.
            If tgv_taxonomy.CurrentNode.Tag = _parentNode.Tag Then
                Dim msgbRes As MsgBoxResult = MsgBox(RM.GetString("alert_mapping_same"))
                CanAdd = False
                Exit For
            End If

            CanAdd = True
        Next
        Return CanAdd
    End Function


    ''' <summary>
    ''' Rebuilds CalculationGrid from scratch. When Element_List already has rows whose schema
    ''' equals _calendarId, the saved mapping is shown and the button gets its edit label;
    ''' SaveChanges makes the same check to decide whether to delete before inserting. Otherwise
    ''' candidate rows are proposed from the siblings of _parentNode, all unchecked.
    ''' </summary>
    Private Sub ApplyGridSelections()
        CalculationGrid.Rows.Clear()

        If _dataSet.Tables("Element_List").Select("schema ='" & ToStr(_calendarId) & "'").Length > 0 Then
            btn_Save.Text = RM.GetString("mnu_Edit")
            For Each drs As DataRow In _
                _dataSet.Tables("Element_List").Select("schema ='" & ToStr(_calendarId) & "'")
                Dim rw As Integer = CalculationGrid.Rows.Add()
                Dim drw As DataGridViewRow = CalculationGrid.Rows(CalculationGrid.Rows.Count - 1)

                drw.Cells(0).Value = drs("element_name")
                ' Column 1 is the header checkbox: role_id 1 shows as checked, any other value as
                ' unchecked.
                If drs("role_id") = 1 Then
                    drw.Cells(1).Value = True
                Else
                    drw.Cells(1).Value = False
                End If
                ' The saved link is wrapped in an ArrayList, the same shape
                ' OnCalendarGridMouseDown gives new rows, and SaveChanges passes the row Tag as
                ' the Link value.
                drw.Tag = New ArrayList
                drw.Tag.Add(drs("link"))

            Next
        Else
            For Each ChildNode As TreeGridNode In _parentNode.Parent.Nodes
                ' Siblings are matched by displayed name, so any sibling sharing the mapped node's
                ' name is skipped as well. A leaf sibling is added with its own Tag; a sibling
                ' with children contributes only through AddLastChildRow.
                If Not (ChildNode.Cells(intNodeNameColumn).Value = _parentNode.Cells(intNodeNameColumn).Value) Then
                    If Not ChildNode.HasChildren Then
                        Dim rw As Integer = CalculationGrid.Rows.Add()
                        Dim drw As DataGridViewRow = CalculationGrid.Rows(CalculationGrid.Rows.Count - 1)

                        drw.Cells(0).Value = ChildNode.Cells(intNodeNameColumn).Value
                        drw.Cells(1).Value = False
                        drw.Tag = ChildNode.Tag
                    Else
                        AddLastChildRow(ChildNode)
                    End If
                End If
            Next
            btn_Save.Text = RM.GetString("btn_Save")
        End If
    End Sub

    ''' <summary>
    ''' Adds one row for the last child of tr, and only when that child is a leaf. For example, a
    ''' node with children A, B, C yields a row for C, and none at all if C has children of its own.
    ''' </summary>
    Private Sub AddLastChildRow(ByVal tr As TreeGridNode)
        If tr.Nodes.Count > 0 Then
            Dim tn As TreeGridNode = tr.Nodes(tr.Nodes.Count - 1)

            If Not tn.HasChildren Then
                Dim rw As Integer = CalculationGrid.Rows.Add()
                Dim drw As DataGridViewRow = CalculationGrid.Rows(CalculationGrid.Rows.Count - 1)

                drw.Cells(0).Value = tn.Cells(intNodeNameColumn).Value
                drw.Cells(1).Value = False
                drw.Tag = tn.Tag
            End If
        End If
    End Sub


    Private Sub OnTaxonomyKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tgv_taxonomy.KeyDown
        ' Ctrl+NumPad8 expands the current node and its whole subtree.
        If e.Control And e.KeyCode = Keys.NumPad8 Then
            If Not tgv_taxonomy.CurrentNode Is Nothing Then
                ExpandAllNodes(tgv_taxonomy.CurrentNode) 'keyboard shortcut for total expansion
            End If
        End If
    End Sub

    ''' <summary>
    ''' Expands tg before recursing, so each parent is open before its children are visited;
    ''' recursion depth equals subtree depth.
    ''' </summary>
    Private Sub ExpandAllNodes(ByVal tg As TreeGridNode)
        Dim bol As Boolean = tg.Expand()
        For Each tgn As TreeGridNode In tg.Nodes
            ExpandAllNodes(tgn)
        Next
    End Sub

    ''' <summary>
    ''' Any mouse-down on the grid, with any button, appends the current taxonomy node when
    ''' HasConflictingRows returns True. The new row's checkbox is left unset, and its Tag is an
    ''' ArrayList holding the node's Tag(0). Any exception, such as when no node is current, ends
    ''' the handler without a message.
    ''' </summary>
    Private Sub OnCalendarGridMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CalculationGrid.MouseDown

        Try
            If HasConflictingRows() Then 'if existing tag not found add tag to the mapping list
                Dim rw As Integer = CalculationGrid.Rows.Add()
                Dim drw As DataGridViewRow = CalculationGrid.Rows(CalculationGrid.Rows.Count - 1)
                drw.Cells(0).Value = tgv_taxonomy.CurrentNode.Cells(intNodeNameColumn).Value
                drw.Tag = New ArrayList
                drw.Tag.Add(tgv_taxonomy.CurrentNode.Tag(0))
            End If


        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads a fresh Element_List through GetElementlistToMapCal so that ApplyGridSelections and
    ''' SaveChanges see the rows just written. The old set is kept first because its other tables
    ''' are copied over after the load.
    ''' </summary>
    Private Sub ReloadDataSet()
        Dim previousDataSet As DataSet = _dataSet
        _dataSet = New DataSet

        ' AppSettings.Original chooses which database file under the app path is opened;
        ' SaveChanges makes the same choice.
        If AppSettings.Original = "ACCESS" Then
            _remoteServer.InitialiseConn(AppSettings.Connection, GetAccessString() & GetAppPath() & DBF.Bassa_JJ, GetAppPath(), 0)
        Else
            _remoteServer.InitialiseConn(AppSettings.Connection, GetAccessString() & GetAppPath() & DBF.JJ, GetAppPath(), 0)
        End If

        _remoteServer.GetDataSet(AppSettings.Connection, "GetElementlistToMapCal", AppSettings.ConnectionStatus, _dataSet, "Element_List")
        ' Tables other than Element_List are carried over from the previous set.
        If Not previousDataSet Is Nothing Then
            For Each tbl As DataTable In previousDataSet.Tables
                If tbl.TableName <> "Element_List" AndAlso Not _dataSet.Tables.Contains(tbl.TableName) Then
                    _dataSet.Tables.Add(tbl.Copy())
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Walks tgv_taxonomy along a path of child indexes. If the node it reaches has a Tag(0)
    ''' containing HeadingNode, it can make that node the current cell. Segments are read from last
    ''' to first: the last non-empty one picks a root node, and each earlier one picks a child index
    ''' below the node reached so far. For example, segments 2, 0, 3 give root 3, then its child 0,
    ''' then that node's child 2. Empty segments are skipped, and non-numeric ones become index 0
    ''' through Val.
    ''' </summary>
    Private Sub SelectNodeByPath(ByVal NodeTag As String, ByVal HeadingNode As String, Optional ByVal SetFocusOnNode As Boolean = False,
                                Optional ByVal AllExpandedCommand As Boolean = True)

        Dim NodeTagArr As Array = NodeTag.Split(CChar(intTagDelimiterNextLevel)) 'start from firstnode and traverse downwards

        Dim CurrentNode As TreeGridNode = Nothing

        For NodeCount As Integer = NodeTagArr.Length - 1 To 0 Step -1
            If NoString(Clean(NodeTagArr.GetValue(NodeCount))) <> "" Then
                If Not CurrentNode Is Nothing Then
                    ' A node without children where segments remain shows a message, and the walk
                    ' stays on that node.
                    If Not CurrentNode.HasChildren Then
                        Dim state As System.Windows.Forms.DialogResult = MessageBox.Show(RM.GetString("msg_nocal"))
                    Else
                        ' Each level is expanded before its child is taken, so the target's row is
                        ' shown in the grid.
                        Dim s As Boolean = CurrentNode.Expand()
                        CurrentNode = CurrentNode.Nodes(CInt(Val(NodeTagArr.GetValue(NodeCount))))
                    End If
                Else
                    CurrentNode = tgv_taxonomy.Nodes(CInt(Val(NodeTagArr.GetValue(NodeCount)))) 'get the root node from collection of rootnode 
                End If
            End If
        Next

        If Trim(CStr(CurrentNode.Tag(0))).Contains(Trim(NoString(Clean(HeadingNode)))) Then
            If AllExpandedCommand Then
                Dim i As Integer = _arrayList2.IndexOf(CurrentNode)
            End If
            If SetFocusOnNode Then
                tgv_taxonomy.CurrentCell = CurrentNode.Cells(intNodeNameColumn)
                ' Scrolls so the row above the target is the first visible row; Math.Max keeps the
                ' index at 0 when the target is the first row.
                tgv_taxonomy.FirstDisplayedScrollingRowIndex = Math.Max(0, CurrentNode.Cells(intNodeNameColumn).RowIndex - 1)
            End If
        End If

    End Sub

#End Region

#Region "Save Mapping and other dialogue click events"


    ''' <summary>
    ''' Inserts one Cust_Cal_Link row for each grid row whose name is non-empty or whose checkbox is
    ''' set. A checked row gets Role_Id header, and an unchecked one gets element. When Element_List
    ''' already has rows for _calendarId, rows whose link equals the id are deleted first.
    ''' </summary>
    Private Sub SaveChanges(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            'save element to table
            Dim count As Integer = 0
            If AppSettings.Original = "ACCESS" Then
                _remoteServer.InitialiseConn(AppSettings.Connection, GetAccessString() & GetAppPath() & DBF.Bassa_JJ, GetAppPath(), 0)
            Else
                _remoteServer.InitialiseConn(AppSettings.Connection, GetAccessString() & GetAppPath() & DBF.JJ, GetAppPath(), 0)
            End If

            If _dataSet.Tables("Element_List").Select("schema ='" & ToStr(_calendarId) & "'").Length > 0 Then
                Try
                    Dim deleteCommand As New OleDbCommand
                    deleteCommand.CommandText = "Delete From Cust_Cal_Link Where link = @A"
                    deleteCommand.Parameters.AddWithValue("@A", ToStr(_calendarId))
                    ' The inserts run only if the delete affected rows or ConnectionStatus is
                    ' empty; zero affected rows with an empty status still counts as success.
                    If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, deleteCommand.CommandText, AppSettings.ConnectionStatus, GetOleDBParameterValues(deleteCommand))) > 0 _
                        Or NoString(AppSettings.ConnectionStatus) = "" Then

                        For Each brow As DataGridViewRow In CalculationGrid.Rows
                            If NoString(brow.Cells(0).Value) <> "" Or brow.Cells(1).Value = True Then

                                _command = New OleDbCommand
                                _command.CommandText = "insert into Cust_Cal_Link (Schema, Link, Role_Id) values (@A,@B,@C)"
                                Dim A As OleDbParameter = _command.Parameters.Add("@A", _calendarId)
                                Dim B As OleDbParameter = _command.Parameters.Add("@B", brow.Tag)
                                If brow.Cells(1).Value = True Then
                                    Dim C As OleDbParameter = _command.Parameters.Add("@C", "header")
                                ElseIf brow.Cells(1).Value = False Then
                                    Dim C As OleDbParameter = _command.Parameters.Add("@C", "element")
                                End If


                                ' count keeps only the latest insert's result, so the refresh and
                                ' message below depend on the last written row. For example, with
                                ' three rows where the third insert returns 0, count ends at 0 and
                                ' nothing is refreshed, although two rows were stored.
                                count = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command.CommandText, AppSettings.ConnectionStatus, GetOleDBParameterValues(_command)))
                                If Not (count > 0 Or NoString(AppSettings.ConnectionStatus) = "") Then
                                    Dim rs As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus)
                                End If
                            End If
                        Next

                        If count > 0 Then
                            RefreshtaxonomyNode(GetNodeChildren(_parentNode), New Object() {})
                            Dim rs As MsgBoxResult = MsgBox(RM.GetString("msg_mapmodified"))

                        End If
                    Else
                        Dim rs As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus)
                    End If

                Catch ex As Exception
                    Dim rs As MsgBoxResult = MsgBox(ex.Message)
                End Try
            Else
                ' No saved rows exist for this id, so the same inserts run without the delete.
                For Each brow As DataGridViewRow In CalculationGrid.Rows
                    If NoString(brow.Cells(0).Value) <> "" Or brow.Cells(1).Value = True Then

                        _command = New OleDbCommand
                        _command.CommandText = "insert into Cust_Cal_Link (Schema, Link, Role_Id) values (@A,@B,@C)"
                        Dim A As OleDbParameter = _command.Parameters.Add("@A", _calendarId)
                        Dim B As OleDbParameter = _command.Parameters.Add("@B", brow.Tag)
                        If brow.Cells(1).Value = True Then
                            Dim C As OleDbParameter = _command.Parameters.Add("@C", "header")
                        ElseIf brow.Cells(1).Value = False Then
                            Dim C As OleDbParameter = _command.Parameters.Add("@C", "element")
                        End If

                        count = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command.CommandText, AppSettings.ConnectionStatus, GetOleDBParameterValues(_command)))
                        If Not (count > 0 Or NoString(AppSettings.ConnectionStatus) = "") Then
                            Dim rs As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus)
                        End If
                    End If
                Next

                If count > 0 Then
                    RefreshtaxonomyNode(GetNodeChildren(_parentNode), New Object() {})
                    Dim rs As MsgBoxResult = MsgBox(RM.GetString("msg_mapmodified"))

                End If
            End If

        Catch ex As Exception
            Dim rs As MsgBoxResult = MsgBox(ex.Message)

        End Try

        ' Runs after both success and failure. _dataSet is replaced by a new set with a freshly
        ' loaded Element_List and copies of the other tables.
        ReloadDataSet()
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, deletes the mapping rows for _calendarId by matching the Schema
    ''' column. The connection here is opened from AppSettings.ConnectionString and SourcePath
    ''' rather than the app-path file used by SaveChanges.
    ''' </summary>
    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Reset.Click

        If MessageBox.Show(RM.GetString("msg_deletelist"), RM.GetString("alert_warning"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then

            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, GetAppPath(), 0)

            ' This removes the rows of Cust_Cal_Link for the current id. The
            ' reload and close that follow run whatever the result.
            Dim deleteCommand As New OleDbCommand
            deleteCommand.CommandText = "Delete From Cust_Cal_Link Where Schema = @A"
            deleteCommand.Parameters.AddWithValue("@A", ToStr(_calendarId))
            ' Zero affected rows with an empty ConnectionStatus counts as success; otherwise the
            ' status text is shown.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, deleteCommand.CommandText, AppSettings.ConnectionStatus, GetOleDBParameterValues(deleteCommand))) > 0 Or NoString(AppSettings.ConnectionStatus) = "" Then

            Else
                Dim rs As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus)
            End If

            ReloadDataSet()
            Me.Close()
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Recursively copies the ReferenceCells rows whose ReferenceRowID is ReferenceObjID, in
    ''' ReferenceID order, into _dataTable6, then descends through each copied row's ReferenceID.
    ''' _hashtable4 records every DtsType already taken, so across the whole recursion only the
    ''' first row for each DtsType is kept. Both fields must already exist, as ApplyFilter creates
    ''' them.
    ''' </summary>
    Private Sub LoadRowsByParent(ByVal ReferenceObjID As Integer)
        Dim dr() As DataRow = _dataSet.Tables("ReferenceCells").Select("ReferenceRowID = " & ReferenceObjID.ToString(), "ReferenceID")

        Dim primaryDR As DataRow
        Dim dtr As DataRow

        For primaryCount As Integer = 0 To dr.Length - 1
            primaryDR = dr(primaryCount)
            ' A Hashtable returns Nothing for a missing key, so this tests whether the DtsType is
            ' new.
            If _hashtable4(Trim(CStr(primaryDR("DtsType")))) Is Nothing Then
                _hashtable4.Add(Trim(CStr(primaryDR("DtsType"))), Trim(CStr(primaryDR("DtsType"))))

                dtr = _dataTable6.NewRow()
                For Each col As DataColumn In _dataSet.Tables("ReferenceCells").Columns
                    dtr(col.ColumnName) = primaryDR(col.ColumnName)
                Next

                ' The recursion runs before dtr is added, so descendants land in _dataTable6 ahead
                ' of the row that led to them.
                LoadRowsByParent(CInt(Val(primaryDR("ReferenceID"))))
                _dataTable6.Rows.Add(dtr)
            End If
        Next


    End Sub

#Region "clearsearch click event"

    ''' <summary>
    ''' Runs on every change to TextBox1. An empty TextBox1 restores the full tree. Otherwise, rows
    ''' whose rname contains the text of any of the four text boxes are taken in ReferenceID order,
    ''' one row per DtsType, and the tree is built from them. Changing only TextBox2 to TextBox4
    ''' does not rerun the filter.
    ''' </summary>
    Private Sub ApplyFilter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If NoString(TextBox1.Text) = "" Then

            PopulateTree(Nothing)
            Exit Sub
        End If

        _dataTable6 = New DataTable
        _hashtable4 = New Hashtable
        ' Clone copies only the columns, so _dataTable6 starts empty with the ReferenceCells
        ' schema; the new hashtable keeps earlier searches from hiding DtsTypes.
        _dataTable6 = _dataSet.Tables("ReferenceCells").Clone()

        Dim nds() As DataRow = _dataSet.Tables("ReferenceCells").Select("rname Like '%" & ToLikeStr(NoString(TextBox1.Text)) & "%' or rname Like '%" & ToLikeStr(TextBox2.Text) & "%' or rname like '%" & ToLikeStr(TextBox3.Text) & "%' or rname like '%" & ToLikeStr(TextBox4.Text) & "%'", "ReferenceID")


        For Each ndr As DataRow In nds 'start of the main loop
            If _hashtable4(Trim(CStr(ndr("DtsType")))) Is Nothing Then
                _hashtable4.Add(Trim(CStr(ndr("DtsType"))), Trim(CStr(ndr("DtsType"))))

                Dim newRow As DataRow = _dataTable6.NewRow()
                For Each col As DataColumn In _dataSet.Tables("ReferenceCells").Columns
                    newRow(col.ColumnName) = ndr(col.ColumnName)
                Next

                _dataTable6.Rows.Add(newRow)
            End If


        Next

        BuildTaxonomyTree(_dataTable6)


    End Sub
#End Region

#Region "Load Selected Node"


    ''' <summary>
    ''' Each selection change makes the new current node the mapped node and rebuilds the grid for
    ''' it; the label shows the id itself, where SendOption shows Tag(1). If no node is current, the
    ''' fields keep their previous values, but the grid is still rebuilt.
    ''' </summary>
    Private Sub OnTaxonomySelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tgv_taxonomy.SelectionChanged

        Try

            _parentNode = tgv_taxonomy.CurrentNode
            _calendarId = CStr(tgv_taxonomy.CurrentNode.Tag(0))
            Label1.Text = LS(44) & _calendarId

        Catch ex As System.Exception

        End Try
        tgv_taxonomy.ReadOnly = False
        ApplyGridSelections()
    End Sub

#End Region

End Class
