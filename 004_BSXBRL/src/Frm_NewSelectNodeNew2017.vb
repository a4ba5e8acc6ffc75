' Search dialog that looks up rows of a roles table by account name or label name and lists each
' distinct role id in ListView1. Double-clicking a row or pressing Enter on it passes that id to
' SessionState.SelectNode. SendOption must run first: it stores the table and fills the search
' box, and each non-blank change to that box reruns PopulateData. PopulateData does either an
' exact match or a prefix-then-substring match, depending on the exact-match checkbox. Separately,
' PupulateStmtType and Rolechildpopulate build a nested RowContextMenu from the same table;
' clicking an item there stores its path and type in AppSettings and closes the form. Tree helpers
' copy TreeGridView nodes into a combo and a flat DataTable, sharing dtsnode as the walk position.
Imports App
Imports WebControl

Public Class Frm_NewSelectNodeNew2017

    Private dsData As DataSet

    ''' <summary>
    ''' Current node for the tree helpers; LoadDropData moves it as it walks, and SelectComboItem
    ''' reads it.
    ''' </summary>
    Private dtsnode As AdvancedDataGridView.TreeGridNode

    ''' <summary>
    ''' Flat table built by BuildDisplayTable: node text, parent node text and the numeric id from
    ''' node.Tag(0).
    ''' </summary>
    Private display_name As DataTable
    Private m_trv As AdvancedDataGridView.TreeGridView
    Private chk As Boolean
    Private chk_sh As Boolean
    Private rowfocus As Boolean
    Private selectnode As Object = 0
    Private roww As String
    Private dt_roles As DataTable
    ''' <summary>
    ''' Starts from SendOption's argument, but PopulateData forces it to False whenever
    ''' chk_Exactdatamatch is unchecked, so the argument only has effect while the box is checked.
    ''' </summary>
    Private exactdatamatch As Boolean = False
    Private openfrm As Integer = 0
    ''' <summary>
    ''' Last mouse position over ListView1, updated by MouseMove and MouseDoubleClick.
    ''' </summary>
    Private x As Integer = 0
    Private y As Integer = 0

    ''' <summary>
    ''' Entry point for callers. It stores the roles table and seeds the search box, which drives
    ''' the first search.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal AccountName As String, ByVal dt As DataTable, Optional ByVal exact As Boolean = False, Optional ByVal openfrm As Integer = 0)
        exactdatamatch = exact
        Dim ft As New FormResizer.SetTheem()
        ft.ApplyTheme(Me, FormResizer.ThemeType.Cream)
        ' dt_roles is assigned before the search text so that a TextChanged raised by the next
        ' assignment already has a table to query.
        dsData = ds
        dt_roles = dt
        Me.openfrm = openfrm
        txt_Search.Text = AccountName.Trim
        FormCaption1.CaptionLabel.Text = "Search"
        ' Reading Handle creates the window handle if it does not exist yet, so the foreground
        ' call has a window to act on.
        Dim hwnd As IntPtr = Me.Handle
        Interop.SetForegroundWindow(hwnd.ToInt32())
    End Sub

    ''' <summary>
    ''' Returns a display name for a role id with the known role URI prefixes stripped. If no row
    ''' has that RoleID, indexing (0) throws, the error is swallowed and Nothing is returned.
    ''' </summary>
    Private Function GetRoleName(ByVal role As String) As String
        Try
            Dim dr As DataRow = dt_roles.Select("RoleID = '" & SessionState.ToStr(role) & "'")(0)
            ' When RoleURI is filled, the order of preference is NonStandardizeRoleURI, then
            ' StandardizeRoleURI, then RoleDefinition. When RoleURI is blank, RoleDefinition is
            ' used directly.
            If SessionState.Clean(dr(Messages.RoleURI)).Trim <> "" Then
                If SessionState.Clean(dr(Messages.NonStandardizeRoleURI)).Trim <> "" Then
                    Return CStr(dr(Messages.NonStandardizeRoleURI)).Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
                End If
                If SessionState.Clean(dr("StandardizeRoleURI")).Trim <> "" Then
                    Return CStr(dr("StandardizeRoleURI")).Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
                End If
                Return CStr(dr("RoleDefinition")).Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
            End If
            Return SessionState.Clean(dr("RoleDefinition")).ToString.Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds RowContextMenu with one top-level item per distinct statement type of the account.
    ''' Each item gets its sub-items from Rolechildpopulate.
    ''' </summary>
    Private Sub PupulateStmtType(ByVal AccountName As String)
        Try
            ' Dedupes by the prefix-stripped text, so two raw values that differ only in a
            ' stripped prefix produce a single menu item.
            Dim dt_temp As New Hashtable
            RowContextMenu.Items.Clear()
            Dim stmtType As String = ""
            ' For each row, the first non-empty of RoleID, StatementType and RoleDefinition
            ' becomes the item's label. Later columns are ignored once one is found.
            For Each dr As DataRow In dt_roles.Select("AccountName = '" & SessionState.ToStr(AccountName) & "'")
                If SessionState.Clean(dr("RoleID")) <> "" Then
                    stmtType = CStr(dr("RoleID")).Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
                    If dt_temp.Item(stmtType) Is Nothing Then
                        dt_temp.Add(stmtType, stmtType)

                        Dim menuitem As ToolStripMenuItem = DirectCast(RowContextMenu.Items.Add(stmtType, Nothing, AddressOf MenuItem_Click), ToolStripMenuItem)
                        ' Tag layout read by MenuItem_Click: index 0 is the row's Path, index 1 is
                        ' the raw, unstripped type value.
                        menuitem.Tag = New ArrayList
                        menuitem.Tag.Add(dr("Path"))
                        menuitem.Tag.Add(dr("RoleID"))
                        ' The raw value is passed as both role and periodType, so the first child
                        ' level is the Path segment that follows the type itself.
                        Rolechildpopulate(AccountName, menuitem, CStr(dr("RoleID")), CStr(dr("RoleID")))
                        If menuitem.DropDownItems.Count = 0 Then
                            menuitem.DropDownItems.Clear()
                        End If
                    End If
                ElseIf SessionState.Clean(dr("StatementType")) <> "" Then
                    stmtType = CStr(dr("StatementType")).Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
                    If dt_temp.Item(stmtType) Is Nothing Then
                        dt_temp.Add(stmtType, stmtType)

                        Dim menuitem As ToolStripMenuItem = DirectCast(RowContextMenu.Items.Add(stmtType, Nothing, AddressOf MenuItem_Click), ToolStripMenuItem)
                        menuitem.Tag = New ArrayList
                        menuitem.Tag.Add(dr("Path"))
                        menuitem.Tag.Add(dr("StatementType"))
                        Rolechildpopulate(AccountName, menuitem, CStr(dr("StatementType")), CStr(dr("StatementType")))
                        If menuitem.DropDownItems.Count = 0 Then
                            menuitem.DropDownItems.Clear()
                        End If
                    End If
                ElseIf SessionState.Clean(dr("RoleDefinition")) <> "" Then
                    stmtType = CStr(dr("RoleDefinition")).Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
                    If dt_temp.Item(stmtType) Is Nothing Then
                        dt_temp.Add(stmtType, stmtType)

                        Dim menuitem As ToolStripMenuItem = DirectCast(RowContextMenu.Items.Add(stmtType, Nothing, AddressOf MenuItem_Click), ToolStripMenuItem)
                        menuitem.Tag = New ArrayList
                        menuitem.Tag.Add(dr("Path"))
                        menuitem.Tag.Add(dr("RoleDefinition"))
                        Rolechildpopulate(AccountName, menuitem, CStr(dr("RoleDefinition")), CStr(dr("RoleDefinition")))
                        If menuitem.DropDownItems.Count = 0 Then
                            menuitem.DropDownItems.Clear()
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
        End Try


    End Sub


    ''' <summary>
    ''' Adds sub-items to item for each distinct continuation of periodType found in the Path of
    ''' matching rows, then recurses one segment deeper. For example, with role B and Path A/B/C/D,
    ''' the levels are B/C, then B/C/D, then nothing, because GetPeriodType returns an empty string.
    ''' </summary>
    Private Sub Rolechildpopulate(ByVal AccountName As String, ByVal item As ToolStripMenuItem, ByVal role As String, ByVal periodType As String)
        Dim strs As String = ""
        Dim dt_temp As New Hashtable
        Dim flg_menupopulate As Boolean = False
        Try
            ' First pass: rows whose RoleID equals role. Later passes run only if this one adds
            ' nothing.
            For Each dr As DataRow In dt_roles.Select("AccountName = '" & SessionState.ToStr(AccountName) & "' and RoleID ='" & SessionState.ToStr(role) & "'")
                Dim childType As String = GetPeriodType(CStr(dr("Path")), periodType)
                If childType <> "" Then
                    strs = childType.ToString.Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
                    If dt_temp.Item(strs) Is Nothing Then
                        dt_temp.Add(strs, strs)

                        Dim menuitem As ToolStripMenuItem = DirectCast(item.DropDownItems.Add(strs, Nothing, AddressOf MenuItem_Click), ToolStripMenuItem)
                        menuitem.Tag = New ArrayList
                        menuitem.Tag.Add(dr("Path"))
                        ' Tag(1) holds the unstripped childType, which is also the search key for
                        ' the next level down.
                        menuitem.Tag.Add(childType)

                        ' Recursion ends when no row's Path contains "/" & childType & "/",
                        ' because GetPeriodType then returns an empty string for every row.
                        Rolechildpopulate(AccountName, menuitem, role, childType)
                        If menuitem.DropDownItems.Count = 0 Then
                            menuitem.DropDownItems.Clear()
                        End If
                        flg_menupopulate = True
                    End If
                End If
            Next
            ' Rows found by RoleID take priority; the StatementType and RoleDefinition matches are
            ' tried only when RoleID produced no sub-item.
            If flg_menupopulate = True Then Exit Sub
            ' Second pass: rows whose StatementType equals role.
            For Each dr As DataRow In dt_roles.Select("AccountName = '" & SessionState.ToStr(AccountName) & "' and StatementType ='" & SessionState.ToStr(role) & "'")
                Dim childType As String = GetPeriodType(CStr(dr("Path")), periodType)
                If childType <> "" Then
                    strs = childType.ToString.Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
                    If dt_temp.Item(strs) Is Nothing Then
                        dt_temp.Add(strs, strs)

                        Dim menuitem As ToolStripMenuItem = DirectCast(item.DropDownItems.Add(strs, Nothing, AddressOf MenuItem_Click), ToolStripMenuItem)
                        menuitem.Tag = New ArrayList
                        menuitem.Tag.Add(dr("Path"))
                        menuitem.Tag.Add(childType)

                        Rolechildpopulate(AccountName, menuitem, role, childType)
                        If menuitem.DropDownItems.Count = 0 Then
                            menuitem.DropDownItems.Clear()
                        End If
                        flg_menupopulate = True
                    End If
                End If
            Next
            If flg_menupopulate = True Then Exit Sub
            ' Last pass: rows whose RoleDefinition equals role.
            For Each dr As DataRow In dt_roles.Select("AccountName = '" & SessionState.ToStr(AccountName) & "' and RoleDefinition ='" & SessionState.ToStr(role) & "'")
                Dim childType As String = GetPeriodType(CStr(dr("Path")), periodType)
                If childType <> "" Then
                    strs = childType.ToString.Trim.Replace("http://www.gcms.com/role/", "").Replace("http://www.mca.gov.in/Ind-AS/role/", "").Replace("http://www.mca.gov.in/mca/role/", "").Replace("http://www.mca.gov.in/cfs_ind_as/role/", "").Replace("http://www.sebi.gov.in/xbrl/role/", "")
                    If dt_temp.Item(strs) Is Nothing Then
                        dt_temp.Add(strs, strs)

                        Dim menuitem As ToolStripMenuItem = DirectCast(item.DropDownItems.Add(strs, Nothing, AddressOf MenuItem_Click), ToolStripMenuItem)
                        menuitem.Tag = New ArrayList
                        menuitem.Tag.Add(dr("Path"))
                        menuitem.Tag.Add(childType)

                        Rolechildpopulate(AccountName, menuitem, role, childType)
                        If menuitem.DropDownItems.Count = 0 Then
                            menuitem.DropDownItems.Clear()
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the part of DisplayName that starts at the segment SearchString, with the leading
    ''' slash dropped. For example, A/B/C with search B gives B/C. It returns an empty string when
    ''' SearchString is absent.
    ''' </summary>
    Private Function GetPeriodType(ByVal DisplayName As String, ByVal SearchString As String) As String
        Try
            If DisplayName.Contains(SearchString) Then
                ' If SearchString occurs but not surrounded by slashes (for example at the start
                ' or end of the path), IndexOf gives -1. Remove then throws, and the Catch returns
                ' an empty string.
                Dim stmtType As String = DisplayName.Remove(0, DisplayName.IndexOf("/" & SearchString & "/"))
                If stmtType.Contains("/") Then
                    Return stmtType.Substring(stmtType.IndexOf("/") + 1)
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""

        End Try
    End Function

    ''' <summary>
    ''' Refills ListView1 from dt_roles using the search text. Each RoleId is listed at most once,
    ''' and labels containing the gcms role prefix are skipped. Any exception leaves the list as far
    ''' as it got.
    ''' </summary>
    Private Sub PopulateData()
        Try
            Dim dt_temp As New Hashtable
            ListView1.Items.Clear()
            Dim strLabel As String = ""
            If Not chk_Exactdatamatch.Checked Then
                exactdatamatch = False
            End If
            If exactdatamatch Then
                ' Exact mode: the account name or the label name must equal the search text.
                For Each dr As DataRow In dt_roles.Select("AccountName = '" & SessionState.ToText(txt_Search.Text) & "' or LabelName = '" & SessionState.ToText(txt_Search.Text) & "'")
                    ' A row is added only when its RoleId is not yet in dt_temp and its label does
                    ' not contain the role prefix.
                    If Not ((dt_temp.Item(dr(Messages.RoleId)) Is Nothing) = False Or SessionState.Clean(dr("LabelName")).Contains("http://www.gcms.com/role/")) Then
                        strLabel = SessionState.Clean(dr("LabelName")).Trim
                        Dim item As New ListViewItem(strLabel)
                        item.Tag = dr("LabelName")
                        ' Name carries the RoleId that SendOBJ later passes to SelectNode.
                        item.Name = SessionState.Clean(dr(Messages.RoleId))
                        item.SubItems.Add(dr("DocumentName"))
                        item.SubItems.Add(dr("ModuleName"))
                        ' An empty sub-item keeps the fourth column blank so the following values
                        ' land in their own columns.
                        item.SubItems.Add("")
                        item.SubItems.Add(dr("ItemType"))
                        Dim roleName As String = CStr(FormRegistry.MainForm.GetRoleDisplayName(SessionState.Clean(dr("RoleType")))) & ""
                        ' Keeps the text after the first "-". For example, "12-Balance Sheet"
                        ' becomes "Balance Sheet". With no "-", IndexOf gives -1 and the whole
                        ' name is kept.
                        roleName = roleName.Substring(roleName.IndexOf("-") + 1)
                        item.SubItems.Add(roleName)
                        item.SubItems.Add(SessionState.Clean(dr("PeriodType")))
                        dt_temp.Add(dr(Messages.RoleId), dr(Messages.RoleId))
                        ListView1.Items.Add(item)
                    End If
                Next
            ElseIf Not exactdatamatch Then
                ' First pass lists prefix matches. Because they are recorded in dt_temp, they stay
                ' at the top and are not repeated by the substring pass below.
                For Each dr As DataRow In dt_roles.Select("AccountName like '" & SessionState.ToLikeStr(txt_Search.Text) & "%' or LabelName like '" & SessionState.ToLikeStr(txt_Search.Text) & "%'")
                    If Not ((dt_temp.Item(dr(Messages.RoleId)) Is Nothing) = False Or SessionState.Clean(dr("LabelName")).Contains("http://www.gcms.com/role/")) Then
                        strLabel = SessionState.Clean(dr("LabelName")).Trim
                        Dim item As New ListViewItem(strLabel)
                        item.Tag = dr("LabelName")
                        item.Name = SessionState.Clean(dr(Messages.RoleId))
                        item.SubItems.Add(dr("DocumentName"))
                        item.SubItems.Add(dr("ModuleName"))
                        item.SubItems.Add("")
                        item.SubItems.Add(dr("ItemType"))
                        Dim roleName As String = CStr(FormRegistry.MainForm.GetRoleDisplayName(SessionState.Clean(dr("RoleType")))) & ""
                        roleName = roleName.Substring(roleName.IndexOf("-") + 1)
                        item.SubItems.Add(roleName)
                        item.SubItems.Add(SessionState.Clean(dr("PeriodType")))
                        dt_temp.Add(dr(Messages.RoleId), dr(Messages.RoleId))
                        ListView1.Items.Add(item)
                        exactdatamatch = False
                    End If
                Next
                ' Second pass adds rows that contain the text anywhere and were not already
                ' listed.
                For Each dr As DataRow In dt_roles.Select("AccountName like '%" & SessionState.ToLikeStr(txt_Search.Text) & "%' or LabelName like '%" & SessionState.ToLikeStr(txt_Search.Text) & "%'")
                    If Not ((dt_temp.Item(dr(Messages.RoleId)) Is Nothing) = False Or SessionState.Clean(dr("LabelName")).Contains("http://www.gcms.com/role/")) Then
                        strLabel = SessionState.Clean(dr("LabelName")).Trim
                        Dim item As New ListViewItem(strLabel)
                        item.Tag = dr("LabelName")
                        item.Name = SessionState.Clean(dr(Messages.RoleId))
                        item.SubItems.Add(dr("DocumentName"))
                        item.SubItems.Add(dr("ModuleName"))
                        item.SubItems.Add("")
                        item.SubItems.Add(dr("ItemType"))
                        Dim roleName As String = CStr(FormRegistry.MainForm.GetRoleDisplayName(SessionState.Clean(dr("RoleType")))) & ""
                        roleName = roleName.Substring(roleName.IndexOf("-") + 1)
                        item.SubItems.Add(roleName)
                        item.SubItems.Add(SessionState.Clean(dr("PeriodType")))
                        dt_temp.Add(dr(Messages.RoleId), dr(Messages.RoleId))
                        ListView1.Items.Add(item)
                        exactdatamatch = False
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills WebCombo1 with "Instances" (id 0), followed by each child of m_trv's first root node.
    ''' Items and ItemData are added in step, so the same index refers to the same node in both.
    ''' </summary>
    Private Sub PopulateCombo()
        WebCombo1.Items.Clear()
        WebCombo1.Items.Add("Instances")
        WebCombo1.ItemData.Add(0)
        For Each node As AdvancedDataGridView.TreeGridNode In m_trv.Nodes(0).Nodes
            WebCombo1.Items.Add(node.Cells(0).Value)
            WebCombo1.ItemData.Add(CInt(node.Tag(0)))
        Next
    End Sub

    ''' <summary>
    ''' Selects the combo entry whose text matches dtsnode. "Root" maps to the "Instances" entry
    ''' that PopulateCombo puts at index 0, and index 0 is also the fallback when nothing matches.
    ''' </summary>
    Private Sub SelectComboItem()
        Dim nodeText As String = CStr(dtsnode.Cells(0).Value)
        If nodeText = "Root" Then
            nodeText = "Instances"
        End If
        For Each comboItem As Object In WebCombo1.Items
            If CStr(comboItem) = nodeText Then
                WebCombo1.SelectedItem = comboItem
                Exit Sub
            End If
        Next
        WebCombo1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Creates display_name with string, string and Int32 columns, then fills it from the subtree
    ''' under dtsnode.
    ''' </summary>
    Private Sub BuildDisplayTable()

        display_name = New DataTable
        Dim path As System.Data.DataColumn = display_name.Columns.Add(CType(Messages.Path, String), Type.GetType("System.String"))


        path = display_name.Columns.Add(CType(Messages.AccountName, String), Type.GetType("System.String"))


        path = display_name.Columns.Add(CType(Messages.RoleId, String), Type.GetType("System.Int32"))

        LoadDropData()

    End Sub

    ''' <summary>
    ''' Depth-first walk under dtsnode that adds one row per descendant node.
    ''' </summary>
    Private Sub LoadDropData()
        For Each node As AdvancedDataGridView.TreeGridNode In dtsnode.Nodes
            ' Val turns a non-numeric Tag(0) into 0 rather than throwing.
            Dim Newrow As DataRow = display_name.Rows.Add(New Object() {node.Cells(0).Value, node.Parent.Cells(0).Value, Val(CStr(node.Tag(0)))})

            ' The For Each already holds the parent's Nodes collection, so reassigning dtsnode
            ' does not disturb the loop. However, dtsnode is left on the last node visited, which
            ' SelectComboItem would then read.
            dtsnode = node
            LoadDropData()
        Next
    End Sub

    ''' <summary>
    ''' Handles every item created by PupulateStmtType and Rolechildpopulate. Tag(0) is the Path and
    ''' Tag(1) is the type value; both are stored, and auto-save is set before the form closes.
    ''' </summary>
    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim mi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        AppSettings.TemplateName = CStr(mi.Tag(0))
        AppSettings.OutputFile = CStr(mi.Tag(1))
        AppSettings.IsAutoSave = True
        Me.Close()

    End Sub

    Private Sub ListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListView1.KeyDown
        ' 13 is the Enter key code. The selection check keeps SendOBJ from running on an empty
        ' selection.
        If e.KeyCode = 13 And ListView1.SelectedItems.Count > 0 Then
            SendOBJ()
        End If

    End Sub

    Private Sub Frm_NewSelectNodeNew2017_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub Frm_NewSelectNodeNew2017_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Puts the caret at the start of the search text once the form is visible.
    ''' </summary>
    Private Sub Frm_NewSelectNodeNew2017_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        txt_Search.SelectionStart = 0
    End Sub

    Private Sub WebCombo1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebCombo1.TextChanged
    End Sub

    Private Sub txt_Search_Enter(sender As Object, e As EventArgs) Handles txt_Search.Enter
        DirectCast(sender, WebTextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Whitespace-only text clears the list instead of searching, but PopulateData searches with
    ''' the untrimmed text.
    ''' </summary>
    Private Sub txt_Search_TextChanged(sender As Object, e As EventArgs) Handles txt_Search.TextChanged
        If txt_Search.Text.Trim.Length > 0 Then
            PopulateData()
            Exit Sub
        End If
        ListView1.Items.Clear()
    End Sub

    Private Sub ListView1_MouseMove(sender As Object, e As MouseEventArgs) Handles ListView1.MouseMove
        x = e.X
        y = e.Y
    End Sub

    Private Sub SendOBJ()
        Try
            If ListView1.SelectedItems.Count > 0 Then
                ' Name holds the row's RoleId, set when the row was listed. Val turns non-numeric
                ' text into 0, so such a row selects node 0.
                SessionState.SelectNode(CInt(Val(SessionState.Clean(ListView1.SelectedItems(0).Name))))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Double-click selects the node but leaves the form open; only Escape or a context menu item
    ''' closes it.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDoubleClick
        x = e.X
        y = e.Y
        SendOBJ()
    End Sub

    ''' <summary>
    ''' Only the flag is updated; the list is not refreshed until the search text changes again.
    ''' </summary>
    Private Sub chk_Exactdatamatch_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Exactdatamatch.CheckedChanged
        If chk_Exactdatamatch.Checked = True Then
            exactdatamatch = True
        Else
            exactdatamatch = False
        End If
    End Sub
End Class
