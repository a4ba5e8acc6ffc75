''' <summary>
''' Lets the user find a node under a given tree node by typing part of its text, then selects that
''' node in the caller's TreeView and closes. SendOption must be called first: it stores the
''' dataset, root node and tree, and flattens every descendant of the root into an in-memory table
''' of text, node name and the number in the node's Tag(0). Each search of two or more characters
''' filters that table with a LIKE pattern into the list. Enter or a double-click reads the chosen
''' row's number, follows the Prt_Value parent links in the dataset's first table to build a key
''' path, and walks the tree by node names to select that node.
''' </summary>
Public Class Frm_SelectNode
    Dim _DataOption_ As DataSet
    Dim _TreeNodeRoot_ As TreeNode
    Dim dt As DataTable
    Dim _TreeView_ As TreeView
    Sub SendOption(ds As DataSet, RootNode As TreeNode, trv As TreeView)
        Me.Text = RootNode.Text
        _DataOption_ = ds
        _TreeNodeRoot_ = RootNode
        _TreeView_ = trv
        ' The table is built only after the fields are set, because setChild recurses from
        ' _TreeNodeRoot_.
        appendData()
    End Sub
    Private Sub appendData()
        dt = New DataTable
        Dim c1 As DataColumn = dt.Columns.Add("Text", GetType(String))
        Dim c2 As DataColumn = dt.Columns.Add("AC", GetType(String))
        Dim c3 As DataColumn = dt.Columns.Add("Value", GetType(Decimal))

        setChild()
    End Sub
    Private Sub setChild()
        ' The field doubles as the recursion cursor, so it is saved here and restored after the
        ' loop. That leaves it on the original root, which FeedData needs for trimming AC.
        Dim savedRoot As TreeNode = _TreeNodeRoot_
        For Each nd As TreeNode In _TreeNodeRoot_.Nodes
            ' Rows go in depth-first, each parent before its children. Each node's Tag must be
            ' indexable, and Val gives 0 when Tag(0) has no leading number.
            Dim row As DataRow = dt.Rows.Add(nd.Text, nd.Name, Val(CStr(nd.Tag(0))))
            _TreeNodeRoot_ = nd
            setChild()
        Next
        _TreeNodeRoot_ = savedRoot
    End Sub
    Private Sub txt_Search_TextChanged(sender As Object, e As EventArgs) Handles txt_Search.TextChanged
        ' Fewer than two characters only empty the list, so a single letter never scans the table.
        If Len(txt_Search.Text) >= 2 Then
            ListView1.Items.Clear()
            FeedData()
        Else
            ListView1.Items.Clear()
        End If
    End Sub

    Private Function EscapeLikeValue(value As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In value
            Select Case ch
                ' DataTable.Select matches these characters literally inside brackets, and the
                ' quote is doubled for the string literal. For example, "5%'s" becomes "5[%]''s".
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Sub FeedData()
        For Each rl As DataRow In dt.Select("Text like '%" & EscapeLikeValue(txt_Search.Text) & "%'")
            Dim lv As New ListViewItem(CStr(rl("Text")))
            ' The code column is AC with everything up to and including the first occurrence of
            ' the root text removed. For example, AC "RootA.B" under root "Root" gives 0 + 4 = 4,
            ' so "A.B".
            lv.SubItems.Add(CStr(rl("AC")).Substring(CStr(rl("AC")).IndexOf(_TreeNodeRoot_.Text) + Len(_TreeNodeRoot_.Text)))
            lv.SubItems.Add(CStr(rl("Value")))
            ' Naming the item by its text lets it be found later by that text as a key.
            lv.Name = CStr(rl("Text"))
            ListView1.Items.Add(lv)
        Next

        For Each row As DataRow In dt.Select("Text like '%" & EscapeLikeValue(txt_Search.Text) & "%'")
            If ListView1.Items(CStr(row("Text"))) Is Nothing Then
                Dim lv As New ListViewItem(CStr(row("Text")))
                lv.SubItems.Add(CStr(row("AC")).Substring(CStr(row("AC")).IndexOf(_TreeNodeRoot_.Text) + Len(_TreeNodeRoot_.Text)))
                lv.SubItems.Add(CStr(row("Value")))
                ListView1.Items.Add(lv)
            End If
        Next
        ' The first item is preselected only when there are more than five matches. With five or
        ' fewer, the user must press Down or click before Enter acts.
        If ListView1.Items.Count > 5 Then
            ListView1.Items(0).Selected = True
        End If
    End Sub

    Private Sub Frm_SelectNode_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub txt_Search_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Search.KeyDown
        If e.KeyCode = Keys.Enter And ListView1.SelectedItems.Count > 0 Then
            ' The third column holds Value as text, and Val then CInt turn "120" into 120, the
            ' GE_Value to look up.
            ListView1_KeyDown(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            Dim xx As Boolean = ExtensionFunction.SelectNode(_TreeView_)
            Me.Close()
        ElseIf e.KeyCode = Keys.Down Then
            If ListView1.Items.Count > 0 Then
                If ListView1.SelectedItems.Count = 0 Then
                    ListView1.Items(0).Selected = True
                Else
                    ' Down at the last item and Up at index 0 leave the selection where it is, so
                    ' it never wraps.
                    If ListView1.Items.Count > (ListView1.SelectedItems(0).Index + 1) Then
                        ListView1.Items(ListView1.SelectedItems(0).Index + 1).Selected = True
                    End If

                End If
            End If
        ElseIf e.KeyCode = Keys.Up Then
            If ListView1.Items.Count > 0 Then
                If ListView1.SelectedItems.Count = 0 Then
                    ListView1.Items(0).Selected = True
                Else
                    If ListView1.SelectedItems(0).Index <> 0 Then
                        ListView1.Items(ListView1.SelectedItems(0).Index - 1).Selected = True
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows Prt_Value links from Value up to 0, collecting Value and its ancestor keys root-first, then
    ''' follows those Name keys down from the first top node. E.g. 120→100→10→0 gives the path
    ''' "10","100","120". A value with no GE_Value row throws.
    ''' </summary>
    Private Sub ListView1_KeyDown(Value As Integer)
        Dim tn_Of_Frm As TreeNode = _TreeView_.Nodes(0)
        Dim test As New ArrayList

        Dim gecode As String = Value.ToString()
        Dim iii As Integer = test.IndexOf(gecode)

        Do
            test.Insert(0, gecode)
            ' Each step finds the row whose GE_Value equals the current key and moves to its
            ' Prt_Value. The key enters the filter unquoted, so it must read as a number.
            gecode = CStr(_DataOption_.Tables(0).Select("GE_Value = " & gecode)(0)("Prt_Value"))
            If gecode = "0" Then
                Exit Do
            End If
        Loop


        For i As Integer = 0 To test.Count - 1
            ' Nodes(key) matches child nodes by Name, so node names must equal the GE_Value keys
            ' at every level of the path.
            tn_Of_Frm = tn_Of_Frm.Nodes(CStr(test(i)))
        Next
        _TreeView_.SelectedNode = tn_Of_Frm
        _TreeView_.SelectedNode = tn_Of_Frm

    End Sub

    Private Sub txt_Search_TextChanged_Changed()
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        If ListView1.SelectedItems.Count > 0 Then
            ' This follows the same sequence as Enter: select the node in the tree, then hand the
            ' tree to ExtensionFunction.SelectNode before closing.
            ListView1_KeyDown(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            Dim xx As Boolean = ExtensionFunction.SelectNode(_TreeView_)
            Me.Close()
        End If
    End Sub

    Private Sub ListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Enter And ListView1.SelectedItems.Count > 0 Then
            ListView1_KeyDown(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            Dim xx As Boolean = ExtensionFunction.SelectNode(_TreeView_)
            Me.Close()
        End If
    End Sub

    Private Sub txt_Search_Click(sender As Object, e As EventArgs) Handles txt_Search.Click

    End Sub

    Private Sub Frm_SelectNode_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter at form level closes without selecting anything. Any other key passes the
            ' search box to ExtensionFunction.KeyEvent_PK.
            Call Me.Close()
        Else
            Call ExtensionFunction.KeyEvent_PK(txt_Search)
        End If
    End Sub

    Private Sub Frm_SelectNode_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
