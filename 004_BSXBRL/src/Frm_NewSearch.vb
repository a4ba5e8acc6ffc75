' A search window for account rows. SendOption must be called first: it stores the caller's
' DataSet and root tree row, sets the window title, and builds the empty three-column dtData
' table. Each change to txt_Search rebuilds ListView1 from rows of Tables(2) whose Rowid matches
' the typed text, plus matching dtData rows. Enter, double-click or Escape then closes the window;
' the first two pass the chosen item's Rowid to TagNotesForm.FocusNode.
Imports AdvancedDataGridView

Public Class Frm_NewSearch
    Dim dsXBRLSearch As DataSet
    Dim rowroot As TreeGridNode
    Dim dtData As DataTable
    Dim tvw_Account As TreeView
    Dim tempSelectedAccCode As Integer
    ''' <summary>
    ''' The window title comes from the second cell of RootNode. The id is kept for SetTreeview,
    ''' which looks it up in Tables(4).
    ''' </summary>
    Sub SendOption(ds As DataSet, RootNode As TreeGridNode, id As Integer)
        Me.Text = RootNode.Cells(1).Value
        dsXBRLSearch = ds
        rowroot = RootNode
        tempSelectedAccCode = id
        selectDefault()

    End Sub
    ''' <summary>
    ''' dtData has the same three column names that Search reads from Tables(2), so both result sets
    ''' fill ListView1 the same way.
    ''' </summary>
    Private Sub selectDefault()
        dtData = New DataTable
        Dim dc1 As DataColumn = dtData.Columns.Add("AccountCode", GetType(String))
        Dim dc2 As DataColumn = dtData.Columns.Add("AccountHead", GetType(String))
        Dim dc3 As DataColumn = dtData.Columns.Add("ParentCode", GetType(String))
        SetTreeview(tempSelectedAccCode)
    End Sub


    Private Sub SetTreeview(e As Integer)

        Dim RRows() As DataRow = dsXBRLSearch.Tables(4).Select("Rowid='" & e & "'")
        For i = 0 To RRows.Length - 1
            Dim dr As DataRow = RRows(i)
        Next
    End Sub
    Private Sub Search()
        ' Doubling single quotes lets the typed text sit inside a quoted Select filter, and
        ' wildcards are bracketed so they are searched for as text. For example, O'Neil becomes
        ' O''Neil.
        Dim searchText As String = SessionState.ToLikeStr(txt_Search.Text)
        ' This is a substring match on Rowid, not on the account head. For example, typing 1
        ' matches Rowid 1, 10 and 21.
        Dim FoundRows() As DataRow = dsXBRLSearch.Tables(2).Select("Rowid like '%" & searchText & "%' ")

        For Each row As DataRow In FoundRows
            Dim lvItem As New ListViewItem(CStr(row("AccountCode")))
            Dim lvSrn As ListViewItem.ListViewSubItem = lvItem.SubItems.Add(CStr(row("AccountHead")))
            Dim lvAct As ListViewItem.ListViewSubItem = lvItem.SubItems.Add(CStr(row("ParentCode")))
            ' The Rowid is stored as sub-item 3. The Enter and double-click handlers read it back
            ' with CInt to find the tree node.
            lvItem.SubItems.Add(CStr(row("Rowid")))
            lvItem.Text = row("AccountCode")
            Dim shad As ListViewItem = ListView1.Items.Add(lvItem)
        Next
        ' The dtData rows are matched on AccountHead. An item is added only when ListView1 has no
        ' item under that AccountCode key.
        Dim FoundRows1() As DataRow = dtData.Select("AccountHead like '%" & searchText & "%' ")
        For Each row As DataRow In FoundRows1
            If ListView1.Items(CStr(row("AccountCode"))) Is Nothing Then
                Dim lvItem As New ListViewItem(CStr(row("AccountCode")))
                Dim lvSrn = lvItem.SubItems.Add(row("AccountHead"))
                Dim lvAct = lvItem.SubItems.Add(CStr(row("ParentCode")))
                Dim shad As ListViewItem = ListView1.Items.Add(lvItem)
            End If

        Next
        ' Selecting the first result lets Enter in the text box act at once without touching the
        ' list.
        If ListView1.Items.Count > 0 Then
            ListView1.Items(0).Selected = True
        End If
    End Sub
    Private Sub Frm_Search_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        SetText(Me, "  Search")

    End Sub
    Private Sub txt_Search_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Search.KeyDown
        ' Down and Up move the selection one row while the caret stays in the text box. With
        ' nothing selected, either key selects the first row, and the selection stops at each end
        ' of the list.
        If e.KeyCode = Keys.Enter And ListView1.SelectedItems.Count > 0 Then
            TagNotesForm.FocusNode(CInt(ListView1.SelectedItems(0).SubItems(3).Text))
            CloseForm(Me)
        ElseIf e.KeyCode = Keys.Down Then
            If ListView1.Items.Count > 0 Then
                If ListView1.SelectedItems.Count = 0 Then
                    ListView1.Items(0).Selected = True
                Else
                    If ListView1.Items.Count > (ListView1.SelectedIndices(0) + 1) Then
                        ListView1.Items(ListView1.SelectedIndices(0) + 1).Selected = True
                    End If
                End If
            End If

        ElseIf e.KeyCode = Keys.Up Then
            If ListView1.Items.Count > 0 Then
                If ListView1.SelectedItems.Count = 0 Then
                    ListView1.Items(0).Selected = True
                Else
                    If ListView1.SelectedIndices(0) <> 0 Then
                        ListView1.Items(ListView1.SelectedIndices(0) - 1).Selected = True
                    End If
                End If
            End If
        End If


    End Sub

    Private Sub FindNode(id As Integer)
        Dim tempTrav = tvw_Account.Nodes(0)
        Dim shor As New ArrayList
        Dim FindParId As String = id.ToString()
        Dim POS = shor.BinarySearch(FindParId)

        ' This walks the ParentRowId chain up from id and inserts each parent at the front, so the
        ' list ends up root-first. For example, if 7 has parent 3, 3 has parent 1, and 1 has an
        ' empty parent, the list becomes [1, 3]. The loop then descends Nodes(0) through keys 1
        ' and 3 and selects node 3, the parent of id.
        Do
            FindParId = dsXBRLSearch.Tables(2).Select("Rowid='" & FindParId & "'")(0)("ParentRowId")
            If FindParId <> "" Then
                shor.Insert(0, FindParId)
            End If
        Loop Until FindParId = ""
        For i As Integer = 0 To shor.Count - 1
            tempTrav = tempTrav.Nodes(CStr(shor(i)))
        Next
        tvw_Account.SelectedNode = tempTrav
        tvw_Account.SelectedNode.Expand()
    End Sub

    Private Sub txt_Search_TextChanged(sender As Object, e As EventArgs) Handles txt_Search.TextChanged
        ' The list is cleared on every change, so an emptied box leaves no stale results.
        If txt_Search.Text.Length >= 1 Then
            ListView1.Items.Clear()
            Search()
        Else
            ListView1.Items.Clear()
        End If
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        If ListView1.SelectedItems.Count > 0 Then
            TagNotesForm.FocusNode(CInt(ListView1.SelectedItems(0).SubItems(3).Text))
            ' Unlike the Enter key in the text box, this moves keyboard focus to CalendarTree
            ' before the window closes.
            Dim focused As Boolean = TagNotesForm.CalendarTree.Focus()
            CloseForm(Me)
        End If
    End Sub

    Private Sub ListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Enter And ListView1.SelectedItems.Count > 0 Then
            TagNotesForm.FocusNode(CInt(ListView1.SelectedItems(0).SubItems(3).Text))
            Dim focused As Boolean = TagNotesForm.CalendarTree.Focus()
            CloseForm(Me)
        End If
    End Sub

    Private Sub Frm_NewSearch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub Frm_NewSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            CloseForm(Me)
        Else
            ' Any key other than Escape sends Home to the focused control.
            SendKeys.Send("{HOME}")
        End If
    End Sub

    Private Sub Frm_Search_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
