' Loads a presentation tree and a calculation tree from database tables into two TreeViews and
' lets the user reorder, reweight, retype, add and delete their nodes, writing each change
' straight back through logicalObj. Every node carries an ArrayList Tag with a fixed layout: 0 id,
' 1 Element, 2 weight, 3 Type, 4 Level, 5 Role, 6 PresDocType, 7 RoleId. The data arrives either
' from a caller through SendOption or from GetData during Load, and FillTreeview then builds the
' nodes by following parent_id. A drag starts in ItemDrag, which records the dragged node and its
' original parent. DragDrop then moves the node and calls UpdateRankPres or UpdateRankCalculation,
' which rewrite parent_id, Rank and Element for the affected siblings. Each SQL write shows
' AppSettings.ConnectionStatus in a message box when it reports no affected rows and that status
' text is not empty.
Imports System.Data.OleDb
Imports RemoteClass

Public Class frm_Presentation
    ''' <summary>
    ''' Holds the loaded tables under the names that every lookup in this form uses. Load checks it
    ''' for Nothing to decide whether to fetch data itself.
    ''' </summary>
    Dim myDataSet As DataSet
    Dim myConnection As OleDbConnection
    Dim myCommand As OleDbCommand
    Dim myDataAdapter As OleDbDataAdapter
    ''' <summary>
    ''' Runs every query and data fetch in this form. Most methods call InitialiseConn on it first.
    ''' </summary>
    Dim logicalObj As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Scratch point reused by all four drag handlers. Each handler overwrites X and Y from the
    ''' event before reading it, so the starting value is never used.
    ''' </summary>
    Dim roll As Point = New Point(247, 22)
    ''' <summary>
    ''' The node being dragged. It is set in ItemDrag and read by DragOver, DragDrop and the two
    ''' rank-update methods after the move.
    ''' </summary>
    Dim LastNode As TreeNode = Nothing
    ''' <summary>
    ''' The parent the dragged node had when the drag began. After the move, LastNode.Parent points
    ''' at the new parent, so this field is the only way to reach the old sibling list and renumber
    ''' it.
    ''' </summary>
    Dim LastNode1 As TreeNode = Nothing
    ''' <summary>
    ''' Set to False when a drag is refused (no selection, or the root was picked). DragDrop then
    ''' ignores any drop that follows.
    ''' </summary>
    Dim mycheck As Boolean = True

    ''' <summary>
    ''' Takes a DataSet from the caller instead of querying. If this runs before the form loads, the
    ''' Load handler finds myDataSet set and skips its own fetch. Each tree needs at least one
    ''' top-level row, or Nodes.Item(0) throws.
    ''' </summary>
    Public Sub SendOption(ds As DataSet)
        Me.myDataSet = ds
        FillTreeview()
        Me.trv_Calculation.Nodes.Item(0).ExpandAll()
        Me.trv_Presentation.Nodes.Item(0).ExpandAll()
    End Sub

    Public Sub FillTreeview()
        ' Top-level rows are those whose is_parent compares equal to the string 'True'.
        ' FillTreeview adds nodes without clearing first, so a second call duplicates every tree.
        For Each row As DataRow In myDataSet.Tables("TreeView of Financial Statements").Select("is_parent='True'")
            ' Root nodes keep their full label. Only descendants get the us-gaap prefix trimmed.
            Dim parentnode As TreeNode = Me.trv_Presentation.Nodes.Add(row.Item("label"))
            parentnode.Tag = New ArrayList
            parentnode.Tag.Add(row.Item("id"))
            parentnode.Tag.Add(row.Item("Element"))
            parentnode.Tag.Add(row.Item("weight"))
            parentnode.Tag.Add(row.Item("Type"))
            parentnode.Tag.Add(row.Item("Level"))
            parentnode.Tag.Add(row.Item("Role"))
            parentnode.Tag.Add(row.Item("PresDocType"))
            parentnode.Tag.Add(row.Item("RoleId"))
            FillNodesRecursively(row, parentnode, myDataSet.Tables("TreeView of Financial Statements"))
        Next
        ' Same build as above, for the calculation tree, using the same Tag layout.
        For Each row As DataRow In myDataSet.Tables("Calculation").Select("is_parent='True'")
            Dim parentnode As TreeNode = Me.trv_Calculation.Nodes.Add(row.Item("label"))
            parentnode.Tag = New ArrayList
            parentnode.Tag.Add(row.Item("id"))
            parentnode.Tag.Add(row.Item("Element"))
            parentnode.Tag.Add(row.Item("weight"))
            parentnode.Tag.Add(row.Item("Type"))
            parentnode.Tag.Add(row.Item("Level"))
            parentnode.Tag.Add(row.Item("Role"))
            parentnode.Tag.Add(row.Item("PresDocType"))
            parentnode.Tag.Add(row.Item("RoleId"))
            FillNodesRecursively(row, parentnode, myDataSet.Tables("Calculation"))
        Next
    End Sub

    ''' <summary>
    ''' Depth-first build. Children are the rows whose parent_id equals this row's id, ordered by
    ''' id. The id is pasted into the filter text, so it must be numeric. Rows whose parent links
    ''' form a loop would recurse without end.
    ''' </summary>
    Public Sub FillNodesRecursively(ByVal row As DataRow, ByVal nd As TreeNode, ByVal dt As DataTable)
        For Each row1 As DataRow In dt.Select("parent_id=" & row.Item("id"), "id")
            Dim mylable As String = row1.Item("label")
            ' For us-gaap rows, everything up to and including the first colon is dropped. For
            ' example, "us-gaap:Assets" becomes "Assets". With no colon, IndexOf gives -1, the
            ' start becomes 0 and the label stays whole.
            If Trim(CStr(SessionState.Clean(row1.Item("prefix")))) = "us-gaap" Then
                mylable = mylable.Substring(mylable.IndexOf(":") + 1)
            End If
            Dim newnode As TreeNode = nd.Nodes.Add(mylable)
            newnode.Tag = New ArrayList
            newnode.Tag.Add(row1.Item("id"))
            newnode.Tag.Add(row1.Item("Element"))
            newnode.Tag.Add(row1.Item("weight"))
            newnode.Tag.Add(row1.Item("Type"))
            newnode.Tag.Add(row1.Item("Level"))
            newnode.Tag.Add(row1.Item("Role"))
            newnode.Tag.Add(row1.Item("PresDocType"))
            newnode.Tag.Add(row1.Item("RoleId"))
            FillNodesRecursively(row1, newnode, dt)
        Next
    End Sub

    Private Sub trv_Calculation_DragDrop(ByVal sender As Object, _
      ByVal e As DragEventArgs) Handles trv_Calculation.DragDrop
        ' Set the temporary coordinates to the drop point 
        roll.X = e.X
        ' e.X and e.Y are screen coordinates, which is why PointToClient follows.
        roll.Y = e.Y
        ' Transform the point from the form's origin to TreeView's
        roll = Me.trv_Calculation.PointToClient(roll)
        ' Find out which node we have dropped upon 
        Dim DropNode As TreeNode = Me.trv_Calculation.GetNodeAt(roll)
        ' A move goes ahead only if all of these hold: there is a node under the cursor; a drag
        ' was recorded and allowed; the target has a parent to insert into (so it is not a root);
        ' the original parent is known; the target has the same Role value (Tag 5) as the dragged
        ' node; and both nodes are in the same tree. The dragged node always becomes the next
        ' sibling of the target, never its child.
        If (DropNode Is Nothing) = False And (LastNode Is Nothing) = False And mycheck And (DropNode.Parent Is Nothing) = False And (LastNode1 Is Nothing) = False And DropNode.Tag(5) = LastNode.Tag(5) And DropNode.TreeView.Name = LastNode.TreeView.Name Then
            ' The target is a sibling of the dragged node, judged by the parent's id. Index
            ' handling depends on the direction of the move.
            If DropNode.Parent.Tag(0) = LastNode1.Tag(0) Then
                ' Moving down: removing the node first shifts the later siblings up one place. For
                ' A,B,C,D with A dropped on C, C becomes index 1, so the insert at 2 gives
                ' B,C,A,D.
                If DropNode.Index > LastNode.Index Then
                    LastNode1.Nodes.Remove(LastNode)
                    ' When the target is now the last child, the node is appended instead. For A
                    ' dropped on D: after removal the list is B,C,D, D is at index 2 and the count
                    ' is 3, so Add gives B,C,D,A.
                    If DropNode.Parent.Nodes.Count - 1 >= DropNode.Index + 1 Then
                        DropNode.Parent.Nodes.Insert(DropNode.Index + 1, LastNode)
                    Else
                        Dim SIndex As Integer = DropNode.Parent.Nodes.Add(LastNode)
                    End If
                Else
                    ' Moving up: removal does not change the target's index. For A,B,C,D with D
                    ' dropped on B, the insert at 2 gives A,B,D,C.
                    LastNode1.Nodes.Remove(LastNode)
                    DropNode.Parent.Nodes.Insert(DropNode.Index + 1, LastNode)
                End If
            Else
                ' Moving to another parent: the node is placed right after the target under the
                ' target's parent.
                LastNode1.Nodes.Remove(LastNode)
                DropNode.Parent.Nodes.Insert(DropNode.Index + 1, LastNode)
            End If
            ' The rank update reads LastNode and LastNode1, so it must run after the move and
            ' before either field changes.
            Me.trv_Calculation.SelectedNode = LastNode
            mycheck = True
            UpdateRankCalculation()
        End If
    End Sub

    Private Sub trv_Calculation_DragOver(ByVal sender As Object, _
      ByVal e As DragEventArgs) Handles trv_Calculation.DragOver
        ' Set the temporary coordinates to the drop point 
        roll.X = e.X
        roll.Y = e.Y
        ' Transform the point from the form's origin to TreeView's
        roll = Me.trv_Calculation.PointToClient(roll)
        ' Find out what node we are currently hovering over 
        Dim DropNode As TreeNode = Me.trv_Calculation.GetNodeAt(roll)
        ' This only highlights and sets the cursor effect; the real checks are repeated in
        ' DragDrop.
        If Not DropNode Is Nothing Then
            ' Highlight the node we are about to drop into 
            Me.trv_Calculation.SelectedNode = DropNode
            ' The drop is allowed only inside the same tree
            If DropNode.TreeView.Name = LastNode.TreeView.Name Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            ' The drop cannot occur, therefore, deny it 
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub trv_Calculation_ItemDrag(ByVal sender As Object, _
      ByVal e As ItemDragEventArgs) Handles trv_Calculation.ItemDrag
        'Set the drag node and initiate the DragDrop
        If Me.trv_Calculation.SelectedNode IsNot Nothing Then
            ' The first top-level node, matched by id, cannot be dragged. DoDragDrop blocks until
            ' the drop finishes, so DragDrop and the rank update run before this handler returns.
            ' The dragged node is SelectedNode, not e.Item.
            If Me.trv_Calculation.SelectedNode.Tag(0) <> Me.trv_Calculation.Nodes.Item(0).Tag(0) Then
                Me.trv_Calculation.SelectedNode.Collapse()
                mycheck = True
                LastNode = Me.trv_Calculation.SelectedNode
                LastNode1 = Me.trv_Calculation.SelectedNode.Parent
                Dim effect As DragDropEffects = Me.trv_Calculation.DoDragDrop(Me.trv_Calculation.SelectedNode, _
                 DragDropEffects.Move)
            Else
                mycheck = False
            End If
        Else
            mycheck = False
        End If
    End Sub

    Private Sub trv_Presentation_DragDrop(ByVal sender As Object, _
      ByVal e As DragEventArgs) Handles trv_Presentation.DragDrop
        ' Set the temporary coordinates to the drop point 
        roll.X = e.X
        roll.Y = e.Y
        ' Transform the point from the form's origin to TreeView's
        roll = Me.trv_Presentation.PointToClient(roll)
        ' Find out which node we have dropped upon 
        Dim DropNode As TreeNode = Me.trv_Presentation.GetNodeAt(roll)
        ' Same rules as the calculation drop; only the rank update called at the end differs.
        If (DropNode Is Nothing) = False And (LastNode Is Nothing) = False And mycheck And (DropNode.Parent Is Nothing) = False And (LastNode1 Is Nothing) = False And DropNode.Tag(5) = LastNode.Tag(5) And DropNode.TreeView.Name = LastNode.TreeView.Name Then
            If DropNode.Parent.Tag(0) = LastNode1.Tag(0) Then
                If DropNode.Index > LastNode.Index Then
                    LastNode1.Nodes.Remove(LastNode)
                    If DropNode.Parent.Nodes.Count - 1 >= DropNode.Index + 1 Then
                        DropNode.Parent.Nodes.Insert(DropNode.Index + 1, LastNode)
                    Else
                        Dim SIndex As Integer = DropNode.Parent.Nodes.Add(LastNode)
                    End If
                Else
                    LastNode1.Nodes.Remove(LastNode)
                    DropNode.Parent.Nodes.Insert(DropNode.Index + 1, LastNode)
                End If
            Else
                LastNode1.Nodes.Remove(LastNode)
                DropNode.Parent.Nodes.Insert(DropNode.Index + 1, LastNode)
            End If
            Me.trv_Presentation.SelectedNode = LastNode
            mycheck = True
            UpdateRankPres()
        End If
    End Sub

    ''' <summary>
    ''' Same as the calculation DragOver, applied to the presentation tree.
    ''' </summary>
    Private Sub trv_Presentation_DragOver(ByVal sender As Object, _
      ByVal e As DragEventArgs) Handles trv_Presentation.DragOver
        ' Set the temporary coordinates to the drop point 
        roll.X = e.X
        roll.Y = e.Y
        ' Transform the point from the form's origin to TreeView's
        roll = Me.trv_Presentation.PointToClient(roll)
        ' Find out what node we are currently hovering over 
        Dim DropNode As TreeNode = Me.trv_Presentation.GetNodeAt(roll)
        If Not DropNode Is Nothing Then
            ' Highlight the node we are about to drop into 
            Me.trv_Presentation.SelectedNode = DropNode
            ' The drop is allowed only inside the same tree
            If DropNode.TreeView.Name = LastNode.TreeView.Name Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            ' The drop cannot occur, therefore, deny it 
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Walks up from the node to the ancestor that sits directly under a node whose text matches
    ''' the first top-level node, and returns that ancestor's Element (Tag 1). For Root &gt;
    ''' Statement &gt; Line &gt; Sub, a call on Sub returns the Element of Statement. A node with no
    ''' parent throws inside the Try and yields "".
    ''' </summary>
    Private Function FindNodeString(e As TreeNode) As String
        Dim nd As TreeNode = e
        Dim MainStr As String

        While True
            Try
                If nd.Parent.Text = nd.TreeView.Nodes.Item(0).Text Then
                    MainStr = CStr(nd.Tag(1))
                Else
                    nd = nd.Parent
                    Continue While
                End If
            Catch ex As Exception
                MainStr = ""
            End Try
            Exit While
        End While

        Return MainStr
    End Function

    ''' <summary>
    ''' Rewrites every descendant of nd in table str, depth-first. Each row gets its parent's id, a
    ''' 1-based Rank, its top-branch Element, and the RoleId from Tag 7 of the node being walked.
    ''' Since nd changes at each level, grandchildren take RoleId from their own parent's Tag.
    ''' </summary>
    Private Sub InsertFrmRoot(nd As TreeNode, str As String)
        For Each child As TreeNode In nd.Nodes
            SessionState.ToStr("Node : " & child.Text & "    ", 0, 0)
            Dim sqlstr As String = "Update " & str & " set parent_id = " & SessionState.ToStr(child.Parent.Tag(0)) & ", Rank = " & Val(child.Index + 1) & ", Element = '" & Replace(SessionState.ToStr(FindNodeString(child)), "'", "''") & "', RoleId = " & CStr(nd.Tag(7)) & " where id = " & child.Tag(0)
            ' A write counts as failed only when it affects no row and the status text is not
            ' empty. Failures show a message but do not stop the loop.
            If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
            End If
            InsertFrmRoot(child, str)
        Next
    End Sub

    ''' <summary>
    ''' Two passes after a presentation move. The first renumbers the old parent's remaining
    ''' children from 1 to close the gap. The second rewrites every child of the new parent with
    ''' parent_id, Rank, Element and the new parent's RoleId. When the node stayed under the same
    ''' parent, both lists are the same and every sibling is written twice.
    ''' </summary>
    Private Sub UpdateRankPres()
        Try
            logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)
            ' The value passed is the old sibling count plus the moved subtree's node count plus
            ' the new sibling count. EndProgress is called on both the success path and the error
            ' path.
            SessionState.WriteLogNew2(0, LastNode1.Nodes.Count + LastNode.GetNodeCount(True) + LastNode.Parent.Nodes.Count)
            For Each child As TreeNode In LastNode1.Nodes
                SessionState.ToStr("Node : " & child.Text & "    ", 0, 0)
                Dim sqlstr As String = "Update [TreeView of Financial Statements] Set Rank = " & Val(child.Index + 1) & " where id = " & child.Tag(0)
                If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
                End If
            Next
            For Each child As TreeNode In LastNode.Parent.Nodes
                SessionState.ToStr("Node : " & child.Text & "    ", 0, 0)
                Dim sqlstr As String = "Update [TreeView of Financial Statements] Set parent_id = " & SessionState.ToStr(child.Parent.Tag(0)) & ", Rank = " & Val(child.Index + 1) & ", Element = '" & Replace(FindNodeString(child), "'", "''") & "', RoleId = " & CStr(LastNode.Parent.Tag(7)) & " where id = " & child.Tag(0)
                If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
                End If
                ' Only the moved node's subtree is rewritten in full, because its top-branch
                ' Element and RoleId may have changed with the move.
                If child.Tag(0) = LastNode.Tag(0) Then
                    InsertFrmRoot(child, "TreeView of Financial Statements")
                End If
            Next
            SessionState.EndProgress()
        Catch ex As Exception
            SessionState.EndProgress()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new DataSet. "top 0" loads only the Elements columns, with no rows. Each query
    ''' fills a DataTable under the name given last, and those names (for example "Calculation") are
    ''' what the other methods look up.
    ''' </summary>
    Public Sub GetData()
        myDataSet = New DataSet

        logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)
        logicalObj.GetDataSet(AppSettings.Connection, "SELECT  top 0 * FROM Elements", AppSettings.ConnectionStatus, myDataSet, "Elements")
        logicalObj.GetDataSet(AppSettings.Connection, "SELECT * From [TreeView of Financial Statements]", AppSettings.ConnectionStatus, myDataSet, "TreeView of Financial Statements")
        logicalObj.GetDataSet(AppSettings.Connection, "SELECT * From [calculation]", AppSettings.ConnectionStatus, myDataSet, "Calculation")
        logicalObj.GetDataSet(AppSettings.Connection, "SELECT * From [Group]", AppSettings.ConnectionStatus, myDataSet, "Group")
        logicalObj.GetDataSet(AppSettings.Connection, "SELECT * From [Presentation]", AppSettings.ConnectionStatus, myDataSet, "Presentation")
        logicalObj.GetDataSet(AppSettings.Connection, "SELECT * From [Role]", AppSettings.ConnectionStatus, myDataSet, "Role")
    End Sub

    ''' <summary>
    ''' Mirrors UpdateRankPres for the calculation table, with two differences: Rank is the 0-based
    ''' Index here, and RoleId is not written. The moved subtree is still rewritten by
    ''' InsertFrmRoot, which writes Index+1 and RoleId, so the moved node's descendants get 1-based
    ''' ranks while its siblings get 0-based ones.
    ''' </summary>
    Private Sub UpdateRankCalculation()
        Try
            logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)
            SessionState.WriteLogNew2(0, LastNode1.Nodes.Count + LastNode.GetNodeCount(True) + LastNode.Parent.Nodes.Count)
            For Each child As TreeNode In LastNode1.Nodes
                SessionState.ToStr("Node : " & child.Text & "    ", 0, 0)
                Dim sqlstr As String = "Update [Calculation] Set Rank = " & child.Index & " where id = " & child.Tag(0)
                If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
                End If
            Next
            For Each child As TreeNode In LastNode.Parent.Nodes
                SessionState.ToStr("Node : " & child.Text & "    ", 0, 0)
                Dim sqlstr As String = "Update [Calculation] Set parent_id = " & SessionState.ToStr(child.Parent.Tag(0)) & ", Rank = " & child.Index & ", Element = '" & Replace(FindNodeString(child), "'", "''") & "' where id = " & child.Tag(0)
                If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
                End If
                If child.Tag(0) = LastNode.Tag(0) Then
                    InsertFrmRoot(child, "Calculation")
                End If
            Next
            SessionState.EndProgress()
        Catch ex As Exception
            SessionState.EndProgress()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the weight already placed in Tag 2, then copies it to the matching DataSet row by id.
    ''' If no DataSet row matches, indexing (0) throws after the database write, and the exception
    ''' is swallowed.
    ''' </summary>
    Private Sub UpdateWeight(e As TreeNode, mystr As String)
        Try
            logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)
            Dim sqlstr As String = "Update [" & mystr & "] set weight = " & e.Tag(2) & " where id = " & e.Tag(0)
            If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
            End If
            myDataSet.Tables(mystr).Select("id=" & e.Tag(0))(0).Item("weight") = e.Tag(2)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes str1 to the Display column and mirrors it in the DataSet. The menu handlers below
    ''' pass 3 for Default, 1 for ShowLineItemsInMembers and 2 for ShowMembersUnderTheLineItems.
    ''' </summary>
    Private Sub UpdateRankRole(e As TreeNode, mystr As String, str1 As Integer)
        Try
            logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)
            Dim sqlstr As String = "Update [" & mystr & "] set Display = " & str1 & " where id = " & e.Tag(0)
            If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
            End If
            myDataSet.Tables(mystr).Select("id=" & e.Tag(0))(0).Item("Display") = str1
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the database; neither the DataSet nor Tag 6 is changed. mystr is quoted without
    ''' escaping, and the callers pass only "BS", "PL" or "Hide".
    ''' </summary>
    Private Sub UpdatePresDocType(e As TreeNode, mystr As String)
        Try
            logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)
            Dim sqlstr As String = "Update [TreeView of Financial Statements] set PresDocType = '" & mystr & "' where id = " & e.Tag(0)
            If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub trv_Presentation_ItemDrag(ByVal sender As Object, _
  ByVal e As ItemDragEventArgs) Handles trv_Presentation.ItemDrag
        'Set the drag node and initiate the DragDrop
        If Me.trv_Presentation.SelectedNode IsNot Nothing Then
            ' Same drag start as the calculation tree, applied to the presentation tree.
            If Me.trv_Presentation.SelectedNode.Tag(0) <> Me.trv_Presentation.Nodes.Item(0).Tag(0) Then
                Me.trv_Presentation.SelectedNode.Collapse()
                mycheck = True
                LastNode = Me.trv_Presentation.SelectedNode
                LastNode1 = Me.trv_Presentation.SelectedNode.Parent
                Dim effect As DragDropEffects = Me.trv_Presentation.DoDragDrop(Me.trv_Presentation.SelectedNode, _
                 DragDropEffects.Move)
            Else
                mycheck = False
            End If
        Else
            mycheck = False
        End If
    End Sub

    ''' <summary>
    ''' Weight 1. The right-click handler hides this item when the weight is already 1.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        If Me.trv_Calculation.SelectedNode IsNot Nothing Then
            Me.trv_Calculation.SelectedNode.Tag(2) = 1
            UpdateWeight(Me.trv_Calculation.SelectedNode, "Calculation")
        End If
    End Sub

    ''' <summary>
    ''' Builds a path from the node up to its root, leaf first, with each text prefixed by "/". For
    ''' Cash under Assets under BS the result is "/Cash/Assets/BS".
    ''' </summary>
    Private Function FindNodeString1(e As TreeNode) As String
        Dim MainStr As String
        Try
            Dim str As String = ""
            Dim nd As TreeNode = e
            While True
                If nd.Parent Is Nothing Then
                    str = str & "/" & nd.Text
                    Exit While
                End If
                str = str & "/" & nd.Text
                nd = nd.Parent
            End While
            MainStr = str
        Catch ex As Exception
            MainStr = ""
        End Try

        Return MainStr
    End Function

    ''' <summary>
    ''' Weight -1. Hidden when the weight is already -1.
    ''' </summary>
    Private Sub SubtractToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubtractToolStripMenuItem.Click
        If Me.trv_Calculation.SelectedNode IsNot Nothing Then
            Me.trv_Calculation.SelectedNode.Tag(2) = -1
            UpdateWeight(Me.trv_Calculation.SelectedNode, "Calculation")
        End If
    End Sub

    ''' <summary>
    ''' Reloads only the rows of the presentation DataTable; the TreeView is not rebuilt here.
    ''' </summary>
    Private Sub GetDataPres()
        myDataSet.Tables("TreeView of Financial Statements").Rows.Clear()
        logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)
        logicalObj.GetDataSet(AppSettings.Connection, "SELECT * From [TreeView of Financial Statements]", AppSettings.ConnectionStatus, myDataSet, "TreeView of Financial Statements")
    End Sub

    ''' <summary>
    ''' Same reload for the calculation rows.
    ''' </summary>
    Private Sub GetDataCal()
        myDataSet.Tables("Calculation").Rows.Clear()
        logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)
        logicalObj.GetDataSet(AppSettings.Connection, "SELECT * From [calculation]", AppSettings.ConnectionStatus, myDataSet, "Calculation")
    End Sub

    ''' <summary>
    ''' A click of either button selects the node first, so the menu handlers act on the clicked
    ''' node. The menu then shows Add and Subtract by the current weight: 1 shows only Subtract, -1
    ''' shows only Add, and anything else shows both.
    ''' </summary>
    Private Sub trv_Calculation_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles trv_Calculation.NodeMouseClick
        If Not e.Node Is Nothing Then
            Me.trv_Calculation.SelectedNode = e.Node
        End If

        If (e.Node Is Nothing) = False And e.Button = MouseButtons.Right Then
            If e.Node.Tag(2) = 1 Then
                Me.AddToolStripMenuItem.Visible = False
                Me.SubtractToolStripMenuItem.Visible = True
            ElseIf e.Node.Tag(2) = -1 Then
                Me.AddToolStripMenuItem.Visible = True
                Me.SubtractToolStripMenuItem.Visible = False
            Else
                Me.AddToolStripMenuItem.Visible = True
                Me.SubtractToolStripMenuItem.Visible = True
            End If

            ' On the first top-level node only a role can be added; on any other node only an
            ' element can be added.
            If e.Node.Tag(0) = Me.trv_Calculation.Nodes.Item(0).Tag(0) Then
                Me.AddRoleToolStripMenuItem.Visible = True
                Me.AddElementToolStripMenuItem.Visible = False
            Else
                Me.AddElementToolStripMenuItem.Visible = True
                Me.AddRoleToolStripMenuItem.Visible = False
            End If

            Me.ContextMenuStrip1.Show(Me.trv_Calculation, e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' Opens the add dialog for the selected presentation node. It passes that node's Element, its
    ''' top-branch Element and its Level (Tag 4), with the presentation tree first. ShowDialog
    ''' blocks, so the reload runs after the dialog closes.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        FormRegistry.AddElementForm = New frm_AddElement
        FormRegistry.AddElementForm.SendOption(myDataSet, CStr(Me.trv_Presentation.SelectedNode.Tag(1)), FindNodeString(Me.trv_Presentation.SelectedNode), True, trv_Presentation, trv_Calculation, Me.trv_Presentation.SelectedNode.Tag(4))
        Dim str As DialogResult = FormRegistry.AddElementForm.ShowDialog()
        GetDataPres()
    End Sub

    Private Sub trv_Presentation_MouseDown(sender As Object, e As MouseEventArgs) Handles trv_Presentation.MouseDown

    End Sub

    ''' <summary>
    ''' On the root, role adding is shown and element adding is hidden. On other nodes, element
    ''' adding is always shown and role adding depends on CanAddRole.
    ''' </summary>
    Private Sub trv_Presentation_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trv_Presentation.NodeMouseClick
        If Not e.Node Is Nothing Then
            Me.trv_Presentation.SelectedNode = e.Node
        End If

        If (e.Node Is Nothing) = False And e.Button = MouseButtons.Right Then
            If Me.trv_Presentation.SelectedNode.Tag(0) = Me.trv_Presentation.Nodes.Item(0).Tag(0) Then
                Me.ToolStripMenuItem4.Visible = True
                Me.ToolStripMenuItem3.Visible = False
            Else
                Me.ToolStripMenuItem3.Visible = True
                If CanAddRole(e.Node) Then
                    Me.ToolStripMenuItem4.Visible = True
                Else
                    Me.ToolStripMenuItem4.Visible = False
                End If
            End If

            ' The BS, PL and Hide items appear only for direct children of the first top-level
            ' node.
            If Me.trv_Presentation.SelectedNode.Parent IsNot Nothing Then
                If Me.trv_Presentation.SelectedNode.Parent.Tag(0) = Me.trv_Presentation.Nodes.Item(0).Tag(0) Then
                    Me.BSItemToolStripMenuItem.Visible = True
                    Me.PLItemToolStripMenuItem.Visible = True
                    Me.HideToolStripMenuItem.Visible = True
                Else
                    Me.BSItemToolStripMenuItem.Visible = False
                    Me.PLItemToolStripMenuItem.Visible = False
                    Me.HideToolStripMenuItem.Visible = False
                End If
            Else
                Me.BSItemToolStripMenuItem.Visible = False
                Me.PLItemToolStripMenuItem.Visible = False
                Me.HideToolStripMenuItem.Visible = False
            End If

            Me.ContextMenuStrip2.Show(Me.trv_Presentation, e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' Deletes every descendant row in table str, depth-first. For each one it also clears Posted
    ''' on the Elements row that matches the node text, the parent id and the node id (compared as
    ''' text). Errors in the Elements update are ignored.
    ''' </summary>
    Private Sub DeleteChildNodes(e As TreeNode, str As String)
        For Each child As TreeNode In e.Nodes
            Dim sqlstr As String = "Delete from " & str & " where id = " & CStr(child.Tag(0))
            If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
            End If
            Try
                sqlstr = "Update Elements set Posted = False where Element = '" & Replace(SessionState.ToStr(child.Text), "'", "''") & "' and ParentId = " & SessionState.ToStr(child.Parent.Tag(0)) & " and NodeId = '" & SessionState.ToStr(child.Tag(0)) & "'"
                If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
                End If
            Catch ex As Exception
            End Try

            DeleteChildNodes(child, str)
        Next
    End Sub

    ''' <summary>
    ''' Deletes the node's row first. The Elements reset is tried whatever the delete returned.
    ''' Descendants and the tree node itself are removed only when the delete affected a row;
    ''' otherwise the node stays visible. The DataSet is not touched here, so callers reload it
    ''' afterwards.
    ''' </summary>
    Private Sub DeleteNew(e As TreeNode, str As String)
        Try
            logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)
            Dim er As Integer = CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, "Delete from [" & str & "] where id = " & CStr(e.Tag(0)), AppSettings.ConnectionStatus, Nothing))
            If Not (er > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
            End If
            Try
                Dim sqlstr As String = "Update Elements set Posted = False where Element = '" & Replace(SessionState.ToStr(e.Text), "'", "''") & "' and ParentId = " & SessionState.ToStr(e.Parent.Tag(0)) & " and NodeId = '" & SessionState.ToStr(e.Tag(0)) & "'"
                Dim result As Object = logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)
            Catch ex As Exception
            End Try
            If er > 0 Then
                DeleteChildNodes(e, str)
                e.Remove()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only nodes without children can be deleted; for any other node the click does nothing.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        If Me.trv_Presentation.SelectedNode.Nodes.Count = 0 Then
            DeleteNew(Me.trv_Presentation.SelectedNode, "TreeView of Financial Statements")
            GetDataPres()
        End If
    End Sub

    ''' <summary>
    ''' Same dialog as for the presentation tree, but with the calculation tree first and False as
    ''' the fourth argument.
    ''' </summary>
    Private Sub AddElementToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddElementToolStripMenuItem.Click
        FormRegistry.AddElementForm = New frm_AddElement
        FormRegistry.AddElementForm.SendOption(myDataSet, CStr(Me.trv_Calculation.SelectedNode.Tag(1)), FindNodeString(Me.trv_Calculation.SelectedNode), False, trv_Calculation, trv_Presentation, Me.trv_Calculation.SelectedNode.Tag(4))
        Dim str As DialogResult = FormRegistry.AddElementForm.ShowDialog()
        GetDataCal()
    End Sub

    ''' <summary>
    ''' Role adding passes "Role", an empty string and 8, the same values the presentation handler
    ''' passes; only the tree order differs.
    ''' </summary>
    Private Sub AddRoleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddRoleToolStripMenuItem.Click
        FormRegistry.AddElementForm = New frm_AddElement
        FormRegistry.AddElementForm.SendOption(myDataSet, "Role", "", False, trv_Calculation, trv_Presentation, 8)
        Dim str As DialogResult = FormRegistry.AddElementForm.ShowDialog()
        GetDataCal()
    End Sub

    ''' <summary>
    ''' True unless the Element (Tag 1) contains "Disclosure" and that same Element already appears
    ''' in the Calculation or Presentation rows. For example, a Disclosure element already in
    ''' Presentation returns False and hides role adding.
    ''' </summary>
    Private Function CanAddRole(e As TreeNode) As Boolean
        Dim result As Boolean
        If Not Trim(CStr(SessionState.Clean(e.Tag(1)))).Contains("Disclosure") Then
            result = True
        Else
            If myDataSet.Tables("Calculation").Select("Element = '" & Replace(e.Tag(1) & "", "'", "''") & "'").Length > 0 Or myDataSet.Tables("Presentation").Select("Element = '" & Replace(SessionState.ToStr(e.Tag(1)), "'", "''") & "'").Length > 0 Then
                result = False
            Else
                result = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Leaf-only delete for the calculation tree, followed by a reload of its rows.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem1.Click
        If Me.trv_Calculation.SelectedNode.Nodes.Count = 0 Then
            DeleteNew(Me.trv_Calculation.SelectedNode, "Calculation")
            GetDataCal()
        End If
    End Sub

    ''' <summary>
    ''' After a role is added from the presentation tree, both tables are reloaded.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        FormRegistry.AddElementForm = New frm_AddElement
        FormRegistry.AddElementForm.SendOption(myDataSet, "Role", "", False, trv_Presentation, trv_Calculation, 8)
        Dim str As DialogResult = FormRegistry.AddElementForm.ShowDialog()
        GetDataPres()
        GetDataCal()
    End Sub

    ''' <summary>
    ''' Marks the node's PresDocType as "BS". The item is offered only on children of the root.
    ''' </summary>
    Private Sub BSItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BSItemToolStripMenuItem.Click
        UpdatePresDocType(Me.trv_Presentation.SelectedNode, "BS")
    End Sub

    Private Sub PLItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PLItemToolStripMenuItem.Click
        UpdatePresDocType(Me.trv_Presentation.SelectedNode, "PL")
    End Sub

    Private Sub HideToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HideToolStripMenuItem.Click
        UpdatePresDocType(Me.trv_Presentation.SelectedNode, "Hide")
    End Sub

    ''' <summary>
    ''' Fetches and builds only when SendOption has not supplied data. Any error, such as a table
    ''' with no top-level row making Nodes.Item(0) throw, is swallowed and the form opens as it
    ''' stands.
    ''' </summary>
    Private Sub frm_Presentation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If myDataSet Is Nothing Then
                GetData()
                FillTreeview()
                Me.trv_Calculation.Nodes.Item(0).ExpandAll()
                Me.trv_Presentation.Nodes.Item(0).ExpandAll()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores a leaf-to-root path for every node below the first top-level node of each tree. That
    ''' root's direct children are written here, and UpdatePath handles deeper levels. The root
    ''' itself and any other top-level nodes get no path.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        logicalObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), 0)

        For Each node As TreeNode In Me.trv_Presentation.Nodes.Item(0).Nodes
            Dim sqlstr As String = "Update [TreeView of Financial Statements] Set Path = '" & Replace(SessionState.ToStr(FindNodeString1(node)), "'", "''") & "' where id = " & node.Tag(0)
            If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
            End If
            UpdatePath(node, "TreeView of Financial Statements")
        Next
        For Each node As TreeNode In Me.trv_Calculation.Nodes.Item(0).Nodes
            Dim sqlstr As String = "Update [calculation] Set Path = '" & Replace(SessionState.ToStr(FindNodeString1(node)), "'", "''") & "' where id = " & node.Tag(0)
            If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
            End If
            UpdatePath(node, "calculation")
        Next
        Dim lbl As DialogResult = MessageBox.Show("Paths updated")
    End Sub

    ''' <summary>
    ''' Recursive part of the path rewrite: each child gets its own path, then its children follow.
    ''' </summary>
    Private Sub UpdatePath(e As TreeNode, str As String)
        For Each child As TreeNode In e.Nodes
            Dim sqlstr As String = "Update [" & str & "] Set Path = '" & Replace(SessionState.ToStr(FindNodeString1(child)), "'", "''") & "' where id = " & child.Tag(0)
            If Not (CInt(logicalObj.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim PrerrMsg As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Information)
            End If
            UpdatePath(child, str)
        Next
    End Sub

    ''' <summary>
    ''' Weight 1 for the presentation tree. Unlike the calculation menu, no visibility rule is
    ''' applied to these weight items.
    ''' </summary>
    Private Sub AddToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem1.Click
        If Me.trv_Presentation.SelectedNode IsNot Nothing Then
            Me.trv_Presentation.SelectedNode.Tag(2) = 1
            UpdateWeight(Me.trv_Presentation.SelectedNode, "TreeView of Financial Statements")
        End If
    End Sub

    Private Sub SubtractToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SubtractToolStripMenuItem1.Click
        If Me.trv_Presentation.SelectedNode IsNot Nothing Then
            Me.trv_Presentation.SelectedNode.Tag(2) = -1
            UpdateWeight(Me.trv_Presentation.SelectedNode, "TreeView of Financial Statements")
        End If
    End Sub

    ''' <summary>
    ''' Weight 0.
    ''' </summary>
    Private Sub NullToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NullToolStripMenuItem.Click
        If Me.trv_Presentation.SelectedNode IsNot Nothing Then
            Me.trv_Presentation.SelectedNode.Tag(2) = 0
            UpdateWeight(Me.trv_Presentation.SelectedNode, "TreeView of Financial Statements")
        End If
    End Sub

    ''' <summary>
    ''' Display 3.
    ''' </summary>
    Private Sub DefaultToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefaultToolStripMenuItem.Click
        If Me.trv_Presentation.SelectedNode IsNot Nothing Then
            UpdateRankRole(Me.trv_Presentation.SelectedNode, "TreeView of Financial Statements", 3)
        End If
    End Sub

    Private Sub ShowLineItemsInMembersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowLineItemsInMembersToolStripMenuItem.Click
        If Me.trv_Presentation.SelectedNode IsNot Nothing Then
            UpdateRankRole(Me.trv_Presentation.SelectedNode, "TreeView of Financial Statements", 1)
        End If
    End Sub

    Private Sub ShowMembersUnderTheLineItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowMembersUnderTheLineItemsToolStripMenuItem.Click
        If Me.trv_Presentation.SelectedNode IsNot Nothing Then
            UpdateRankRole(Me.trv_Presentation.SelectedNode, "TreeView of Financial Statements", 2)
        End If
    End Sub
End Class
