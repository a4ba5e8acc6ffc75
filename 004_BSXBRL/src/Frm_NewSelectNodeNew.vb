''' <summary>
''' A search dialog over a column-definition DataTable: as the user types, it lists matching labels,
''' and the user then picks one either straight from the list or from a cascading context menu of
''' references. The choice is written into App.AppSettings (TemplateName, OutputFile, IsAutoSave)
''' and the form closes. SendOption must run first, because every search and menu build reads
''' dtColumn; otherwise each attempt throws inside a swallowed Try and leaves nothing. Typing raises
''' TextChanged, which runs WebButton1_Click to fill ListView1. A double-click or Enter calls
''' show(), which finishes either directly or through the cm_Opening overloads and cm_Opening_New,
''' whose menu items end in CellMenuItem_Click.
''' </summary>
Public Class Frm_NewSelectNodeNew

    Dim ds As DataSet
    Dim SelectNode As AdvancedDataGridView.TreeGridNode
    Dim ctable As DataTable
    Dim mTree As AdvancedDataGridView.TreeGridView
    Dim FlgLoad As Boolean
    Dim IsShowdataFromIndex As Boolean
    Dim IsSearch As Boolean
    Dim v_NameElement As Object = 0
    Dim MouseX As String
    ''' <summary>
    ''' Every lookup in the form runs against this table, which is filtered by the columns ID, Path,
    ''' Label, ColumnName, M1, _5, _6, _7, _8 and ReferenceAll.
    ''' </summary>
    Dim dtColumn As DataTable


    ''' <summary>
    ''' Keeps the table for later searches and applies the Office2010Blue theme to the form.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal AccountName As String, ByVal dt As DataTable)

        Dim tm As New FormResizer.SetTheem
        tm.ApplyTheme(Me, FormResizer.ThemeType.Office2010Blue)
        Me.ds = ds
        Me.dtColumn = dt

        ' Each assignment to txt_Search.Text raises TextChanged, so this line runs a search for
        ' the trimmed account name. The next assignment leaves the box empty, and the handler then
        ' clears ListView1.
        txt_Search.Text = Trim(AccountName)
        txt_Search.Text = ""
    End Sub

    ''' <summary>
    ''' Returns the display reference for the first row whose ID equals the argument. When M1 is
    ''' non-blank, the first non-blank of _5, _6 and ReferenceAll wins; otherwise ReferenceAll is
    ''' normalised through App.TextConverter. When no row matches, indexing (0) throws, the Catch
    ''' swallows it, and the function falls through to return Nothing.
    ''' </summary>
    Private Function GetReference_New(ByVal it As String) As String
        Try
            Dim _row As DataRow = dtColumn.Select("ID='" & App.SessionState.ToText(it) & "'")(0)

            If Trim(App.SessionState.Clean(_row.Item("M1"))) <> "" Then

                If Trim(App.SessionState.Clean(_row.Item("_5"))) <> "" Then
                    ' The marker stripping runs in order: "_a_", "_e_", "||", "|", "__". For
                    ' example, "|A_a_B||" becomes "|AB||", then "|AB", then "AB".
                    Return Trim(CStr(_row.Item("_5"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")
                End If

                If Trim(App.SessionState.Clean(_row.Item("_6"))) <> "" Then
                    Return Trim(CStr(_row.Item("_6"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")
                End If

                Return Trim(CStr(_row.Item("ReferenceAll"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")

            End If

            Return Trim(App.TextConverter.Normalize(App.SessionState.Clean(_row.Item("ReferenceAll")))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Rebuilds ContextMenuStrip1 from scratch for one Path. It adds one top-level item per
    ''' distinct cleaned reference, then fills each item's submenu through the four-argument
    ''' overload. An exception stops the build and leaves whatever items were already added.
    ''' </summary>
    Private Sub cm_Opening(ByVal str_Path As String)

        Try
            Dim hs As New Hashtable
            ContextMenuStrip1.Items.Clear()
            Dim Item As ToolStripMenuItem
            Dim str As String = ""

            For Each dr As DataRow In dtColumn.Select("Path='" & App.SessionState.ToText(str_Path) & "'")

                ' Each row contributes only its first non-blank value among _7, _8 and
                ' ReferenceAll, in that priority.
                If App.SessionState.Clean(dr.Item("_7")) <> "" Then

                    str = Trim(CStr(dr.Item("_7"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")
                    ' Deduplication works on the cleaned text, so two raw values that differ only
                    ' in their markers produce a single menu item.
                    If hs.Item(str) Is Nothing Then
                        hs.Add(str, str)
                        Item = CType(ContextMenuStrip1.Items.Add(str, Nothing, AddressOf CellMenuItem_Click), ToolStripMenuItem)
                        Item.Image = My.Resources.ins_bd
                        ' Tag(0) holds the Path and Tag(1) the raw, uncleaned reference;
                        ' CellMenuItem_Click copies both into App.AppSettings.
                        Item.Tag = New ArrayList

                        'Save Node 
                        Item.Tag.Add(dr.Item("Path"))
                        Item.Tag.Add(dr.Item("_7"))

                        ' The raw value serves as both the column filter value (ReferenceA) and
                        ' the starting segment (Reference) for the submenu levels.
                        cm_Opening(str_Path, Item, CStr(dr.Item("_7")), CStr(dr.Item("_7")))

                        If Item.DropDownItems.Count = 0 Then
                            Item.DropDownItems.Clear()
                        End If

                    End If

                ElseIf App.SessionState.Clean(dr.Item("_8")) <> "" Then

                    str = Trim(CStr(dr.Item("_8"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")
                    If hs.Item(str) Is Nothing Then
                        hs.Add(str, str)
                        Item = CType(ContextMenuStrip1.Items.Add(str, Nothing, AddressOf CellMenuItem_Click), ToolStripMenuItem)
                        Item.Image = My.Resources.ins_bd
                        Item.Tag = New ArrayList

                        'Save Node 
                        Item.Tag.Add(dr.Item("Path"))
                        Item.Tag.Add(dr.Item("_8"))

                        cm_Opening(str_Path, Item, CStr(dr.Item("_8")), CStr(dr.Item("_8")))

                        If Item.DropDownItems.Count = 0 Then
                            Item.DropDownItems.Clear()
                        End If

                    End If

                ElseIf App.SessionState.Clean(dr.Item("ReferenceAll")) <> "" Then

                    str = Trim(CStr(dr.Item("ReferenceAll"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")
                    If hs.Item(str) Is Nothing Then
                        hs.Add(str, str)
                        Item = CType(ContextMenuStrip1.Items.Add(str, Nothing, AddressOf CellMenuItem_Click), ToolStripMenuItem)
                        Item.Image = My.Resources.ins_bd
                        Item.Tag = New ArrayList

                        'Save Node 
                        Item.Tag.Add(dr.Item("Path"))
                        Item.Tag.Add(dr.Item("ReferenceAll"))

                        cm_Opening(str_Path, Item, CStr(dr.Item("ReferenceAll")), CStr(dr.Item("ReferenceAll")))

                        If Item.DropDownItems.Count = 0 Then
                            Item.DropDownItems.Clear()
                        End If
                    End If
                End If

            Next

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Fills IT's submenu with rows of the same Path whose _5, _6 or _7 equals ReferenceA, trying
    ''' the columns in that order. It stops after the first column pass that adds any child. Each
    ''' child's text comes from cm_Opening_New(Path, Reference), and the method recurses with that
    ''' result as the next Reference while ReferenceA stays fixed. Deduplication is per level, since
    ''' hs is local to each call.
    ''' </summary>
    Private Sub cm_Opening(ByVal str_Path As String, ByVal IT As ToolStripMenuItem, ByVal ReferenceA As String, ByVal Reference As String)
        Dim str As String = ""

        Dim hs As New Hashtable

        Dim ItemParent As ToolStripMenuItem

        Dim Cont As Boolean = False

        Dim r As String

        Try
            For Each dr As DataRow In dtColumn.Select("Path='" & App.SessionState.ToText(str_Path) & "' and _5='" & App.SessionState.ToText(ReferenceA) & "'")

                ' An empty result means the Path holds no pipe-delimited "|Reference|" segment, so
                ' the row adds nothing and that branch of the recursion ends.
                r = cm_Opening_New(CStr(dr.Item("Path")), Reference)

                If r <> "" Then
                    str = Trim(App.TextConverter.Normalize(r)).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")
                    If hs.Item(str) Is Nothing Then
                        hs.Add(str, str)
                        ItemParent = CType(IT.DropDownItems.Add(str, Nothing, AddressOf CellMenuItem_Click), ToolStripMenuItem)
                        ItemParent.Image = My.Resources.ins_bd
                        ItemParent.Tag = New ArrayList

                        'Save Node 
                        ItemParent.Tag.Add(dr.Item("Path"))
                        ItemParent.Tag.Add(r)

                        cm_Opening(str_Path, ItemParent, ReferenceA, r)

                        If ItemParent.DropDownItems.Count = 0 Then
                            ItemParent.DropDownItems.Clear()
                        End If

                        ' Marks that this level was filled from _5, so the _6 and _7 passes below
                        ' are skipped. The _6 pass sets the same flag to skip _7.
                        Cont = True
                    End If
                End If

            Next

            If Cont = True Then
                Exit Sub
            End If

            For Each dr As DataRow In dtColumn.Select("Path='" & App.SessionState.ToText(str_Path) & "' and _6='" & App.SessionState.ToText(ReferenceA) & "'")

                r = cm_Opening_New(CStr(dr.Item("Path")), Reference)

                If r <> "" Then
                    str = Trim(App.TextConverter.Normalize(r)).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")
                    If hs.Item(str) Is Nothing Then
                        hs.Add(str, str)
                        ItemParent = CType(IT.DropDownItems.Add(str, Nothing, AddressOf CellMenuItem_Click), ToolStripMenuItem)
                        ItemParent.Image = My.Resources.ins_bd
                        ItemParent.Tag = New ArrayList

                        'Save Node 
                        ItemParent.Tag.Add(dr.Item("Path"))
                        ItemParent.Tag.Add(r)

                        cm_Opening(str_Path, ItemParent, ReferenceA, r)

                        If ItemParent.DropDownItems.Count = 0 Then
                            ItemParent.DropDownItems.Clear()
                        End If

                        Cont = True
                    End If
                End If

            Next

            If Cont = True Then
                Exit Sub
            End If

            ' This last pass needs no flag because nothing follows it.
            For Each dr As DataRow In dtColumn.Select("Path='" & App.SessionState.ToText(str_Path) & "' and _7='" & App.SessionState.ToText(ReferenceA) & "'")

                Dim r7 As String = cm_Opening_New(CStr(dr.Item("Path")), Reference)

                If r7 <> "" Then
                    str = Trim(App.TextConverter.Normalize(r7)).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")
                    If hs.Item(str) Is Nothing Then
                        hs.Add(str, str)
                        Dim ItemChild As ToolStripMenuItem = CType(IT.DropDownItems.Add(str, Nothing, AddressOf CellMenuItem_Click), ToolStripMenuItem)
                        ItemChild.Image = My.Resources.ins_bd
                        ItemChild.Tag = New ArrayList

                        'Save Node 
                        ItemChild.Tag.Add(dr.Item("Path"))
                        ItemChild.Tag.Add(r7)

                        cm_Opening(str_Path, ItemChild, ReferenceA, r7)

                        If ItemChild.DropDownItems.Count = 0 Then
                            ItemChild.DropDownItems.Clear()
                        End If
                    End If
                End If

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the text between the first "|" of it and the first occurrence of "|IdParent|",
    ''' keeping the trailing pipe. For it = "|A|B|C|" and IdParent = "C", InStr finds "|C|" at 5, s
    ''' = "|A|B|", and the result is "A|B|". Passing "A|B|" back in looks for "|A|B||", finds
    ''' nothing, and returns "".
    ''' </summary>
    Private Function cm_Opening_New(ByVal it As String, ByVal IdParent As String) As String
        Try

            If it.Contains(IdParent) Then
                ' If IdParent occurs in it but not between pipes, InStr gives 0, Mid returns no
                ' characters, and the check below yields "".
                Dim s As String = Mid(it, 1, InStr(it, "|" & IdParent & "|"))
                If s.Contains("|") Then
                    Return Mid(s, InStr(s, "|") + 1)
                End If
                Return ""
            Else
                Return ""
            End If
        Catch ex As Exception

            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Refills ListView1 from several filters run in a fixed order. A label already listed by an
    ''' earlier pass is skipped, so the pass order sets the list order. An exception ends the search
    ''' and leaves only the rows added so far.
    ''' </summary>
    Private Sub WebButton1_Click()

        Try

            Dim hs As New Hashtable


            ListView1.Items.Clear()


            Dim str As String = ""

            ' The first pass matches Path exactly against the untrimmed search text, with single
            ' quotes doubled for the filter expression.
            For Each dr As DataRow In dtColumn.Select("Path='" & Replace(txt_Search.Text, "'", "''") & "'")

                ' A row is listed only if its raw Label is not yet in hs and contains none of
                ' "_a_", "_e_" or "|=ID|=".
                If Not ((hs.Item(dr.Item("Label")) Is Nothing) = False _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("_a_") _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("_e_") _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("|=ID|=")) _
                   Then

                    str = Trim(CStr(dr.Item("Label"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")

                    Dim Item As New ListViewItem(str)

                    ' Tag keeps the raw Label, which show() later looks up in the Path column.
                    Item.Tag = dr.Item("Label")

                    ' The column layout is SubItems(1) for the reference, (2) for ColumnName and
                    ' (3) for Path, and show() reads (1) and (3) by index.
                    Item.SubItems.Add(GetReference_New(CStr(dr.Item("Path"))))
                    Item.SubItems.Add(dr.Item("ColumnName"))
                    Item.SubItems.Add(dr.Item("Path"))

                    ' The key is the raw Label, so two labels that differ only in "|" or "__"
                    ' still produce two rows with the same visible text.
                    hs.Add(dr.Item("Label"), dr.Item("Label"))
                    ListView1.Items.Add(Item)
                End If

            Next



            ' The remaining passes run substring LIKE filters on ColumnName, then Label, then
            ' Path.
            For Each dr As DataRow In dtColumn.Select("ColumnName like '%" & App.SessionState.ToLikeStr(txt_Search.Text) & "%'")

                If Not ((hs.Item(dr.Item("Label")) Is Nothing) = False _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("_a_") _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("_e_") _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("|=ID|=")) _
                   Then

                    str = Trim(CStr(dr.Item("Label"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")

                    Dim Item As New ListViewItem(str)

                    Item.Tag = dr.Item("Label")

                    Item.SubItems.Add(GetReference_New(CStr(dr.Item("Path"))))
                    Item.SubItems.Add(dr.Item("ColumnName"))
                    Item.SubItems.Add(CStr(dr.Item("Path")))

                    hs.Add(dr.Item("Label"), dr.Item("Label"))
                    ListView1.Items.Add(Item)
                End If

            Next


            For Each dr As DataRow In dtColumn.Select("Label like '%" & App.SessionState.ToLikeStr(txt_Search.Text) & "%'")

                If Not ((hs.Item(dr.Item("Label")) Is Nothing) = False _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("_a_") _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("_e_") _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("|=ID|=")) _
                   Then

                    str = Trim(CStr(dr.Item("Label"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")

                    Dim Item As New ListViewItem(str)

                    Item.Tag = dr.Item("Label")

                    Item.SubItems.Add(GetReference_New(CStr(dr.Item("Path"))))
                    Item.SubItems.Add(dr.Item("ColumnName"))
                    Item.SubItems.Add(CStr(dr.Item("Path")))

                    hs.Add(dr.Item("Label"), dr.Item("Label"))
                    ListView1.Items.Add(Item)
                End If


            Next


            For Each dr As DataRow In dtColumn.Select("Path like '%" & App.SessionState.ToLikeStr(txt_Search.Text) & "%'")

                If Not ((hs.Item(dr.Item("Label")) Is Nothing) = False _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("_a_") _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("_e_") _
                   Or App.SessionState.Clean(dr.Item("Label")).Contains("|=ID|=")) _
                   Then

                    str = Trim(CStr(dr.Item("Label"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")

                    Dim Item As New ListViewItem(str)

                    Item.Tag = dr.Item("Label")

                    Item.SubItems.Add(GetReference_New(CStr(dr.Item("Path"))))
                    Item.SubItems.Add(dr.Item("ColumnName"))
                    Item.SubItems.Add(CStr(dr.Item("Path")))

                    hs.Add(dr.Item("Label"), dr.Item("Label"))
                    ListView1.Items.Add(Item)
                End If

            Next

            Dim s_ColumnName As String = ""

            Try
                If txt_Search.Text.Contains("@") Then

                    ' IndexOf is zero-based, so it equals the count of characters before "@". For
                    ' "Cash@X", IndexOf gives 4 and Mid returns "Cash". A leading "@" gives an
                    ' empty prefix, which skips the extra passes.
                    s_ColumnName = Mid(txt_Search.Text, 1, txt_Search.Text.IndexOf("@"))
                End If
            Catch ex As Exception
                s_ColumnName = Nothing
            End Try


            ' The text before "@" is searched again against ColumnName and Label only.
            If Trim(App.SessionState.Clean(s_ColumnName)) <> "" Then

                For Each dr As DataRow In dtColumn.Select("ColumnName like '%" & App.SessionState.ToLikeStr(s_ColumnName) & "%'")

                    If Not ((hs.Item(dr.Item("Label")) Is Nothing) = False _
                       Or App.SessionState.Clean(dr.Item("Label")).Contains("_a_") _
                       Or App.SessionState.Clean(dr.Item("Label")).Contains("_e_") _
                       Or App.SessionState.Clean(dr.Item("Label")).Contains("|=ID|=")) _
                       Then

                        str = Trim(CStr(dr.Item("Label"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")

                        Dim Item As New ListViewItem(str)

                        Item.Tag = dr.Item("Label")

                        Item.SubItems.Add(GetReference_New(CStr(dr.Item("Path"))))
                        Item.SubItems.Add(dr.Item("ColumnName"))
                        Item.SubItems.Add(CStr(dr.Item("Path")))

                        hs.Add(dr.Item("Label"), dr.Item("Label"))
                        ListView1.Items.Add(Item)
                    End If

                Next

                For Each dr As DataRow In dtColumn.Select("Label like '%" & App.SessionState.ToLikeStr(s_ColumnName) & "%'")

                    If Not ((hs.Item(dr.Item("Label")) Is Nothing) = False _
                       Or App.SessionState.Clean(dr.Item("Label")).Contains("_a_") _
                       Or App.SessionState.Clean(dr.Item("Label")).Contains("_e_") _
                       Or App.SessionState.Clean(dr.Item("Label")).Contains("|=ID|=")) _
                       Then

                        str = Trim(CStr(dr.Item("Label"))).Replace("_a_", "").Replace("_e_", "").Replace("||", "").Replace("|", "").Replace("__", "")

                        Dim Item As New ListViewItem(str)

                        Item.Tag = dr.Item("Label")

                        Item.SubItems.Add(GetReference_New(CStr(dr.Item("Path"))))
                        Item.SubItems.Add(dr.Item("ColumnName"))
                        Item.SubItems.Add(CStr(dr.Item("Path")))

                        hs.Add(dr.Item("Label"), dr.Item("Label"))
                        ListView1.Items.Add(Item)
                    End If

                Next

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub WebCombo1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebCombo1.TextChanged

    End Sub

    Private Sub Frm_NewSelectNode_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Dispose(True)
    End Sub

    ''' <summary>
    ''' Completes the dialog from a menu item: Tag(0), the Path, becomes TemplateName, and Tag(1),
    ''' the reference (raw at the top level, an extracted segment below it), becomes OutputFile.
    ''' </summary>
    Private Sub CellMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim item As ToolStripMenuItem
        item = CType(sender, ToolStripMenuItem)

        App.AppSettings.TemplateName = CStr(item.Tag(0))
        App.AppSettings.OutputFile = CStr(item.Tag(1))
        App.AppSettings.IsAutoSave = True

        Me.Close()

    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        ' With the keyboard, the menu opens at the last mouse-click position stored in x and y,
        ' which is 0,0 if no click has happened yet.
        If e.KeyCode = Keys.Enter And ListView1.SelectedItems.Count > 0 Then
            show()
        End If
    End Sub

    Private Sub Frm_NewSelectNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then

            Me.Close()
        End If
    End Sub

    Private Sub Frm_NewSelectNode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txt_Search.SelectionStart = 1
    End Sub

    Private Sub txt_Search_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Search.GotFocus
        txt_Search.SelectionStart = 0
    End Sub

    Private Sub txt_Search_OnTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Search.TextChanged
        ' Every edit with any non-blank character reruns the whole search. A blank or all-space
        ' box only empties the list.
        If Len(Trim(txt_Search.Text)) > 0 Then
            WebButton1_Click()

        Else
            ListView1.Items.Clear()
        End If

    End Sub

    ''' <summary>
    ''' These hold the last mouse position inside ListView1. show() uses them as the point where
    ''' ContextMenuStrip1 pops up.
    ''' </summary>
    Dim x As Integer = 0
    Dim y As Integer = 0
    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        x = e.X
        y = e.Y
    End Sub


    ''' <summary>
    ''' When the selected row's raw label matches a Path, show() opens the reference menu and leaves
    ''' the form open for a menu choice. Otherwise it finishes at once with SubItems(3), the Path,
    ''' as TemplateName and SubItems(1), the reference, as OutputFile.
    ''' </summary>
    Private Sub show()
        Try
            If ListView1.SelectedItems.Count > 0 Then

                ' The lookup compares the raw label stored in Tag against the Path column.
                If dtColumn.Select("Path='" & App.SessionState.ToText(ListView1.SelectedItems(0).Tag) & "'").Length > 0 Then

                    Try
                        cm_Opening(CStr(ListView1.SelectedItems(0).Tag))
                        ' Exit Sub keeps the form open; if building or showing the menu throws,
                        ' control falls through to the direct finish below.
                        ContextMenuStrip1.Show(ListView1, x, y)
                        Exit Sub
                    Catch ex As Exception

                    End Try

                End If

                ' The form's result goes into App.AppSettings, and IsAutoSave is set to True
                ' before the form closes.
                App.AppSettings.TemplateName = ListView1.SelectedItems(0).SubItems(3).Text
                App.AppSettings.OutputFile = ListView1.SelectedItems(0).SubItems(1).Text
                App.AppSettings.IsAutoSave = True

                Me.Close()

            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        x = e.X
        y = e.Y

        show()
    End Sub
End Class
