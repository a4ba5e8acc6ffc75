' A search dialog over the account table handed to SendOption. Typing in txt_Search refills
' ListView1 with matching rows. Choosing a row either returns it at once or, if other rows name it
' as their ac_parent, opens a cascading context menu built from those rows' Path strings.
' SendOption must run before any search, because setting the search text fires TextChanged and the
' first search. The choice leaves the form only through AppSettings.TemplateName, OutputFile and
' IsAutoSave, set just before Close. Most steps sit inside empty Catch blocks, so a failed lookup
' shows up as missing items or a blank column rather than an error.
Imports AdvancedDataGridView
Imports App

Public Class Frm_NewSelectNode2013
    Dim ds As DataSet
    Dim p_SelectedNode As TreeGridNode
    Dim FDT As DataTable
    Dim F_First As Boolean
    Dim F_Search As Boolean
    Dim F_FinancePos As Boolean
    Dim cx As Object = 0
    Dim TreeGrid3 As TreeGridView
    Dim STRSearchIn As String = ""
    ''' <summary>
    ''' Table that every search and menu query runs against, through DataTable.Select filters on
    ''' columns such as Path, ac_parent, ac_id, Mapping, dm_member_name, dm_label and Parent.
    ''' </summary>
    Dim ARDT As DataTable
    Dim strReportType As String
    ''' <summary>
    ''' Keyed by the integer ac_id of a row; its text value decides in IsInSearch whether that row
    ''' may be listed, and an id with no entry is never listed.
    ''' </summary>
    Dim ArHTM As Hashtable
    ''' <summary>
    ''' Last mouse position inside ListView1, in its client coordinates, where the context menu
    ''' opens; an Enter key press reuses it, so before any mouse use the menu opens at 0,0.
    ''' </summary>
    Dim p_x As Integer = 0
    Dim p_y As Integer = 0

    ''' <summary>
    ''' Order matters here: the search scope, the hashtable and the table are stored before
    ''' txt_Search.Text is assigned, because that assignment raises TextChanged and runs
    ''' BuildSearchListView, which reads all three.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal AccountName As String, ByVal dt As DataTable, Optional ByVal SearchIn As String = "", Optional ByVal ht As Hashtable = Nothing)

        STRSearchIn = SearchIn
        ArHTM = ht
        Dim tm As New FormResizer.SetTheem
        tm.ApplyTheme(Me, FormResizer.ThemeType.BlueAdmin)

        Me.ds = ds
        ARDT = dt
        Me.txt_Search.Text = Trim(AccountName)
        Me.txt_Search.Tag = ""

    End Sub

    ''' <summary>
    ''' Looks up a second row whose Mapping equals the given id and returns its member name; with no
    ''' such row, indexing the empty result throws, and the callers' Catch blocks absorb it.
    ''' </summary>
    Private Function getMemberValue(ByVal i As Integer) As String
        Return CStr(ARDT.Select("Mapping=" & i)(0).Item("dm_member_name"))
    End Function

    ''' <summary>
    ''' An empty or "all" scope accepts any id that has an entry. "standard" accepts only entries
    ''' containing "nodimensions", case-insensitively. Any other scope accepts entries containing
    ''' "dimension", so an entry "NoDimensions" passes both "standard" and, for example, "dims".
    ''' </summary>
    Private Function IsInSearch(ByVal i As Integer) As Boolean
        If LCase(STRSearchIn) = "all" Or STRSearchIn = "" Then
            If ArHTM(i) Is Nothing Then
                Return False
            End If
            Return True
        End If
        If LCase(STRSearchIn) = "standard" Then
            If ArHTM(i) Is Nothing OrElse Not LCase(CStr(ArHTM(i))).Contains("nodimensions") Then
                Return False
            End If
            Return True
        End If
        If ArHTM(i) IsNot Nothing Then
            If LCase(CStr(ArHTM(i))).Contains("dimension") Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds the second list column for a Path. When the row has a label, it prefers the short
    ''' name, then the ancestor name, then the member name of the row mapped to its ac_id. Without a
    ''' label, it uses that mapped member name, cleaned and normalized. The same five markers are
    ''' stripped in every case.
    ''' </summary>
    Private Function UpdateAccount(ByVal AccountName As String) As String

        Try

            ' Only the first row with an equal Path is used; with no match, indexing throws, the
            ' empty Catch swallows it, and the function returns Nothing, leaving the column blank.
            Dim dr As DataRow = ARDT.[Select]("Path='" & EscapeFilterValue(SessionState.ToStr(AccountName)) & "'")(0)

            If Trim(SessionState.Clean(dr("dm_label"))) <> "" Then
                If Trim(SessionState.Clean(dr("dm_el_po_shortname"))) <> "" Then
                    ' Trim runs before the markers are removed, so "  Sales [Axis]" becomes "Sales
                    ' " with a trailing space still present.
                    Return _
                      Trim(CStr(dr("dm_el_po_shortname"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                End If
                If Trim(SessionState.Clean(dr("dm_e_ancestor_name"))) <> "" Then
                    Return _
                      Trim(CStr(dr("dm_e_ancestor_name"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                End If
                Return _
                  Trim(TextConverter.Normalize(getMemberValue(CInt(dr("ac_id"))))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
            Else

                Return _
                  Trim(TextConverter.Normalize(SessionState.Clean(getMemberValue(CInt(dr("ac_id")))))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")

            End If

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Fills the context menu cm with one top-level item per distinct display text among rows whose
    ''' ac_parent equals AccountCode, then hangs child items below each one through
    ''' BuildTreeView_ChildrenMenu. Any exception stops the loop but keeps the items already added.
    ''' </summary>
    Private Sub BuildTreeView(ByVal AccountCode As String)
        Try
            Dim dt_tuple As New System.Collections.Hashtable
            cm.Items.Clear()
            Dim strpost As String = ""
            For Each dr As DataRow In ARDT.[Select]("ac_parent='" & EscapeFilterValue(SessionState.ToStr(AccountCode)) & "'")

                ' The menu key is the first non-blank of Parent, ac_dm_Member and
                ' ac_dm_Member_FRD, checked in that order. A row with all three blank adds
                ' nothing.
                If SessionState.Clean(dr("Parent")) <> "" Then
                    strpost = Trim(CStr(dr("Parent"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    ' Duplicates are decided on the cleaned text, so two raw values differing only
                    ' by a marker such as "[Member]" give one item; only the first row's Path is
                    ' kept.
                    If dt_tuple(strpost) Is Nothing Then
                        dt_tuple.Add(strpost, strpost)
                        Dim en As System.Windows.Forms.ToolStripMenuItem = CType(cm.Items.Add(strpost, Nothing, AddressOf enu_Click), System.Windows.Forms.ToolStripMenuItem)
                        en.Tag = New ArrayList
                        ' Tag layout read by enu_Click: index 0 is the row's Path, index 1 is the
                        ' raw key before cleaning.
                        en.Tag.Add(dr("Path"))
                        en.Tag.Add(dr("Parent"))
                        BuildTreeView_ChildrenMenu(AccountCode, en, CStr(dr("Parent")), CStr(dr("Parent")))

                        If en.DropDownItems.Count = 0 Then
                            en.DropDownItems.Clear()
                        End If

                    End If
                ElseIf SessionState.Clean(dr("ac_dm_Member")) <> "" Then
                    strpost = Trim(CStr(dr("ac_dm_Member"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    If dt_tuple(strpost) Is Nothing Then
                        dt_tuple.Add(strpost, strpost)
                        Dim en As System.Windows.Forms.ToolStripMenuItem = CType(cm.Items.Add(strpost, Nothing, AddressOf enu_Click), System.Windows.Forms.ToolStripMenuItem)
                        en.Tag = New ArrayList
                        en.Tag.Add(dr("Path"))
                        en.Tag.Add(dr("ac_dm_Member"))
                        BuildTreeView_ChildrenMenu(AccountCode, en, CStr(dr("ac_dm_Member")), CStr(dr("ac_dm_Member")))

                        If en.DropDownItems.Count = 0 Then
                            en.DropDownItems.Clear()
                        End If

                    End If
                ElseIf SessionState.Clean(dr("ac_dm_Member_FRD")) <> "" Then
                    strpost = Trim(CStr(dr("ac_dm_Member_FRD"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    If dt_tuple(strpost) Is Nothing Then
                        dt_tuple.Add(strpost, strpost)
                        Dim en As System.Windows.Forms.ToolStripMenuItem = CType(cm.Items.Add(strpost, Nothing, AddressOf enu_Click), System.Windows.Forms.ToolStripMenuItem)
                        en.Tag = New ArrayList
                        en.Tag.Add(dr("Path"))
                        en.Tag.Add(dr("ac_dm_Member_FRD"))
                        BuildTreeView_ChildrenMenu(AccountCode, en, CStr(dr("ac_dm_Member_FRD")), CStr(dr("ac_dm_Member_FRD")))

                        If en.DropDownItems.Count = 0 Then
                            en.DropDownItems.Clear()
                        End If

                    End If
                End If
            Next

        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds submenu items under mnu for rows sharing parentCode, trying three columns in turn to
    ''' match accountcode: ac_dm_Member, then ac_dm_Member_FRD, then Parent. strText is the path
    ''' segment the children must sit under.
    ''' </summary>
    Private Sub BuildTreeView_ChildrenMenu(ByVal parentCode As String, ByVal mnu As System.Windows.Forms.ToolStripMenuItem, ByVal accountcode As String, ByVal strText As String)
        Dim nodeName As String = ""
        Dim dt_tuple As New System.Collections.Hashtable
        Dim IsSingle As Boolean = False
        Try
            ' Each Path is cut down with GetChildPath to the part in front of strText; rows whose
            ' Path yields nothing are skipped.
            For Each dr As DataRow In ARDT.[Select]("ac_parent='" & EscapeFilterValue(SessionState.ToStr(parentCode)) & "' and ac_dm_Member='" & EscapeFilterValue(SessionState.ToStr(accountcode)) & "'")

                Dim l_Str As String = GetChildPath(CStr(dr("Path")), strText)

                If l_Str <> "" Then
                    nodeName = Trim(TextConverter.Normalize(l_Str)).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    If dt_tuple(nodeName) Is Nothing Then
                        dt_tuple.Add(nodeName, nodeName)
                        Dim en As System.Windows.Forms.ToolStripMenuItem = CType(mnu.DropDownItems.Add(nodeName, Nothing, AddressOf enu_Click), System.Windows.Forms.ToolStripMenuItem)
                        en.Tag = New ArrayList
                        en.Tag.Add(dr("Path"))
                        en.Tag.Add(l_Str)
                        ' The recursion keeps parentCode and accountcode and replaces only
                        ' strText, so deeper levels draw on the same row set, matched one path
                        ' step further up. For the same Path the next level yields "", since what
                        ' remains before the new segment is a single segment.
                        BuildTreeView_ChildrenMenu(parentCode, en, accountcode, l_Str)
                        If en.DropDownItems.Count = 0 Then
                            en.DropDownItems.Clear()
                        End If
                        IsSingle = True
                    End If
                End If
            Next
            ' Once the ac_dm_Member pass has added any item, the other two passes are skipped, and
            ' likewise the Parent pass after the FRD pass; dt_tuple is shared across passes in one
            ' call.
            If IsSingle Then
                Exit Sub
            End If

            For Each dr As DataRow In ARDT.[Select]("ac_parent='" & EscapeFilterValue(SessionState.ToStr(parentCode)) & "' and ac_dm_Member_FRD='" & EscapeFilterValue(SessionState.ToStr(accountcode)) & "'")

                Dim l_Str As String = GetChildPath(CStr(dr("Path")), strText)

                If l_Str <> "" Then
                    nodeName = Trim(TextConverter.Normalize(l_Str)).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    If dt_tuple(nodeName) Is Nothing Then
                        dt_tuple.Add(nodeName, nodeName)
                        Dim en As System.Windows.Forms.ToolStripMenuItem = CType(mnu.DropDownItems.Add(nodeName, Nothing, AddressOf enu_Click), System.Windows.Forms.ToolStripMenuItem)
                        en.Tag = New ArrayList
                        en.Tag.Add(dr("Path"))
                        en.Tag.Add(l_Str)
                        BuildTreeView_ChildrenMenu(parentCode, en, accountcode, l_Str)
                        If en.DropDownItems.Count = 0 Then
                            en.DropDownItems.Clear()
                        End If
                        IsSingle = True
                    End If
                End If
            Next
            If IsSingle Then
                Exit Sub
            End If

            For Each dr As DataRow In ARDT.[Select]("ac_parent='" & EscapeFilterValue(SessionState.ToStr(parentCode)) & "' and Parent='" & EscapeFilterValue(SessionState.ToStr(accountcode)) & "'")

                Dim l_Str As String = GetChildPath(CStr(dr("Path")), strText)

                If l_Str <> "" Then
                    nodeName = Trim(TextConverter.Normalize(l_Str)).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    If dt_tuple(nodeName) Is Nothing Then
                        dt_tuple.Add(nodeName, nodeName)
                        Dim en As System.Windows.Forms.ToolStripMenuItem = CType(mnu.DropDownItems.Add(nodeName, Nothing, AddressOf enu_Click), System.Windows.Forms.ToolStripMenuItem)
                        en.Tag = New ArrayList
                        en.Tag.Add(dr("Path"))
                        en.Tag.Add(l_Str)
                        BuildTreeView_ChildrenMenu(parentCode, en, accountcode, l_Str)
                        If en.DropDownItems.Count = 0 Then
                            en.DropDownItems.Clear()
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns the Path text in front of "/parentPath/", with its first segment dropped. For
    ''' example, "a/b/c/Parent/d" with "Parent" gives "a/b/c" and then "b/c". A prefix with no "/",
    ''' such as "a", gives "".
    ''' </summary>
    Private Function GetChildPath(ByVal path As String, ByVal parentPath As String) As String
        Dim result As String
        Try
            If path.Contains(parentPath) Then
                ' When parentPath occurs in the path but not wrapped in slashes, IndexOf returns
                ' -1, Substring throws, and the Catch turns that into "".
                result = path.Substring(0, path.IndexOf("/" & parentPath & "/"))
                If result.Contains("/") Then
                    result = result.Substring(result.IndexOf("/") + 1)
                Else
                    result = ""
                End If
            Else
                result = ""
            End If
        Catch ex As Exception
            result = ""
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted DataTable.Select literal; for
    ''' example, O'Neil becomes O''Neil. Nothing becomes "".
    ''' </summary>
    Private Function EscapeFilterValue(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Escapes a value for a LIKE pattern in a DataColumn expression: the wildcards * and %, and
    ''' the brackets themselves, are wrapped in brackets, and quotes are doubled. For example, "50%"
    ''' becomes "50[%]".
    ''' </summary>
    Private Function EscapeLikeValue(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In value
            Select Case ch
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

    ''' <summary>
    ''' Rebuilds ListView1 from up to six queries run in a fixed order. The first query matches rows
    ''' whose ac_parent equals the text exactly; the next three match rows whose label, ancestor
    ''' name or Parent contains the text. One dt_tuple keyed by dm_member_name is shared by all
    ''' passes, so a member found by an earlier pass is never listed again.
    ''' </summary>
    Private Sub BuildSearchListView()
        Try
            Dim dt_tuple As New System.Collections.Hashtable
            ListView1.Items.Clear()
            Dim strLabel As String = ""
            Dim strPart As String

            For Each dr As DataRow In ARDT.[Select]("ac_parent='" & EscapeFilterValue(txt_Search.Text) & "'")
                ' A row is skipped when its member name is already listed or contains "?" or
                ' "[Table]"; the remaining rows must also pass IsInSearch on their ac_id.
                If Not (dt_tuple(dr("dm_member_name")) IsNot Nothing Or SessionState.Clean(dr("dm_member_name")).Contains("?") Or SessionState.Clean(dr("dm_member_name")).Contains("[Table]")) Then
                    strLabel = Trim(CStr(dr("dm_member_name"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    If IsInSearch(CInt(Val(dr("ac_id")))) Then
                        Dim itm As New ListViewItem(strLabel)
                        itm.Tag = dr("dm_member_name")
                        ' Column order is: cleaned member name, UpdateAccount text, Name, Path.
                        ' The item's Tag keeps the raw member name for ShowContextMenu.
                        itm.SubItems.Add(UpdateAccount(CStr(dr("Path"))))
                        itm.SubItems.Add(dr("Name"))
                        itm.SubItems.Add(dr("Path"))
                        dt_tuple.Add(dr("dm_member_name"), dr("dm_member_name"))
                        ListView1.Items.Add(itm)
                    End If
                End If
            Next

            For Each dr As DataRow In ARDT.[Select]("dm_label like '%" & EscapeLikeValue(txt_Search.Text) & "%'")
                If Not (dt_tuple(dr("dm_member_name")) IsNot Nothing Or SessionState.Clean(dr("dm_member_name")).Contains("?") Or SessionState.Clean(dr("dm_member_name")).Contains("[Table]")) Then
                    strLabel = Trim(CStr(dr("dm_member_name"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    If IsInSearch(CInt(Val(dr("ac_id")))) Then
                        Dim itm As New ListViewItem(strLabel)
                        itm.Tag = dr("dm_member_name")
                        itm.SubItems.Add(UpdateAccount(CStr(dr("Path"))))
                        itm.SubItems.Add(dr("Name"))
                        itm.SubItems.Add(CStr(dr("Path")))
                        dt_tuple.Add(dr("dm_member_name"), dr("dm_member_name"))
                        ListView1.Items.Add(itm)
                    End If
                End If
            Next

            For Each dr As DataRow In ARDT.[Select]("dm_e_ancestor_name like '%" & EscapeLikeValue(txt_Search.Text) & "%'")
                If Not (dt_tuple(dr("dm_member_name")) IsNot Nothing Or SessionState.Clean(dr("dm_member_name")).Contains("?") Or SessionState.Clean(dr("dm_member_name")).Contains("[Table]")) Then
                    strLabel = Trim(CStr(dr("dm_member_name"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    If IsInSearch(CInt(Val(dr("ac_id")))) Then
                        Dim itm As New ListViewItem(strLabel)
                        itm.Tag = dr("dm_member_name")
                        itm.SubItems.Add(UpdateAccount(CStr(dr("Path"))))
                        itm.SubItems.Add(dr("Name"))
                        itm.SubItems.Add(CStr(dr("Path")))
                        dt_tuple.Add(dr("dm_member_name"), dr("dm_member_name"))
                        ListView1.Items.Add(itm)
                    End If
                End If
            Next

            For Each dr As DataRow In ARDT.[Select]("Parent like '%" & EscapeLikeValue(txt_Search.Text) & "%'")
                If Not (dt_tuple(dr("dm_member_name")) IsNot Nothing Or SessionState.Clean(dr("dm_member_name")).Contains("?") Or SessionState.Clean(dr("dm_member_name")).Contains("[Table]")) Then
                    strLabel = Trim(CStr(dr("dm_member_name"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                    If IsInSearch(CInt(Val(dr("ac_id")))) Then
                        Dim itm As New ListViewItem(strLabel)
                        itm.Tag = dr("dm_member_name")
                        itm.SubItems.Add(UpdateAccount(CStr(dr("Path"))))
                        itm.SubItems.Add(dr("Name"))
                        itm.SubItems.Add(CStr(dr("Path")))
                        dt_tuple.Add(dr("dm_member_name"), dr("dm_member_name"))
                        ListView1.Items.Add(itm)
                    End If
                End If
            Next

            ' For text such as "Revenue (net)", strPart is "Revenue " with its trailing space.
            ' That untrimmed value is used in the two extra LIKE passes; text starting with "("
            ' gives a blank strPart and skips them.
            strPart = ""
            Try
                If txt_Search.Text.Contains("(") Then
                    strPart = txt_Search.Text.Substring(0, txt_Search.Text.IndexOf("("))
                End If
            Catch ex As Exception
                strPart = Nothing
            End Try

            If Trim(SessionState.Clean(strPart)) <> "" Then
                For Each dr As DataRow In ARDT.[Select]("dm_label like '%" & EscapeLikeValue(strPart) & "%'")
                    If Not (dt_tuple(dr("dm_member_name")) IsNot Nothing Or SessionState.Clean(dr("dm_member_name")).Contains("?") Or SessionState.Clean(dr("dm_member_name")).Contains("[Table]")) Then
                        strLabel = Trim(CStr(dr("dm_member_name"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                        If IsInSearch(CInt(Val(dr("ac_id")))) Then
                            Dim itm As New ListViewItem(strLabel)
                            itm.Tag = dr("dm_member_name")
                            itm.SubItems.Add(UpdateAccount(CStr(dr("Path"))))
                            itm.SubItems.Add(dr("Name"))
                            itm.SubItems.Add(CStr(dr("Path")))
                            dt_tuple.Add(dr("dm_member_name"), dr("dm_member_name"))
                            ListView1.Items.Add(itm)
                        End If
                    End If
                Next

                For Each dr As DataRow In ARDT.[Select]("dm_e_ancestor_name like '%" & EscapeLikeValue(strPart) & "%'")
                    If Not (dt_tuple(dr("dm_member_name")) IsNot Nothing Or SessionState.Clean(dr("dm_member_name")).Contains("?") Or SessionState.Clean(dr("dm_member_name")).Contains("[Table]")) Then
                        strLabel = Trim(CStr(dr("dm_member_name"))).Replace("?", "").Replace("[Table]", "").Replace("[Abstract]", "").Replace("[Member]", "").Replace("[Axis]", "")
                        If IsInSearch(CInt(Val(dr("ac_id")))) Then
                            Dim itm As New ListViewItem(strLabel)
                            itm.Tag = dr("dm_member_name")
                            itm.SubItems.Add(UpdateAccount(CStr(dr("Path"))))
                            itm.SubItems.Add(dr("Name"))
                            itm.SubItems.Add(CStr(dr("Path")))
                            dt_tuple.Add(dr("dm_member_name"), dr("dm_member_name"))
                            ListView1.Items.Add(itm)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles a pick from the context menu: the Path goes to TemplateName and the raw key or child
    ''' path to OutputFile. IsAutoSave is set to True, which sets this apart from a direct list
    ''' pick.
    ''' </summary>
    Private Sub enu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnu As System.Windows.Forms.ToolStripMenuItem = CType(sender, System.Windows.Forms.ToolStripMenuItem)

        AppSettings.TemplateName = CStr(mnu.Tag(0))

        AppSettings.OutputFile = CStr(mnu.Tag(1))
        AppSettings.IsAutoSave = True

        Me.Close()

    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Enter And ListView1.SelectedItems.Count > 0 Then
            ShowContextMenu()
        End If
    End Sub

    ''' <summary>
    ''' Choices are already written to AppSettings before Close; from this handler on, the form and
    ''' its controls are disposed.
    ''' </summary>
    Private Sub Frm_NewSelectNode2013_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)

    End Sub

    Private Sub Frm_NewSelectNode2013_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Frm_NewSelectNode2013_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Places the caret after the first character of the text set by SendOption when the form
        ' loads.
        txt_Search.SelectionStart = 1
    End Sub

    Private Sub txt_Search_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Search.LostFocus
        txt_Search.SelectionStart = 0
    End Sub

    ''' <summary>
    ''' Every text change reruns the full search; text that is empty or only spaces just clears the
    ''' list.
    ''' </summary>
    Private Sub txt_Search_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Search.TextChanged
        If Len(Trim(txt_Search.Text)) > 0 Then
            BuildSearchListView()
        Else
            ListView1.Items.Clear()
        End If
    End Sub

    Private Sub ListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseUp
        p_x = e.X
        p_y = e.Y
    End Sub

    ''' <summary>
    ''' Shared by Enter and double-click. If the selected member is the ac_parent of any row, it
    ''' shows the child menu and returns. Otherwise it returns the row itself with IsAutoSave False
    ''' and closes.
    ''' </summary>
    Private Sub ShowContextMenu()
        Try

            If ListView1.SelectedItems.Count > 0 Then

                ' The Tag holds the raw dm_member_name, which this query compares with ac_parent
                ' values; the displayed text has had its markers removed and would not match.
                If ARDT.[Select]("ac_parent='" & EscapeFilterValue(SessionState.ToStr(ListView1.SelectedItems(0).Tag)) & "'").Length > 0 Then
                    Try
                        BuildTreeView(CStr(ListView1.SelectedItems(0).Tag))
                        ' If building or showing the menu throws, control falls through to the
                        ' direct selection below instead of leaving the dialog open with nothing
                        ' chosen.
                        cm.Show(ListView1, p_x, p_y)
                        Exit Sub
                    Catch ex As System.Exception
                    End Try
                End If

                ' TemplateName gets the cleaned member name and OutputFile gets the UpdateAccount
                ' text, which is "" when that lookup failed.
                AppSettings.TemplateName = ListView1.SelectedItems(0).SubItems(0).Text
                AppSettings.OutputFile = ListView1.SelectedItems(0).SubItems(1).Text
                AppSettings.IsAutoSave = False

                Me.Close()

            End If
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        p_x = e.X
        p_y = e.Y
        ShowContextMenu()
    End Sub

End Class
