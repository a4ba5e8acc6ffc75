' Lets the user pick an ELR, then one of its tables, and switch axes, members and line items on or
' off for that table, saving each change through the remote server. The DataSet dt, loaded by
' bindELR, feeds every grid and tree. The bindings cascade: a selection in dgr_ELRs rebinds
' dgr_Tables, a table selection rebinds trv_Axis and trv_LineItems, and an axis selection rebinds
' trv_Members. Check handlers collect every node they change into listnodes under the
' isInitialSetting guard, then saveAxis or saveLineItems writes the checked and unchecked nodes
' and reloads dt. BeforeCheck handlers refuse changes to pink (flagged), in-use or minimum-count
' nodes, and a search box highlights matching nodes while remembering their colours.
Imports System.Data.OleDb
Imports App
Public Class frm_Definitions
    ''' <summary>
    ''' Remote data access object. Its connection is re-initialised before each fetch and before
    ''' each batch of saves.
    ''' </summary>
    Dim objRemoteServer As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Cache of all settings tables. Every grid, tree and lookup reads it, and bindELR replaces it
    ''' after each save so later lookups see the stored state.
    ''' </summary>
    Dim dt As DataSet
    ''' <summary>
    ''' Table to preselect on load; 0 means none. Set through SendOption, which must run before the
    ''' form loads for the preselection and the half-width splitter layout to apply.
    ''' </summary>
    Dim currntTable As Integer = 0
    ''' <summary>
    ''' Reset by bindMembers and raised when any member node, at any depth, comes out checked.
    ''' </summary>
    Dim chkBoxChecked As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard. True means a check change came from the user. Handlers set it False while
    ''' they change other nodes in code, so nested AfterCheck handlers and most BeforeCheck rules do
    ''' nothing during that cascade.
    ''' </summary>
    Dim isInitialSetting As Boolean = True
    ''' <summary>
    ''' Nodes changed by the current check operation. Each AfterCheck handler starts a new list, and
    ''' the save methods split it by Checked state into insert-side and delete-side commands.
    ''' </summary>
    Dim listnodes As New List(Of TreeNode)
    ''' <summary>
    ''' Set by findMembers and consumed by bindSubTree to find the line item that mirrors a member.
    ''' Cleared after use.
    ''' </summary>
    Dim Members As String = ""
    Dim Is_Shw_Mnu As Boolean = False
    ''' <summary>
    ''' Original back colours of nodes currently highlighted by the search, keyed by node, so
    ''' highlights can be undone and the colour rules still see the real colour.
    ''' </summary>
    Dim searchColours As New Dictionary(Of TreeNode, Color)

    ''' <summary>
    ''' Reconnects and replaces dt with a fresh copy of the settings tables. It does not rebind any
    ''' control; callers rebind when they need to.
    ''' </summary>
    Private Sub bindELR()
        dt = New DataSet()
        objRemoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, 1)
        dt = objRemoteServer.GetTablesSetting(AppSettings.Connection, AppSettings.ConnectionStatus)
    End Sub

    ''' <summary>
    ''' Opens the form focused on one table: the ELR and table list panels start collapsed and
    ''' btn_Shw is shown so the user can expand them again.
    ''' </summary>
    Public Sub SendOption(ByVal tbId As Integer)
        currntTable = tbId
        SplitContainer1.Panel1Collapsed = True
        SplitContainer3.Panel1Collapsed = True
        btn_Shw.Visible = True
    End Sub

    ''' <summary>
    ''' Clears all lists, then fills dgr_ELRs from dt. Cell 0 shows a value and the row Tag holds
    ''' the key that bindTables filters on. The first ELR's tables are bound so the form never opens
    ''' with an empty table list while ELRs exist.
    ''' </summary>
    Private Sub clearAll()
        dgr_ELRs.Rows.Clear()
        dgr_Tables.Rows.Clear()
        trv_Axis.Nodes.Clear()
        trv_Members.Nodes.Clear()
        trv_LineItems.Nodes.Clear()
        ' Select with a sort expression, so rows appear in sorted order rather than storage order.
        Dim dr() As DataRow = dt.Tables("").Select("", "")
        Dim temint As Integer
        For temp = 0 To dr.Length - 1
            temint = dgr_ELRs.Rows.Add()
            With dgr_ELRs.Rows(dgr_ELRs.Rows.Count - 1)
                .Cells(0).Value = dr(temp)("")
                .Tag = dr(temp)("")
            End With
        Next
        dgr_ELRs.Refresh()
        If dgr_ELRs.Rows.Count > 0 Then
            bindTables(CStr(dgr_ELRs.Rows(0).Tag))
        End If
    End Sub

    ''' <summary>
    ''' Lists the tables of one ELR. Each row's Tag holds the id passed to bindAxis, and
    ''' Cells(0).Tag holds the id passed to bindLineItems, so the two trees are keyed by different
    ''' columns. The first table is bound straight away.
    ''' </summary>
    Private Sub bindTables(ByVal ELR As String)
        dgr_Tables.Rows.Clear()
        trv_Axis.Nodes.Clear()
        trv_Members.Nodes.Clear()
        trv_LineItems.Nodes.Clear()
        ' SessionState.ToStr formats the ELR value for the filter expression.
        Dim dr() As DataRow = dt.Tables("").Select("" & SessionState.ToStr(ELR) & "", "")
        Dim temint As Integer
        For temp = 0 To dr.Length - 1
            temint = dgr_Tables.Rows.Add()
            With dgr_Tables.Rows(dgr_Tables.Rows.Count - 1)
                .Cells(0).Value = dr(temp)("")
                .Tag = dr(temp)("")
                .Cells(0).Tag = dr(temp)("")
            End With
        Next
        dgr_Tables.Refresh()
        If dgr_Tables.Rows.Count > 0 Then
            bindAxis(CInt(dgr_Tables.Rows(0).Tag))
            bindLineItems(CInt(dgr_Tables.Rows(0).Cells(0).Tag))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the axis tree for a table and clears the two dependent trees. Selecting the first
    ''' node at the end raises AfterSelect, which binds its members.
    ''' </summary>
    Private Sub bindAxis(ByVal tableID As Integer)
        trv_Axis.Nodes.Clear()
        trv_LineItems.Nodes.Clear()
        trv_Members.Nodes.Clear()
        Dim drAxis() As DataRow = dt.Tables("").Select("" & tableID)
        For Each row As DataRow In drAxis
            ' Axes with no matching rows in the second lookup are left out of the tree entirely.
            If dt.Tables("").Select("" & row("")).Length = 0 Then
                Continue For
            End If
            Dim TreNod As TreeNode = New TreeNode("")
            TreNod.Text = row("").ToString()
            ' Checked state comes from stored settings for the current table and ELR. It is set
            ' before the node is added to the tree.
            TreNod.Checked = chkAxisLineItemExists(TreNod.Text)
            ' A flag value of 1 marks the axis as fixed. trv_Axis_BeforeCheck and
            ' trv_Members_BeforeCheck test the pink colour to block unchecking.
            If CDbl(SessionState.Clean(row(""))) = 1 Then
                TreNod.BackColor = Color.Pink
                TreNod.NodeFont = New Font("Verdana", 10, FontStyle.Bold)
            End If
            ' The Tag carries the id that bindMembers filters on when this node is selected or
            ' checked.
            TreNod.Tag = row("")
            Dim retint1 As Integer = trv_Axis.Nodes.Add(TreNod)
        Next
        trv_Axis.Refresh()
        If (trv_Axis.Nodes.Count > 0) Then
            trv_Axis.SelectedNode = trv_Axis.Nodes(0)
        End If
    End Sub

    ''' <summary>
    ''' Decides whether a member is stored as enabled. It is False whenever the selected axis is
    ''' unchecked. Otherwise it is True only when a stored row matches the current table and the
    ''' given text, or True outright when no table row is current. It requires trv_Axis.SelectedNode
    ''' to be set.
    ''' </summary>
    Private Function containsELR(ByVal ELR As String) As Boolean
        If Not trv_Axis.SelectedNode.Checked Then
            Return False
        ElseIf dgr_Tables.CurrentRow IsNot Nothing Then
            Dim dt As DataTable = Me.dt.Tables("")
            If dt.Select("" & SessionState.ToStr(dgr_Tables.CurrentRow.Cells(0).Value) & "" & SessionState.ToStr(ELR) & "").Length = 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Same rule as containsELR without the axis condition. Line items use it for their initial
    ''' check state.
    ''' </summary>
    Private Function containsTable(ByVal Table As String) As Boolean
        If dgr_Tables.CurrentRow IsNot Nothing Then
            Dim dt As DataTable = Me.dt.Tables("")
            If dt.Select("" & SessionState.ToStr(dgr_Tables.CurrentRow.Cells(0).Value) & "" & SessionState.ToStr(Table) & "").Length = 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Looks for a stored row matching the current table, the current ELR and the axis text. It
    ''' needs dgr_ELRs.CurrentRow whenever a table row is current.
    ''' </summary>
    Private Function chkAxisLineItemExists(ByVal AxisLineIt As String) As Boolean
        If dgr_Tables.CurrentRow IsNot Nothing Then
            Dim dt As DataTable = Me.dt.Tables("")
            If dt.Select("" & SessionState.ToStr(dgr_Tables.CurrentRow.Cells(0).Value) & "" & SessionState.ToStr(dgr_ELRs.CurrentRow.Cells(0).Value) & "" & SessionState.ToStr(AxisLineIt) & "").Length = 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the member tree for one axis id, expanding every branch. Checked states come from
    ''' containsELR, so checking or unchecking the axis changes them on the next rebind.
    ''' </summary>
    Private Sub bindMembers(ByVal tableDefID As Integer)
        trv_Members.Nodes.Clear()
        chkBoxChecked = False
        Dim selcRows() As DataRow
        selcRows = dt.Tables("").Select("" & tableDefID)
        For temp = 0 To selcRows.Length - 1
            Dim treNodes As TreeNode = New TreeNode()
            treNodes.Text = CStr(selcRows(temp)(""))
            treNodes.Tag = selcRows(temp)("")
            treNodes.Checked = containsELR(treNodes.Text)
            If treNodes.Checked Then
                chkBoxChecked = True
            End If
            bindSubMember(treNodes)
            treNodes.ExpandAll()
            Dim retInt As Integer = trv_Members.Nodes.Add(treNodes)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the line item tree for one table. Every node is pink and bold when its flag is 1
    ''' and tan otherwise. trv_LineItems_BeforeCheck relies on that colour: only tan nodes may be
    ''' unchecked.
    ''' </summary>
    Private Sub bindLineItems(ByVal table As Integer)
        trv_LineItems.Nodes.Clear()
        Dim selcRows() As DataRow = dt.Tables("").Select("" & table & "")
        For temp = 0 To selcRows.Length - 1
            Dim treNodes As TreeNode = New TreeNode()
            treNodes.Text = CStr(selcRows(temp)(""))
            treNodes.Tag = selcRows(temp)("")
            If CDbl(SessionState.Clean(selcRows(temp)(""))) = 1 Then
                treNodes.BackColor = Color.Pink
                treNodes.NodeFont = New Font("Verdana", 10, FontStyle.Bold)
            Else
                treNodes.BackColor = Color.Tan
            End If
            treNodes.Checked = containsTable(treNodes.Text)
            bindSubMember(treNodes)
            treNodes.ExpandAll()
            Dim retInt As Integer = trv_LineItems.Nodes.Add(treNodes)
        Next
    End Sub

    ''' <summary>
    ''' Depth-first search for the node whose trimmed, case-insensitive text equals Members, which
    ''' is then given isChecked and recorded. Exit Sub stops only the current level, so the parent
    ''' levels go on scanning their remaining siblings and later branches can match too.
    ''' </summary>
    Private Sub bindSubTree(ByVal treeNode As TreeNode, ByVal isChecked As Boolean)
        For Each childNode As TreeNode In treeNode.Nodes
            If Trim(UCase(Members)) = Trim(UCase(childNode.Text)) Then
                If isChecked Then
                    childNode.Checked = True
                Else
                    childNode.Checked = False
                End If
                listnodes.Add(childNode)
                Exit Sub
            End If
            bindSubTree(childNode, isChecked)
        Next
    End Sub

    ''' <summary>
    ''' Adds the stored children of a node (those whose parent column equals the node's Tag) and
    ''' recurses into each child before attaching it, so a whole subtree is built before it joins
    ''' the tree.
    ''' </summary>
    Private Sub bindSubMember(ByVal treeNode As TreeNode)
        Dim dr() As DataRow = dt.Tables("").Select("" & treeNode.Tag)
        For temp = 0 To dr.Length - 1
            Dim treNodes As TreeNode = New TreeNode()
            treNodes.Text = CStr(dr(temp)(""))
            treNodes.Tag = dr(temp)("")
            ' A text test picks the rule: matching nodes use the member rule containsELR and also
            ' raise chkBoxChecked; the rest use the table rule containsTable.
            If treNodes.Text.Contains("") Then
                treNodes.Checked = containsELR(treNodes.Text)
                If treNodes.Checked Then
                    chkBoxChecked = True
                End If
            Else
                treNodes.Checked = containsTable(treNodes.Text)
            End If

            If CDbl(SessionState.Clean(dr(temp)(""))) = 1 Then
                treNodes.BackColor = Color.Pink
                treNodes.NodeFont = New Font("Verdana", 10, FontStyle.Bold)
            Else
                treNodes.BackColor = Color.Tan
            End If
            bindSubMember(treNodes)
            treNodes.ExpandAll()
            Dim retInt As Integer = treeNode.Nodes.Add(treNodes)
        Next
    End Sub

    ''' <summary>
    ''' After an axis is checked or unchecked, the member tree is rebuilt first because containsELR
    ''' reads the axis state. Only this node is then saved. The Finally block restores the guard
    ''' even if saving throws.
    ''' </summary>
    Private Sub trv_Axis_nodeChecnge(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv_Axis.AfterCheck
        If Not trv_Axis.SelectedNode Is Nothing Then
            If Trim(SessionState.Clean(trv_Axis.SelectedNode.Tag)) <> "" Then
                bindMembers(CInt(trv_Axis.SelectedNode.Tag))
            End If
        End If

        Try
            isInitialSetting = False
            listnodes = New List(Of TreeNode)
            listnodes.Add(e.Node)
            saveAxis()
        Catch ex As Exception
            SessionState.ShowError("" & ex.Message)
        Finally
            isInitialSetting = True
        End Try
    End Sub

    ''' <summary>
    ''' Selecting an axis shows its members. trv_Axis_BeforeCheck also selects the node, so a
    ''' checkbox click lands here too.
    ''' </summary>
    Private Sub trv_Axis_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv_Axis.AfterSelect
        If (Not trv_Axis.SelectedNode Is Nothing) Then
            If Trim(SessionState.Clean(trv_Axis.SelectedNode.Tag)) <> "" Then
                bindMembers(CInt(trv_Axis.SelectedNode.Tag))
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new current table rebinds both trees. The row Tag feeds the axis tree and the cell Tag
    ''' feeds the line item tree.
    ''' </summary>
    Private Sub dgr_tbStnGroups_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgr_Tables.SelectionChanged
        If (Not dgr_Tables.CurrentRow Is Nothing) Then
            If Trim(SessionState.Clean(dgr_Tables.CurrentRow.Tag)) <> "" Then
                bindAxis(CInt(dgr_Tables.CurrentRow.Tag))
                bindLineItems(CInt(dgr_Tables.CurrentRow.Cells(0).Tag))
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new current ELR rebinds its tables, which cascades to the axis, member and line item
    ''' trees.
    ''' </summary>
    Private Sub dgr_ELRs_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgr_ELRs.SelectionChanged
        If Not dgr_ELRs.CurrentRow Is Nothing Then
            If Trim(SessionState.Clean(dgr_ELRs.CurrentRow.Tag)) <> "" Then
                bindTables(CStr(dgr_ELRs.CurrentRow.Tag))
            End If
        End If
    End Sub

    ''' <summary>
    ''' With a preselected table and the button text matching, only SplitContainer4 is set, to half
    ''' the form width. Otherwise the three splitters share one distance: half of Panel1 with a
    ''' preselected table, a third without. For example, a Panel1 width of 900 gives 450 or 300.
    ''' </summary>
    Private Sub setSplitters()
        Dim newSC As Int32
        If currntTable <> 0 Then
            If btn_Shw.Text = "" Then
                SplitContainer4.SplitterDistance = CInt(Me.Width / 2)
            Else
                newSC = CInt(SplitContainer2.Panel1.Width / 2)
                SplitContainer1.SplitterDistance = newSC
                SplitContainer3.SplitterDistance = newSC
                SplitContainer4.SplitterDistance = newSC
            End If
        Else
            newSC = CInt(SplitContainer2.Panel1.Width / 3)
            SplitContainer1.SplitterDistance = newSC
            SplitContainer3.SplitterDistance = newSC
            SplitContainer4.SplitterDistance = newSC
        End If
    End Sub

    ''' <summary>
    ''' Order matters: dt must be loaded before clearAll fills the grids. The preselection then
    ''' moves the current cell, which raises the SelectionChanged handlers that rebind the dependent
    ''' lists.
    ''' </summary>
    Private Sub frm_Definitions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setSplitters()
        bindELR()
        clearAll()
        If currntTable <> 0 Then
            ' Finds the table's row to learn which ELR it belongs to. When nothing is found, no
            ' preselection happens.
            Dim drTable() As DataRow = dt.Tables("").Select("" & currntTable)
            If drTable.Length > 0 Then
                For Each drow As DataGridViewRow In dgr_ELRs.Rows
                    If drow.Tag = drTable(0)("") Then
                        dgr_ELRs.CurrentCell = drow.Cells(0)
                        drow.Selected = True
                        Exit For
                    End If
                Next
                ' By now dgr_Tables holds the ELR chosen above, so the table with Tag equal to
                ' currntTable can be found.
                For Each drow As DataGridViewRow In dgr_Tables.Rows
                    If drow.Tag = currntTable Then
                        dgr_Tables.CurrentCell = drow.Cells(0)
                        drow.Selected = True
                        If trv_Axis.Nodes.Count > 0 Then
                            trv_Axis.SelectedNode = trv_Axis.Nodes(0)
                        End If
                        Exit For
                    End If
                Next
                ' When there are at least two axes and the first one has a particular name, the
                ' second axis is selected instead.
                If trv_Axis.Nodes.Count > 1 Then
                    If UCase(trv_Axis.Nodes(0).Text) = UCase("") Then
                        trv_Axis.SelectedNode = trv_Axis.Nodes(1)
                    End If
                End If
            End If
        End If
        Rdo_Iineitems.Checked = True
    End Sub

    Private Sub frm_Definitions_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        setSplitters()
    End Sub

    ''' <summary>
    ''' Stretches every grid column to the grid width less 20. For example, a 250 wide grid gets 230
    ''' wide columns. Widths of 20 or less are left alone so no column gets a zero or negative
    ''' width.
    ''' </summary>
    Private Sub SplitContainer_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved, SplitContainer3.SplitterMoved, SplitContainer4.SplitterMoved
        Dim col As DataGridViewColumn
        For Each col In dgr_ELRs.Columns
            If dgr_ELRs.Size.Width > 20 Then
                col.Width = dgr_ELRs.Size.Width - 20
            End If
        Next
        For Each tblCol As DataGridViewColumn In dgr_Tables.Columns
            If dgr_Tables.Size.Width > 20 Then
                tblCol.Width = dgr_Tables.Size.Width - 20
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets Members to the trimmed value from the first stored row that matches the current table
    ''' and the node text. It stays empty when nothing matches or the lookup fails; the failure is
    ''' also shown to the user.
    ''' </summary>
    Private Sub findMembers(ByVal treeNode As TreeNode)
        Try
            Members = ""
            Dim dr() As DataRow = dt.Tables("").Select("" & SessionState.ToStr(dgr_Tables.CurrentRow.Cells(0).Value) & "" & SessionState.ToStr(treeNode.Text) & "")
            For temp = 0 To dr.Length - 1
                Members = Trim(dr(temp)("").ToString())
                Exit For
            Next
        Catch ex As Exception
            Members = ""
            SessionState.ShowError("" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows stored links from a line item to its parent: element and role from the node text, a
    ''' link row giving parentId, the parent link row, then the parent's name. A lookup that misses
    ''' leaves its values empty or 0, and later filters run with those. When a parent name is found,
    ''' that parent is checked too, and through checkNodeByText the climb repeats for each ancestor
    ''' found.
    ''' </summary>
    Private Sub checkRelatedLineItem(ByVal treeNode As TreeNode)
        Dim strElement As String
        Dim strParent As String
        Dim strRole As String
        Dim parentId As Integer
        Dim isChecked As Boolean
        Dim drElement() As DataRow
        Dim drLink() As DataRow
        Dim drParentLink() As DataRow
        Dim drParent() As DataRow
        Try
            strElement = ""
            strParent = ""
            strRole = ""
            isChecked = False
            drElement = dt.Tables("").Select("" & SessionState.ToStr(treeNode.Text) & "")
            If drElement.Length > 0 Then
                strElement = Trim(drElement(0)("").ToString())
                strRole = Trim(drElement(0)("").ToString())
            End If
            drLink = dt.Tables("").Select("" & SessionState.ToStr(strElement) & "" & SessionState.ToStr(strRole) & "")
            If drLink.Length > 0 Then
                parentId = CInt(drLink(0)(""))
            End If
            drParentLink = dt.Tables("").Select("" & parentId & "" & SessionState.ToStr(strRole) & "")
            strElement = ""
            strRole = ""
            If drParentLink.Length > 0 Then
                strElement = Trim(drParentLink(0)("").ToString())
                strRole = Trim(drParentLink(0)("").ToString())
            End If
            drParent = dt.Tables("").Select("" & SessionState.ToStr(strElement) & "" & SessionState.ToStr(strRole) & "")
            If drParent.Length > 0 Then
                strParent = Trim(drParent(0)("").ToString())
            End If
            ' It needs a line item root and a parent for treeNode. Failures are caught below and
            ' shown as an error.
            If strParent <> "" Then
                checkNodeByText(trv_LineItems.Nodes(0), strParent)
                ' Among treeNode's siblings, the one named strParent gets checked along with their
                ' shared parent. This is skipped when a sibling earlier in the loop was already
                ' checked, because isChecked is only raised before the match is reached.
                For Each childNode As TreeNode In treeNode.Parent.Nodes
                    If UCase(strParent) = UCase(childNode.Text) Then
                        If Not isChecked Then
                            childNode.Checked = True
                            treeNode.Parent.Checked = True
                            listnodes.Add(childNode)
                            listnodes.Add(treeNode.Parent)
                        End If
                    ElseIf childNode.Checked Then
                        isChecked = True
                    End If
                Next
            End If
        Catch ex As Exception
            SessionState.ShowError("" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search for a node by trimmed, case-insensitive text. On a match it checks and
    ''' records the node if it is unchecked, continues the parent chain through
    ''' checkRelatedLineItem, and stops scanning that level only.
    ''' </summary>
    Private Sub checkNodeByText(ByVal treeNode As TreeNode, ByVal nodeText As String)
        For Each childNode As TreeNode In treeNode.Nodes
            If Trim(UCase(nodeText)) = Trim(UCase(childNode.Text)) Then
                If Not childNode.Checked Then
                    childNode.Checked = True
                    listnodes.Add(childNode)
                End If
                checkRelatedLineItem(childNode)
                Exit Sub
            End If
            checkNodeByText(childNode, nodeText)
        Next
    End Sub

    ''' <summary>
    ''' Copies a node's check state to all its descendants. If the node is checked, it then checks
    ''' every ancestor up to the root. For example, checking a grandchild checks its parent and
    ''' grandparent, while unchecking it leaves them alone. Every touched node is recorded for
    ''' saving.
    ''' </summary>
    Private Sub checkChildNodes(ByVal treeNode As TreeNode)
        For Each childNode As TreeNode In treeNode.Nodes
            listnodes.Add(childNode)
            childNode.Checked = treeNode.Checked
            checkChildNodes(childNode)
        Next
        Do While (treeNode.Parent Is Nothing) = False And treeNode.Checked
            listnodes.Add(treeNode.Parent)
            treeNode.Parent.Checked = True
            treeNode = treeNode.Parent
        Loop
    End Sub

    ''' <summary>
    ''' Handles user-made member checks only. It spreads the change down the subtree and up the
    ''' ancestors, mirrors it onto the matching line item, unchecks a parent left with no checked
    ''' children, and saves everything collected.
    ''' </summary>
    Private Sub trv_Members_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trv_Members.AfterCheck
        If isInitialSetting Then
            isInitialSetting = False
            listnodes = New List(Of TreeNode)
            listnodes.Add(e.Node)
            checkChildNodes(e.Node)
            findMembers(e.Node)
            If Members <> "" Then
                ' Line items are set only when a line-item root exists, and the parent is checked
                ' only when e.Node has one.
                If trv_LineItems.Nodes.Count > 0 Then
                    bindSubTree(trv_LineItems.Nodes(0), e.Node.Checked)
                End If
                If e.Node.Parent IsNot Nothing Then
                    Dim isAnyChecked As Boolean = False
                    ' The loop ends with isAnyChecked True as soon as any sibling, including
                    ' e.Node, is checked.
                    For Each childNode As TreeNode In e.Node.Parent.Nodes
                        isAnyChecked = childNode.Checked
                        If isAnyChecked Then
                            Exit For
                        End If
                    Next
                    If Not isAnyChecked Then
                        e.Node.Parent.Checked = False
                        listnodes.Add(e.Node.Parent)
                    End If
                End If
                Members = ""
            End If
            saveLineItems()
            isInitialSetting = True
        End If
    End Sub

    ''' <summary>
    ''' Needs both a current ELR and a current table; otherwise nothing is saved. Each checked node
    ''' in listnodes runs one command and each unchecked node runs another, using the table, two
    ''' fixed values, the ELR and the node text. Any connection status is shown after each command,
    ''' and dt is reloaded at the end.
    ''' </summary>
    Private Sub saveAxis()
        Dim lstNodes As List(Of TreeNode)
        Dim cmd As OleDbCommand
        Dim node As TreeNode
        If (dgr_ELRs.CurrentRow Is Nothing) = False And (dgr_Tables.CurrentRow Is Nothing) = False Then
            objRemoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, 1)
            lstNodes = (From n In listnodes Where n.Checked Select n).ToList()
            For Each node In lstNodes
                cmd = New OleDbCommand()
                cmd.Parameters.AddWithValue("", dgr_Tables.CurrentRow.Cells(0).Value)
                cmd.Parameters.AddWithValue("", "")
                cmd.Parameters.AddWithValue("", "")
                cmd.Parameters.AddWithValue("", dgr_ELRs.CurrentRow.Cells(0).Value)
                cmd.Parameters.AddWithValue("", node.Text)
                Dim retInt As Integer = objRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, "", AppSettings.ConnectionStatus, SessionState.ToCommand(cmd))
                If Trim(AppSettings.ConnectionStatus) <> "" Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            Next
            lstNodes = (From n In listnodes Where n.Checked = False Select n).ToList()
            For Each uncheckedNode As TreeNode In lstNodes
                cmd = New OleDbCommand()
                cmd.Parameters.AddWithValue("", dgr_Tables.CurrentRow.Cells(0).Value)
                cmd.Parameters.AddWithValue("", "")
                cmd.Parameters.AddWithValue("", "")
                cmd.Parameters.AddWithValue("", dgr_ELRs.CurrentRow.Cells(0).Value)
                cmd.Parameters.AddWithValue("", uncheckedNode.Text)
                Dim retInt As Integer = objRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, "", AppSettings.ConnectionStatus, SessionState.ToCommand(cmd))
                If Trim(AppSettings.ConnectionStatus) <> "" Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            Next
            bindELR()
        End If
    End Sub

    ''' <summary>
    ''' Writes member and line item changes for the current table. The table name may also pick a
    ''' parent table, and the parent copies of member commands run only when strParentTable is
    ''' non-empty. Line item nodes never get parent commands. dt is reloaded afterwards, and any
    ''' error is shown rather than thrown.
    ''' </summary>
    Private Sub saveLineItems()
        Dim lstNodes As List(Of TreeNode)
        Dim cmd, cmdParent As OleDbCommand
        Dim strTable, strParentTable As String
        Dim node As TreeNode
        Try
            If (dgr_ELRs.CurrentRow Is Nothing) = False And (dgr_Tables.CurrentRow Is Nothing) = False Then
                objRemoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, 1)
                lstNodes = (From n In listnodes Where n.Checked Select n).ToList()
                strTable = ""
                strParentTable = ""
                If UCase(dgr_Tables.CurrentRow.Cells(0).Value.ToString()) = UCase(Trim("")) Then
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                    strParentTable = ""
                ElseIf UCase(dgr_Tables.CurrentRow.Cells(0).Value.ToString()) = UCase(Trim("")) Then
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                    strParentTable = ""
                ElseIf UCase(dgr_Tables.CurrentRow.Cells(0).Value.ToString()) = UCase(Trim("")) Then
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                    strParentTable = ""
                ElseIf UCase(dgr_Tables.CurrentRow.Cells(0).Value.ToString()) = UCase(Trim("")) Then
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                    strParentTable = ""
                ElseIf UCase(dgr_Tables.CurrentRow.Cells(0).Value.ToString()) = UCase(Trim("")) Then
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                    strParentTable = ""
                ElseIf UCase(dgr_Tables.CurrentRow.Cells(0).Value.ToString()) = UCase(Trim("")) Then
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                    strParentTable = ""
                ElseIf UCase(dgr_Tables.CurrentRow.Cells(0).Value.ToString()) = UCase(Trim("")) Then
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                    strParentTable = ""
                ElseIf UCase(dgr_Tables.CurrentRow.Cells(0).Value.ToString()) = UCase(Trim("")) Then
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                    strParentTable = ""
                ElseIf UCase(dgr_Tables.CurrentRow.Cells(0).Value.ToString()) = UCase(Trim("")) Then
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                    strParentTable = ""
                Else
                    strTable = CStr(dgr_Tables.CurrentRow.Cells(0).Value)
                End If
                For Each node In lstNodes
                    cmd = New OleDbCommand()
                    cmdParent = New OleDbCommand()
                    cmd.Parameters.AddWithValue("", strTable)
                    If strParentTable <> "" Then
                        cmdParent.Parameters.AddWithValue("", strParentTable)
                    End If
                    ' The owning tree decides the parameter set, so listnodes may mix member and
                    ' line item nodes.
                    If node.TreeView.Name = "trv_Members" Then
                        cmd.Parameters.AddWithValue("", node.Text)
                        Dim retInt As Integer = objRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, "", AppSettings.ConnectionStatus, SessionState.ToCommand(cmd))
                        If strParentTable <> "" Then
                            cmdParent.Parameters.AddWithValue("", node.Text)
                            Dim retParent As Integer = objRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, "", AppSettings.ConnectionStatus, SessionState.ToCommand(cmdParent))
                        End If
                    Else
                        cmd.Parameters.AddWithValue("", node.Text)
                        Dim retInt As Integer = objRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, "", AppSettings.ConnectionStatus, SessionState.ToCommand(cmd))
                    End If
                    If Trim(AppSettings.ConnectionStatus) <> "" Then
                        MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                Next
                ' One command object per table serves every unchecked node. Its five parameters
                ' are created once here, and their values are overwritten by name for each node.
                cmd = New OleDbCommand()
                cmd.Parameters.AddWithValue("", "")
                cmd.Parameters.AddWithValue("", "")
                cmd.Parameters.AddWithValue("", "")
                cmd.Parameters.AddWithValue("", "")
                cmd.Parameters.AddWithValue("", "")
                cmdParent = New OleDbCommand()
                cmdParent.Parameters.AddWithValue("", "")
                cmdParent.Parameters.AddWithValue("", "")
                cmdParent.Parameters.AddWithValue("", "")
                cmdParent.Parameters.AddWithValue("", "")
                cmdParent.Parameters.AddWithValue("", "")
                lstNodes = (From n In listnodes Where n.Checked = False Select n).ToList()
                For Each uncheckedNode As TreeNode In lstNodes
                    cmd.Parameters("").Value = strTable
                    ' Member nodes fill one of the two item values and line item nodes the other.
                    ' The axis text is supplied only for members, which makes
                    ' trv_Axis.SelectedNode required then.
                    If uncheckedNode.TreeView.Name = "trv_Members" Then
                        cmd.Parameters("").Value = uncheckedNode.Text
                        cmd.Parameters("").Value = ""
                    Else
                        cmd.Parameters("").Value = ""
                        cmd.Parameters("").Value = uncheckedNode.Text
                    End If
                    cmd.Parameters("").Value = dgr_ELRs.CurrentRow.Cells(0).Value
                    If uncheckedNode.TreeView.Name = "trv_Members" Then
                        cmd.Parameters("").Value = trv_Axis.SelectedNode.Text
                    Else
                        cmd.Parameters("").Value = ""
                    End If
                    Dim retInt As Integer = objRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, "", AppSettings.ConnectionStatus, SessionState.ToCommand(cmd))
                    If Trim(AppSettings.ConnectionStatus) <> "" Then
                        MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    If strParentTable <> "" Then
                        cmdParent.Parameters("").Value = strParentTable
                        If uncheckedNode.TreeView.Name = "trv_Members" Then
                            cmdParent.Parameters("").Value = uncheckedNode.Text
                            cmdParent.Parameters("").Value = ""
                        Else
                            cmdParent.Parameters("").Value = ""
                            cmdParent.Parameters("").Value = uncheckedNode.Text
                        End If
                        cmdParent.Parameters("").Value = dgr_ELRs.CurrentRow.Cells(0).Value
                        If uncheckedNode.TreeView.Name = "trv_Members" Then
                            cmdParent.Parameters("").Value = trv_Axis.SelectedNode.Text
                        Else
                            cmdParent.Parameters("").Value = ""
                        End If
                        Dim retParent As Integer = objRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, "", AppSettings.ConnectionStatus, SessionState.ToCommand(cmdParent))
                        If Trim(AppSettings.ConnectionStatus) <> "" Then
                            MessageBox.Show(AppSettings.ConnectionStatus)
                        End If
                    End If
                Next
                bindELR()
            End If
        Catch ex As Exception
            SessionState.ShowError("" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' True when a stored lookup finds any row for the node text. The BeforeCheck handlers use it
    ''' to refuse unchecking items that are in use.
    ''' </summary>
    Private Function isUsed(ByVal nodeText As String) As Boolean
        If dt.Tables("").Select("" & SessionState.ToFilterValue(nodeText) & "").Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Two rules apply even to changes made in code: a member cannot be checked while the selected
    ''' axis is unchecked, and a top-level member cannot be unchecked under a pink axis. The
    ''' remaining rules apply only to user unchecks.
    ''' </summary>
    Private Sub trv_Members_BeforeCheck(sender As Object, e As TreeViewCancelEventArgs) Handles trv_Members.BeforeCheck
        If (e.Node.Checked = False) And (trv_Axis.SelectedNode.Checked = False) Then
            e.Cancel = True
            Exit Sub
        End If
        If e.Node.Parent Is Nothing And e.Node.Checked And trv_Axis.SelectedNode.BackColor = Color.Pink Then
            e.Cancel = True
            Exit Sub
        End If

        If (isInitialSetting) Then
            If (e.Node.Checked) Then
                ' For the two named group nodes, checked children are counted, and the uncheck is
                ' refused outright if any child is in use.
                If e.Node.Text = "" OrElse e.Node.Text = "" Then
                    Dim totalLineItemNodes As Integer = 0
                    For tem As Integer = 0 To e.Node.Nodes.Count - 1
                        If e.Node.Nodes(tem).Checked Then
                            totalLineItemNodes += 1
                        End If
                        If isUsed(e.Node.Nodes(tem).Text) Then
                            MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            e.Cancel = True
                            Exit Sub
                        End If
                    Next
                    If e.Node.Text = "" Then
                        ' For the first name, an uncheck with 1 or 2 checked children is refused.
                        ' With 0 or 3 or more it is allowed.
                        If totalLineItemNodes = 1 OrElse totalLineItemNodes = 2 Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    ElseIf e.Node.Text = "" AndAlso (totalLineItemNodes = 1 OrElse totalLineItemNodes = 2 OrElse totalLineItemNodes = 3) Then
                        e.Cancel = True
                        Exit Sub
                    End If
                ElseIf e.Node.Parent IsNot Nothing Then
                    ' Inside those groups, a child cannot be unchecked when it is the only checked
                    ' one. The count includes e.Node itself because it is still checked here.
                    If e.Node.Parent.Text = "" OrElse e.Node.Parent.Text = "" Then
                        Dim totalChkndLineItm As Integer = 0
                        For temp As Integer = 0 To e.Node.Parent.Nodes.Count - 1
                            If e.Node.Parent.Nodes(temp).Checked Then
                                totalChkndLineItm += 1
                            End If
                        Next
                        If totalChkndLineItm = 1 Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If
                If isUsed(e.Node.Text) Then
                    MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the form.
    ''' </summary>
    Private Sub btn_Minimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the grid editor maximised for the current table: its id from the row Tag (Val yields 0
    ''' for non-numeric text), its name, and 1 when there is exactly one axis or 2 otherwise. The
    ''' form is docked in the MDI panel and this form closes. Errors are ignored.
    ''' </summary>
    Private Sub btn_tbl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_tbl.Click
        Try
            Dim drow As DataGridViewRow = dgr_Tables.CurrentRow
            If (drow Is Nothing) Then
                Exit Sub
            End If
            Dim objfrmReo As New ReoGridForm
            objfrmReo.WindowState = FormWindowState.Maximized
            objfrmReo.AddTables(CInt(Val(drow.Tag)), CStr(drow.Cells(0).Value), CInt(IIf(trv_Axis.Nodes.Count = 1, 1, 2)), "")
            objfrmReo.Show(FormRegistry.MdiForm.DockPanel1)
            Me.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' User-made line item checks spread down and up the tree, also check the related parent line
    ''' items, and are saved together.
    ''' </summary>
    Private Sub trv_LineItems_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trv_LineItems.AfterCheck
        If isInitialSetting Then
            isInitialSetting = False
            listnodes = New List(Of TreeNode)
            listnodes.Add(e.Node)
            checkChildNodes(e.Node)
            checkRelatedLineItem(e.Node)
            saveLineItems()
            isInitialSetting = True
        End If
    End Sub

    ''' <summary>
    ''' Refuses user unchecks of items in use and of any node whose real colour is not tan, which
    ''' covers the pink flagged items. markerColour is used so that a yellow search highlight does
    ''' not hide the tan colour.
    ''' </summary>
    Private Sub trv_LineItems_BeforeCheck(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles trv_LineItems.BeforeCheck
        If isInitialSetting Then
            If e.Node.Checked Then
                If isUsed(e.Node.Text) Then
                    MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            If markerColour(e.Node) <> Color.Tan And e.Node.Checked Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the ELR and table panels. setSplitters reads the button text, so the text has to
    ''' change along with the panels.
    ''' </summary>
    Private Sub btn_Shw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Shw.Click
        If btn_Shw.Text = "" Then
            btn_Shw.Text = ""
            SplitContainer1.Panel1Collapsed = False
            SplitContainer3.Panel1Collapsed = False
        Else
            btn_Shw.Text = ""
            SplitContainer1.Panel1Collapsed = True
            SplitContainer3.Panel1Collapsed = True
        End If
    End Sub

    Private Sub btn_default_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_default.Click
        Dim dtr As DialogResult = MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End Sub

    ''' <summary>
    ''' Selects the node before its check changes so AfterCheck, bindMembers and containsELR all
    ''' work on it. Pink axes cannot be unchecked. This runs regardless of isInitialSetting.
    ''' </summary>
    Private Sub trv_Axis_BeforeCheck(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles trv_Axis.BeforeCheck
        trv_Axis.SelectedNode = e.Node
        If e.Node.BackColor = Color.Pink And e.Node.Checked Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Searches the tree chosen by the radio buttons. With neither chosen, nothing happens.
    ''' </summary>
    Private Sub serchNodes()
        Dim trvs As TreeNodeCollection
        If (Rdo_Iineitems.Checked) Then
            trvs = trv_LineItems.Nodes
        ElseIf (Rdo_Members.Checked) Then
            trvs = trv_Members.Nodes
        Else
            Exit Sub
        End If

        For Each nodelist As TreeNode In trvs
            Filter_Tree(nodelist)
        Next
    End Sub

    ''' <summary>
    ''' Only descendants of the top-level nodes are recoloured. An empty search box clears every
    ''' highlight. A highlighted node's own colour is kept and restored when its highlight clears.
    ''' </summary>
    Private Sub Filter_Tree(ByVal ndParent As TreeNode)
        Try
            ' Errors in this loop are swallowed silently.
            For Each ndChild As TreeNode In ndParent.Nodes
                If UCase(ndChild.Text).Contains(UCase(txt_serarch.Text)) Then
                    If txt_serarch.Text = "" Then
                        restoreSearchColour(ndChild)
                    Else
                        ' The colour is stored only once, so a repeated search cannot overwrite
                        ' the original colour with the yellow highlight.
                        If Not searchColours.ContainsKey(ndChild) Then
                            searchColours.Add(ndChild, ndChild.BackColor)
                        End If
                        ndChild.BackColor = Color.Yellow
                    End If
                Else
                    restoreSearchColour(ndChild)
                End If
                Filter_Tree(ndChild)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Puts back a node's stored colour and forgets it. Nodes that were never highlighted keep
    ''' their colour.
    ''' </summary>
    Private Sub restoreSearchColour(ByVal node As TreeNode)
        If searchColours.ContainsKey(node) Then
            node.BackColor = searchColours(node)
            searchColours.Remove(node)
        End If
    End Sub

    ''' <summary>
    ''' The colour a node had before highlighting. For example, a tan node shown yellow still
    ''' reports tan.
    ''' </summary>
    Private Function markerColour(ByVal node As TreeNode) As Color
        If searchColours.ContainsKey(node) Then
            Return searchColours(node)
        End If
        Return node.BackColor
    End Function

    ''' <summary>
    ''' The search runs only when Enter is pressed, not on each keystroke.
    ''' </summary>
    Private Sub txt_serarch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_serarch.KeyDown
        If e.KeyCode = Keys.Enter Then
            serchNodes()
        End If
    End Sub

End Class
