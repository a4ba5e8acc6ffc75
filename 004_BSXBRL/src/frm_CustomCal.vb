' Shows rows of a dataset as a tree in a grid on the left. Clicking a node lists its qualifying
' sibling nodes in CalendarGrid, where each sibling can be ticked as add or subtract. Saving runs
' one statement keyed by the clicked node's name, then one parameterized command per ticked row
' with weight 1 or -1, and reloads a stored table from the remote server. SendOption must run
' before the form loads, because Load and the fill routines read the dataset and grid it supplies.
' The clicked node (_CpNde), the path map (_nodePaths) and the remote connection (_RmtCal) are
' shared across these steps.
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports RemoteClass
Public Class frm_CustomCal
    ''' <summary>
    ''' Rebuilt by each fill routine. It maps a row value to the node's FullIndexPath. Hashtable.Add
    ''' throws on a duplicate key, and the fill routine's inner Try catches it, so that node keeps
    ''' its cells and children but gets no entry.
    ''' </summary>
    Dim _nodePaths As Hashtable
    ''' <summary>
    ''' Supplied by SendOption. It holds the tree source tables and the stored table that the cell
    ''' click checks and LoadRemoteServer refills.
    ''' </summary>
    Dim _dataSet As DataSet
    Dim _accountName As String = ""
    Dim _path As String = ""
    Dim _current As Boolean = False
    ''' <summary>
    ''' When non-empty, FillTaxonomyTree passes it to FillCalCal so the top-level child filter
    ''' carries an extra condition built from it.
    ''' </summary>
    Dim _loadTree As String = ""
    ''' <summary>
    ''' Overwritten by each filled row that passes the check in the fill routines, so after a fill
    ''' it holds the value from the last such row.
    ''' </summary>
    Dim _elementType As String = ""
    ''' <summary>
    ''' Set on every cell click before any early exit, so Save always acts on the most recently
    ''' clicked node, even when that click added no grid rows.
    ''' </summary>
    Dim _CpNde As TreeGridNode = Nothing
    Dim _remote As New RemoteServer
    Dim _text As String = ""
    Dim _level As Integer = 0
    ''' <summary>
    ''' Used by Save and Reset, and passed to LoadRemoteServer for the reload. InitialiseConn is
    ''' called on it before each use.
    ''' </summary>
    Dim _RmtCal As New RemoteServer

    ''' <summary>
    ''' Must be called before the form is shown, since Load reads _dataSet. Places the given tree
    ''' grid in the left split panel and sets its properties. Any exception during that setup is
    ''' caught and ignored, so the five fields below are stored either way.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal pth As String, ByVal AccNme As String, ByVal LoadTree As String, Optional ByVal Curr As Boolean = False, Optional ByVal tgv As AdvancedDataGridView.TreeGridView = Nothing)
        tgv_taxonomy = New AdvancedDataGridView.TreeGridView
        Try
            tgv_taxonomy = tgv
            SplitContainer1.Panel1.Controls.Add(tgv_taxonomy)
            tgv_taxonomy.AllowUserToAddRows = False
            tgv_taxonomy.AllowUserToDeleteRows = False
            tgv_taxonomy.ChangeEscape = True
            tgv_taxonomy.DataColumns = Nothing
            tgv_taxonomy.DataColumnsTable = Nothing
            tgv_taxonomy.DataConnection = Nothing
            tgv_taxonomy.Dock = System.Windows.Forms.DockStyle.Fill
            tgv_taxonomy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystrokeOrF2
            tgv_taxonomy.ImageList = Nothing
            tgv_taxonomy.Location = New System.Drawing.Point(0, 0)
            tgv_taxonomy.Name = "tgv_taxonomy"
            tgv_taxonomy.Size = New System.Drawing.Size(319, 741)
            tgv_taxonomy.TabIndex = 0
            tgv_taxonomy.TriCheck = True
            ' Ends initialization through ISupportInitialize once all of the grid's properties are
            ' set.
            CType(tgv_taxonomy, System.ComponentModel.ISupportInitialize).EndInit()
        Catch ex As Exception
        End Try
        _loadTree = LoadTree
        _dataSet = ds
        _accountName = AccNme
        _current = Curr
        _path = pth
    End Sub

    ''' <summary>
    ''' Called by Load only when SendOption supplied no dataset.
    ''' </summary>
    Private Sub LoadData()
    End Sub

    ''' <summary>
    ''' Empties one table of _dataSet and asks the remote object to refill it with GetDataSet, using
    ''' a looked-up command text. Save calls it with _RmtCal after initialising its connection.
    ''' </summary>
    Private Sub LoadRemoteServer(Optional ByVal remote As RemoteClass.RemoteServer = Nothing)
        If remote Is Nothing Then
            remote.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetPath(), 0)
        End If
        ' Clears the rows before the refill, so after this call the table holds only what the
        ' refill adds.
        _dataSet.Tables(App.ManifestDataHolder.GetString2(307736)).Rows.Clear()
        remote.GetDataSet(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(307689), App.AppSettings.ConnectionStatus, _dataSet, App.ManifestDataHolder.GetString2(307736))
    End Sub

    ''' <summary>
    ''' Follows a dot-separated index path from its last segment to its first. The last non-blank
    ''' segment indexes a root node, and each earlier segment indexes a child of the node found so
    ''' far. For example, "2.0" takes root 0 and then that root's child 2. Blank segments are
    ''' skipped, so "2.0." gives the same node. Val turns a non-numeric segment into 0.
    ''' </summary>
    Private Sub SelectNodeByPath(ByVal xmlpath As String, ByVal act As String, Optional ByVal bl As Boolean = False)
        Dim arr As Array = xmlpath.Split("."c)
        Dim nde As TreeGridNode = Nothing
        For i As Integer = arr.Length - 1 To 0 Step -1
            If Trim(App.SessionState.Clean(arr.GetValue(i))) <> "" Then
                If Not (nde Is Nothing) Then
                    ' Expands each ancestor so the target node's row is shown in the grid. A
                    ' collapsed node's children have no displayed row to select or scroll to.
                    Dim bL1 As Boolean = nde.Expand()
                    nde = nde.Nodes(CInt(Val(arr.GetValue(i))))
                Else
                    nde = tgv_taxonomy.Nodes(CInt(Val(arr.GetValue(i))))
                End If
            End If
        Next
        ' The node is selected and scrolled to the top only if its first cell equals act and bl is
        ' True. Otherwise the walk only expands the ancestors.
        If nde.Cells(0).Value = act Then
            If bl Then
                tgv_taxonomy.CurrentCell = nde.Cells(0)
                tgv_taxonomy.FirstDisplayedScrollingRowIndex = nde.Cells(0).RowIndex
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the tree and the path map, then adds one root per selected row and fills each root's
    ''' descendants through FillNodeBalanceType.
    ''' </summary>
    Private Sub FillBalanceTree()
        tgv_taxonomy.Nodes.Clear()
        _nodePaths = New Hashtable
        Dim selectedRows As DataRow() = _dataSet.Tables(App.ManifestDataHolder.GetString2(26277)).Select(App.ManifestDataHolder.GetString2(26001))

        For Each Row As DataRow In selectedRows
            Try
                Dim nd As TreeGridNode = tgv_taxonomy.Nodes.Add("")
                ' Points at the first root node. With a single selected row, that is the node just
                ' added.
                Dim currentnode As TreeGridNode = tgv_taxonomy.Nodes(0)
                Dim trv As New TreeNode
                ' Tag is an ArrayList. Index 0 holds the value the cell click tests as Tag(0) and
                ' Save uses to find the source row. Index 1 holds a second row value.
                currentnode.Tag = New ArrayList
                currentnode.Tag.Add(Row(App.ManifestDataHolder.GetString2(26016)))
                currentnode.Tag.Add(Row(App.ManifestDataHolder.GetString2(218176)))
                trv.ToolTipText = CStr(Row(App.ManifestDataHolder.GetString2(26016)))
                ' Adds an empty child node before the real children, so this root's first child is
                ' blank.
                currentnode.Nodes.Add(New TreeGridNode)
                Try
                    ' Wrapped in its own Try so a failed cell assignment still lets the children
                    ' be filled.
                    currentnode.Cells(0).Value = Row(App.ManifestDataHolder.GetString2(21130))
                Catch ex As Exception
                End Try
                currentnode.ImageIndex = 0
                ' Passes a looked-up string as LoadTree, so only the top-level select uses the
                ' filtered branch. The recursion passes "" for deeper levels.
                FillNodeBalanceType(Row, currentnode, _dataSet.Tables(App.ManifestDataHolder.GetString2(26277)), App.ManifestDataHolder.GetString2(219316), 0)
            Catch ex As Exception
            End Try
        Next

        Dim bl As Boolean = tgv_taxonomy.Nodes(0).Expand()
    End Sub

    ''' <summary>
    ''' Builds the tree the same way as FillBalanceTree, but from another table and with FillCalCal,
    ''' which narrows the top level by _loadTree. Unlike FillBalanceTree, it does not expand the
    ''' root afterwards.
    ''' </summary>
    Public Sub FillTaxonomyTree()
        tgv_taxonomy.Nodes.Clear()
        _nodePaths = New Hashtable

        Dim selectedRows As DataRow() = _dataSet.Tables(App.ManifestDataHolder.GetString2(20559)).Select(App.ManifestDataHolder.GetString2(394306))

        For Each Row As DataRow In selectedRows
            Try
                Dim nd As TreeGridNode = tgv_taxonomy.Nodes.Add(App.ManifestDataHolder.GetString2(76340))
                Dim currentnode As TreeGridNode = tgv_taxonomy.Nodes(0)
                Dim trv As New TreeNode
                trv.Name = CStr(Row(App.ManifestDataHolder.GetString2(21130)))
                trv.Text = trv.Name
                currentnode.Tag = New ArrayList
                currentnode.Tag.Add(Row(App.ManifestDataHolder.GetString2(26016)))
                currentnode.Tag.Add(Row(App.ManifestDataHolder.GetString2(218176)))
                trv.ToolTipText = CStr(Row(App.ManifestDataHolder.GetString2(26016)))
                Try
                    currentnode.Cells(0).Value = trv.Name
                Catch ex As Exception
                End Try
                currentnode.ImageIndex = 0
                FillCalCal(Row, currentnode, _dataSet.Tables(App.ManifestDataHolder.GetString2(20559)), _loadTree)
            Catch ex As Exception
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Recursive fill. It selects rows of dt whose filter joins a looked-up prefix with the parent
    ''' row's Tag(0) column value, sorted by a looked-up expression, and adds one child node per row
    ''' before recursing into it. Only the top call can apply LoadTree, because each recursion
    ''' passes "". The outer Try means a filter that fails to parse leaves this subtree empty
    ''' without any error.
    ''' </summary>
    Private Sub FillNodeBalanceType(ByVal dr As DataRow, ByVal pNode As TreeGridNode, ByVal dt As DataTable, Optional ByVal LoadTree As String = "", Optional ByVal cnt As Integer = 0)
        Try
            Dim drs() As DataRow
            If LoadTree = "" Then
                drs = dt.Select(CStr(App.ManifestDataHolder.GetString2(26021) & dr(App.ManifestDataHolder.GetString2(26016))), App.ManifestDataHolder.GetString2(128608))
            Else
                drs = dt.Select(CStr(App.ManifestDataHolder.GetString2(219526) & LoadTree & App.ManifestDataHolder.GetString2(394337) & dr(App.ManifestDataHolder.GetString2(26016))), App.ManifestDataHolder.GetString2(128608))
            End If

            For Each Row As DataRow In drs
                Try
                    Dim nd As TreeGridNode = pNode.Nodes.Add("")
                    ' The last child is the one just added by the line above.
                    Dim currentnode As TreeGridNode = pNode.Nodes(pNode.Nodes.Count - 1)
                    Dim ar As String = Trim(CStr(Row(App.ManifestDataHolder.GetString2(21130))))
                    currentnode.Tag = New ArrayList
                    currentnode.Tag.Add(Row(App.ManifestDataHolder.GetString2(26016)))

                    If LCase(Trim(App.SessionState.Clean(Row(App.ManifestDataHolder.GetString2(219576))))) = App.ManifestDataHolder.GetString2(19952) Then
                        _elementType = CStr(Row(App.ManifestDataHolder.GetString2(27604)))
                        ' Keeps the text after the first occurrence of a looked-up separator. If
                        ' the separator is absent, IndexOf returns -1 and Substring(0) keeps the
                        ' whole name. If the separator sits at index 3, Substring(4) keeps only
                        ' the text after it.
                        ar = Trim(ar.Substring(ar.IndexOf(App.ManifestDataHolder.GetString2(26361)) + 1))
                    End If

                    Try
                        currentnode.Cells(0).Value = ar
                        ' Stored in lower case, because the cell click compares this cell in lower
                        ' case.
                        currentnode.Cells(1).Value = LCase(Trim(CStr(Row(App.ManifestDataHolder.GetString2(27604)))))
                        ' Copied into GridLabelColumn when this node is listed in CalendarGrid.
                        currentnode.Cells(2).Value = Trim(CStr(Row(App.ManifestDataHolder.GetString2(79519))))
                        If Trim(App.SessionState.Clean(Row(App.ManifestDataHolder.GetString2(21113)))) <> "" Then
                            ' Only rows with a non-blank value in this column get a map entry.
                            _nodePaths.Add(Row(App.ManifestDataHolder.GetString2(21113)), tgv_taxonomy.FullIndexPath(currentnode))
                        End If
                    Catch ex As Exception
                    End Try

                    ' Passes "" as LoadTree, so deeper levels use the unfiltered branch. cnt is
                    ' passed but not read.
                    FillNodeBalanceType(Row, currentnode, dt, "", _level)
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Recursive fill like FillNodeBalanceType, but each child filter is built from two column
    ''' values of the parent row. This method has no outer Try. If Select fails, the exception goes
    ''' to the caller's per-row Try: FillTaxonomyTree then skips that root's subtree, and a
    ''' recursive call ends only that parent's children.
    ''' </summary>
    Private Sub FillCalCal(ByVal dr As DataRow, ByVal pNde As TreeGridNode, ByVal dt As DataTable, Optional ByVal LoadTree As String = "")
        Dim drs() As DataRow
        If LoadTree = "" Then
            drs = dt.Select(App.ManifestDataHolder.GetString2(360108) & CStr(dr(App.ManifestDataHolder.GetString2(27604))) & App.ManifestDataHolder.GetString2(387904) & CStr(dr(App.ManifestDataHolder.GetString2(28060))) & App.ManifestDataHolder.GetString2(12688), App.ManifestDataHolder.GetString2(128608))
        Else
            drs = dt.Select(App.ManifestDataHolder.GetString2(219526) & LoadTree & App.ManifestDataHolder.GetString2(387949) & CStr(dr(App.ManifestDataHolder.GetString2(27604))) & App.ManifestDataHolder.GetString2(387904) & CStr(dr(App.ManifestDataHolder.GetString2(28060))) & App.ManifestDataHolder.GetString2(12688), App.ManifestDataHolder.GetString2(128608))
        End If

        For Each Row As DataRow In drs
            Try
                Dim nd As TreeGridNode = pNde.Nodes.Add("")
                Dim currentnode As TreeGridNode = pNde.Nodes(pNde.Nodes.Count - 1)
                Dim ar As String = Trim(CStr(Row(App.ManifestDataHolder.GetString2(21130))))
                currentnode.Tag = New ArrayList
                currentnode.Tag.Add(Row(App.ManifestDataHolder.GetString2(26016)))

                If LCase(Trim(App.SessionState.Clean(Row(App.ManifestDataHolder.GetString2(219576))))) = App.ManifestDataHolder.GetString2(19952) Then
                    _elementType = CStr(Row(App.ManifestDataHolder.GetString2(27604)))
                    ' Same separator rule as in FillNodeBalanceType. A missing separator leaves
                    ' the name unchanged.
                    ar = Trim(ar.Substring(ar.IndexOf(App.ManifestDataHolder.GetString2(26361)) + 1))
                End If

                Try
                    currentnode.Cells(0).Value = ar
                    currentnode.Cells(1).Value = LCase(Trim(CStr(Row(App.ManifestDataHolder.GetString2(27604)))))
                    currentnode.Cells(2).Value = Trim(CStr(Row(App.ManifestDataHolder.GetString2(79519))))
                    If Trim(App.SessionState.Clean(Row(App.ManifestDataHolder.GetString2(21113)))) <> "" Then
                        _nodePaths.Add(Row(App.ManifestDataHolder.GetString2(21113)), tgv_taxonomy.FullIndexPath(currentnode))
                    End If
                Catch ex As Exception
                End Try

                ' Recurses with "" so only the top level applies LoadTree.
                FillCalCal(Row, currentnode, dt, "")
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Closes the form on Escape. Keys pressed inside a child control reach this handler only when
    ''' the form's KeyPreview is enabled.
    ''' </summary>
    Private Sub frm_CustomCal_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the tree as soon as the form loads, using the dataset and grid from SendOption.
    ''' </summary>
    Private Sub frm_CustomCal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If _dataSet Is Nothing Then
            LoadData()
        End If
        FillBalanceTree()
    End Sub

    ''' <summary>
    ''' Climbs from the node toward the root and returns the first cell of the ancestor whose
    ''' parent's first cell equals the first root's first cell. For a path R &gt; A &gt; B &gt; C,
    ''' starting at C returns A's text. The match is by value, so an ancestor whose text equals the
    ''' root's text also stops the climb. Any exception while climbing returns "", which is the only
    ''' exit besides a match.
    ''' </summary>
    Private Function GetParentNode(ByVal CurrentNde As TreeGridNode) As String
        Dim pnde As TreeGridNode = CurrentNde
        Dim i As Integer = 0
        i = 0
        While (True)
            Try
                If pnde.Parent.Cells(0).Value = tgv_taxonomy.Nodes(0).Cells(0).Value Then
                    Return CStr(pnde.Cells(i).Value)
                Else
                    pnde = pnde.Parent
                End If
            Catch ex As Exception
                Return ""
            End Try
        End While
    End Function

    ''' <summary>
    ''' Rebuilds CalendarGrid for the clicked node from its siblings. It exits with the grid empty
    ''' if the node's Tag(0) lacks a looked-up substring, or if the looked-up table already has a
    ''' row for this node and its GetParentNode value.
    ''' </summary>
    Private Sub tgv_taxonomy_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles tgv_taxonomy.CellClick
        Try
            Dim prntNde As TreeGridNode = tgv_taxonomy.CurrentNode.Parent

            ' Cleared before the checks, so an early exit leaves the grid empty. Save then takes
            ' its no-rows branch.
            CalendarGrid.Rows.Clear()

            _CpNde = tgv_taxonomy.CurrentNode
            If LCase(CStr(tgv_taxonomy.CurrentNode.Tag(0))).Contains(App.ManifestDataHolder.GetString2(129509)) Then
                ' A non-empty match means the clicked node is itself already listed in that table,
                ' so no siblings are offered.
                If _dataSet.Tables(App.ManifestDataHolder.GetString2(82950)).Select(CStr(App.ManifestDataHolder.GetString2(360050) & tgv_taxonomy.CurrentNode.Cells(0).Value & App.ManifestDataHolder.GetString2(27805) & GetParentNode(tgv_taxonomy.CurrentNode) & App.ManifestDataHolder.GetString2(12688))).Length <> 0 Then Exit Sub
            Else
                Exit Sub
            End If

            For Each nde As TreeGridNode In prntNde.Nodes
                ' Compares by text, so the clicked node and any sibling with the same name are
                ' both skipped.
                If Not (nde.Cells(0).Value = tgv_taxonomy.CurrentNode.Cells(0).Value) Then
                    ' For a sibling whose type contains a looked-up marker and that has children,
                    ' the listed row is its first child whose type equals the sibling's type with
                    ' every occurrence of the marker removed. For example, a type made of T
                    ' followed by the marker picks the first child typed T.
                    If LCase(CStr(nde.Cells(1).Value)).Contains(App.ManifestDataHolder.GetString2(297260)) And nde.HasChildren Then

                        Dim row1 As TreeGridNode = Nothing

                        For Each nde2 As TreeGridNode In nde.Nodes
                            If LCase(CStr(nde2.Cells(1).Value)) = Replace(LCase(CStr(nde.Cells(1).Value)), App.ManifestDataHolder.GetString2(297260), "") Then
                                row1 = nde2
                                Exit For
                            End If
                        Next
                        If Not (row1 Is Nothing) Then
                            Dim indx As Integer = CalendarGrid.Rows.Add()
                            ' The row just added is the last row. It takes the node's Tag so Save
                            ' can find the source row through Tag(0).
                            CalendarGrid.Rows(CalendarGrid.RowCount - 1).Tag = row1.Tag
                            CalendarGrid.Rows(CalendarGrid.RowCount - 1).Cells(GridNameColumn.Index).Value = row1.Cells(0).Value
                            CalendarGrid.Rows(CalendarGrid.RowCount - 1).Cells(GridLabelColumn.Index).Value = row1.Cells(2).Value
                            ' Looks in the stored table for a row matching the child's name and
                            ' its own GetParentNode value. The same Select runs again on the next
                            ' line to fetch the first match.
                            If _dataSet.Tables(App.ManifestDataHolder.GetString2(307736)).Select(App.ManifestDataHolder.GetString2(28257) & App.SessionState.ToStr(row1.Cells(0).Value) & App.ManifestDataHolder.GetString2(360075) & App.SessionState.ToStr(GetParentNode(row1)) & App.ManifestDataHolder.GetString2(12688)).Length > 0 Then
                                Dim rw As DataRow = _dataSet.Tables(App.ManifestDataHolder.GetString2(307736)).Select(App.ManifestDataHolder.GetString2(28257) & App.SessionState.ToStr(row1.Cells(0).Value) & App.ManifestDataHolder.GetString2(360075) & App.SessionState.ToStr(GetParentNode(row1)) & App.ManifestDataHolder.GetString2(12688))(0)
                                ' A stored weight of 1 ticks Add and -1 ticks Subtract. Any other
                                ' value leaves both boxes clear.
                                If Val(rw(App.ManifestDataHolder.GetString2(219702))) = 1 Then
                                    CalendarGrid.Rows(CalendarGrid.RowCount - 1).Cells(clm_Add1.Index).Value = True
                                ElseIf Val(rw(App.ManifestDataHolder.GetString2(219702))) = -1 Then
                                    CalendarGrid.Rows(CalendarGrid.RowCount - 1).Cells(clm_Subtract.Index).Value = True
                                End If
                            End If
                        End If
                    Else
                        ' A sibling without the marker, or without children, is listed directly,
                        ' but only if its Tag(0) has the same substring the clicked node needed.
                        If LCase(CStr(nde.Tag(0))).Contains(App.ManifestDataHolder.GetString2(129509)) Then
                            Dim indx As Integer = CalendarGrid.Rows.Add()
                            CalendarGrid.Rows(CalendarGrid.RowCount - 1).Tag = nde.Tag
                            CalendarGrid.Rows(CalendarGrid.RowCount - 1).Cells(GridNameColumn.Index).Value = nde.Cells(0).Value
                            CalendarGrid.Rows(CalendarGrid.RowCount - 1).Cells(GridLabelColumn.Index).Value = nde.Cells(2).Value
                            ' Same stored-weight lookup as above, keyed by this sibling's name and
                            ' ancestor.
                            If _dataSet.Tables(App.ManifestDataHolder.GetString2(307736)).Select(App.ManifestDataHolder.GetString2(28257) & App.SessionState.ToStr(nde.Cells(0).Value) & App.ManifestDataHolder.GetString2(360075) & App.SessionState.ToStr(GetParentNode(nde)) & App.ManifestDataHolder.GetString2(12688)).Length > 0 Then
                                Dim rw As DataRow = _dataSet.Tables(App.ManifestDataHolder.GetString2(307736)).Select(App.ManifestDataHolder.GetString2(28257) & App.SessionState.ToStr(nde.Cells(0).Value) & App.ManifestDataHolder.GetString2(360075) & App.SessionState.ToStr(GetParentNode(nde)) & App.ManifestDataHolder.GetString2(12688))(0)
                                If Val(rw(App.ManifestDataHolder.GetString2(219702))) = 1 Then
                                    CalendarGrid.Rows(CalendarGrid.RowCount - 1).Cells(clm_Add1.Index).Value = True
                                ElseIf Val(rw(App.ManifestDataHolder.GetString2(219702))) = -1 Then
                                    CalendarGrid.Rows(CalendarGrid.RowCount - 1).Cells(clm_Subtract.Index).Value = True
                                End If
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing until a node has been clicked. With grid rows, it runs the keyed statement and
    ''' then one command per ticked row. With no rows, it runs only the keyed statement. Both
    ''' branches then reload the stored table.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            If Me.CalendarGrid.RowCount > 0 And Me._CpNde Is Nothing = False Then
                _RmtCal.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetPath(), 0)

                Dim ps As Double = 0

                Dim cmd As New OleDbCommand

                ' OleDb parameters are bound by position, so the order of these Add calls must
                ' match the placeholders in the command text. Setting values by name later does
                ' not change that order.
                Dim prm_Id As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(267071), OleDbType.VarWChar, 255)
                Dim prm_AccId As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394382), OleDbType.VarWChar, 255)
                Dim prm_PrntId As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394403), OleDbType.VarWChar, 255)
                Dim prm_ParntElmntId As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(390544), OleDbType.VarWChar, 255)
                Dim prm_Nme As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394426), OleDbType.VarWChar, 255)
                Dim prm_DataType As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394449), OleDbType.VarWChar, 255)
                Dim prm_Ord As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394468), OleDbType.VarWChar, 255)
                Dim prm_Bltyp As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394487), OleDbType.Double, 0)
                Dim prm_LoadTree As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394504), OleDbType.VarWChar, 255)
                Dim prm_ElmntId As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394527), OleDbType.VarWChar, 255)
                Dim prm_LblNme As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(390569), OleDbType.VarWChar, 255)
                Dim prm_CalElmnt As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(267096), OleDbType.VarWChar, 255)
                Dim prm_Abstract As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394548), OleDbType.VarWChar, 255)
                Dim prm_Weight As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394563), OleDbType.Double, 0)
                Dim prm_Parent As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(28440), OleDbType.VarWChar, 255)

                Dim errormsg As String = ""

                ' The clicked node's trimmed name has its apostrophes doubled so it stays inside a
                ' quoted literal in the statement text.
                errormsg = App.ManifestDataHolder.GetString2(394584) & Trim(App.SessionState.Clean(_CpNde.Cells(0).Value)).Replace("'", "''") & App.ManifestDataHolder.GetString2(12688)

                ' Shows ConnectionStatus only when the call returned a non-zero result and the
                ' status text is not blank.
                If Not (_RmtCal.ExecuteNonQueryNew(App.AppSettings.Connection, errormsg, App.AppSettings.ConnectionStatus, Nothing) = 0 Or Trim(App.AppSettings.ConnectionStatus) = "") Then
                    MsgBox(App.AppSettings.ConnectionStatus)
                End If
                ' From here on, errormsg holds the command text for each ticked row.
                errormsg = App.ManifestDataHolder.GetString2(394665)
                For Each rws As DataGridViewRow In CalendarGrid.Rows
                    ' Rows with neither box ticked are skipped. If both are ticked, the weight
                    ' below is 1, because Add is tested first.
                    If rws.Cells(clm_Add1.Index).Value = True Or rws.Cells(clm_Subtract.Index).Value = True Then
                        cmd.CommandText = errormsg
                        ' Finds the source row by the grid row's Tag(0). If no row matches,
                        ' indexing (0) throws, and the outer Try stops the save, including the
                        ' reload.
                        Dim nde As DataRow = _dataSet.Tables(App.ManifestDataHolder.GetString2(26277)).Select(CStr(App.ManifestDataHolder.GetString2(46450) & rws.Tag(0)))(0)

                        cmd.Parameters(App.ManifestDataHolder.GetString2(267071)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(21130))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394382)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(395355))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394403)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(395374))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394527)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(27604))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(390544)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(218176))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394426)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(128456))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394449)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(79519))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394468)).Value = App.ManifestDataHolder.GetString2(4552)
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394487)).Value = Val(Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(395395)))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394504)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(395410))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(390569)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(79502))))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(267096)).Value = Trim(App.SessionState.Clean(_CpNde.Cells(0).Value))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394548)).Value = Trim(App.SessionState.Clean(nde(App.ManifestDataHolder.GetString2(219576))))
                        ' Add ticked gives weight 1. Otherwise the row reached this point with
                        ' Subtract ticked, giving -1.
                        cmd.Parameters(App.ManifestDataHolder.GetString2(394563)).Value = Val(IIf(rws.Cells(clm_Add1.Index).Value = True, 1, -1))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(28440)).Value = GetParentNode(_CpNde)

                        ' Sends the command serialized by SessionState together with its text. The
                        ' return values are summed into ps.
                        ps = ps + _RmtCal.ExecuteNonQueryNew(App.AppSettings.Connection, errormsg, App.AppSettings.ConnectionStatus, App.SessionState.SerializeCommand(cmd))
                    End If
                Next

                ' Refills the stored table so later clicks show the ticks that were just saved.
                LoadRemoteServer(_RmtCal)
            ElseIf Me.CalendarGrid.RowCount = 0 And Me._CpNde Is Nothing = False Then
                _RmtCal.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetPath(), 0)

                Dim cmd As New OleDbCommand
                Dim prm_Id As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(267071), OleDbType.VarWChar, 255)
                Dim prm_AccId As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394382), OleDbType.VarWChar, 255)
                Dim prm_PrntId As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394403), OleDbType.VarWChar, 255)
                Dim prm_ParntElmntId As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(390544), OleDbType.VarWChar, 255)
                Dim prm_Nme As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394426), OleDbType.VarWChar, 255)
                Dim prm_DataType As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394449), OleDbType.VarWChar, 255)
                Dim prm_Ord As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394468), OleDbType.VarWChar, 255)
                Dim prm_Bltyp As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394487), OleDbType.Double, 0)
                Dim prm_LoadTree As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394504), OleDbType.VarWChar, 255)
                Dim prm_ElmntId As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394527), OleDbType.VarWChar, 255)
                Dim prm_LblNme As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(390569), OleDbType.VarWChar, 255)
                Dim prm_CalElmnt As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(267096), OleDbType.VarWChar, 255)
                Dim prm_Abstract As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394548), OleDbType.VarWChar, 255)
                Dim prm_Weight As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(394563), OleDbType.Double, 0)
                Dim prm_Parent As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(28440), OleDbType.VarWChar, 255)

                Dim errormsg As String = ""
                ' Same statement text and apostrophe doubling as in the first branch.
                errormsg = App.ManifestDataHolder.GetString2(394584) & Trim(App.SessionState.Clean(_CpNde.Cells(0).Value)).Replace("'", "''") & App.ManifestDataHolder.GetString2(12688)
                If Not (_RmtCal.ExecuteNonQueryNew(App.AppSettings.Connection, errormsg, App.AppSettings.ConnectionStatus, Nothing) = 0 Or Trim(App.AppSettings.ConnectionStatus) = "") Then
                    MsgBox(App.AppSettings.ConnectionStatus)
                End If
                ' Refills the stored table after the keyed statement.
                LoadRemoteServer(_RmtCal)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs one fixed looked-up statement with no parameters on a freshly initialised connection,
    ''' showing the status under the same rule as Save. It neither reloads the stored table nor
    ''' clears CalendarGrid.
    ''' </summary>
    Private Sub btn_Reset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Reset.Click
        Try
            _RmtCal.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetPath(), 0)

            If Not (_RmtCal.ExecuteNonQueryNew(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(395431), App.AppSettings.ConnectionStatus, Nothing) = 0 Or Trim(App.AppSettings.ConnectionStatus) = "") Then
                MsgBox(App.AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
