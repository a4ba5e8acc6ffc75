' A search dialog for tags in a document-mapping DataTable. SendOption stores the table and
' prefills the search box, and each text change runs SearchTag, which fills ListView1 with
' matching tags and lists each Tag value at most once. Choosing a row with Enter or a double-click
' calls SelectItem. If the row's tag also appears as an Account value, BuildTreeFromAccount builds
' the nested context menu cm, using CreateToolStripMenuItemFromAccount recursively, and shows it
' at the last recorded mouse point; otherwise the row's columns go straight into AppSettings and
' the form closes. A menu click writes its item's stored pair into the same AppSettings fields,
' and most methods swallow their exceptions.
Imports AdvancedDataGridView
Imports App

Public Class Frm_SearchTaxTag
    Private ds As DataSet
    Private _Parent As TreeGridNode
    Private _dtProfile As DataTable
    Private _tvConcept As TreeGridView

    Private _isPress As Boolean
    Private _isCopy As Boolean
    Private _isPaste As Boolean
    Private _g_XbrlDocument As Object = 0
    Private _AccountName As String
    Private _dtDocumentMapping As DataTable

    ''' <summary>
    ''' Last mouse-down or double-click position, in ListView1 client coordinates, where SelectItem
    ''' opens the context menu. If the user chooses with the Enter key, the menu opens at whatever
    ''' point was stored last, which is (0,0) before any click.
    ''' </summary>
    Private x1 As Integer = 0
    Private y1 As Integer = 0


    ''' <summary>
    ''' The table must be stored before the search text is assigned, because assigning a changed
    ''' Text raises TextChanged and so runs SearchTag against _dtDocumentMapping.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal AccountName As String, ByVal dt As DataTable)

        Dim oTheme As New FormResizer.SetTheem
        oTheme.ApplyTheme(Me, FormResizer.ThemeType.BSE)
        Me.ds = ds
        _dtDocumentMapping = dt
        txt_Search.Text = Trim(AccountName)
        txt_Search.Tag = ""

    End Sub

    ''' <summary>
    ''' Returns the display label for a concept, taken from the first row whose Tag equals it. When
    ''' LP_Level_0 is filled, it prefers LP_Level_7, then LP_Level_6, then LinkElement. When
    ''' LP_Level_0 is blank, it uses the normalized LinkElement. Each result has the fragments
    ''' "&lt;br/&gt;", "&lt;br&gt;", "&lt;/ul&gt;" and the literal "LP_Level_7" removed. If no row
    ''' matches, indexing (0) throws, the exception is swallowed and the function returns Nothing.
    ''' </summary>
    Private Function GetLabelTax(ByVal vconceptName As String) As String

        Try
            Dim dr As DataRow = _dtDocumentMapping.Select("[Tag]='" & SessionState.ToText(vconceptName) & "'")(0)
            If Trim(SessionState.Clean(dr.Item("LP_Level_0"))) <> "" Then
                If Trim(SessionState.Clean(dr.Item("LP_Level_7"))) <> "" Then
                    Return Trim(CStr(dr.Item("LP_Level_7"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")

                ElseIf Trim(SessionState.Clean(dr.Item("LP_Level_6"))) <> "" Then
                    Return Trim(CStr(dr.Item("LP_Level_6"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")
                Else
                    Return Trim(CStr(dr.Item("LinkElement"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")
                End If
            Else
                Return Trim(TextConverter.Normalize(SessionState.Clean(dr.Item("LinkElement")))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")
            End If
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Rebuilds cm for one account. For each row with that Account, the first non-blank of
    ''' ParentTag, LinkParentTag or LinkElement becomes a top-level item, and hs keeps one item per
    ''' cleaned text. Each item's Tag is an ArrayList of (Hierarchy, raw source value), which
    ''' ToolStripMenuItem_Click reads as TemplateName and OutputFile.
    ''' </summary>
    Private Sub BuildTreeFromAccount(ByVal account As String)
        Try
            Dim hs As Hashtable = New Hashtable
            cm.Items.Clear()

            Dim ParentConcept As String = ""

            Dim dr As DataRow() = _dtDocumentMapping.Select(" [Account]='" & SessionState.ToText(account) & "'")
            For Each drItem As DataRow In dr


                If SessionState.Clean(drItem("ParentTag")) <> "" Then
                    'form found ParentTag
                    ParentConcept = Trim(CStr(drItem("ParentTag"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")

                    If hs.Item(ParentConcept) Is Nothing Then
                        hs.Add(ParentConcept, ParentConcept)

                        Dim parentItem As ToolStripMenuItem = CType(cm.Items.Add(ParentConcept, Nothing, AddressOf ToolStripMenuItem_Click), ToolStripMenuItem)
                        parentItem.Tag = New ArrayList
                        parentItem.Tag.Add(drItem.Item("Hierarchy"))
                        parentItem.Tag.Add(drItem.Item("ParentTag"))
                        ' The raw column value, not the cleaned ParentConcept, is passed as both
                        ' the tag to match and the label to search for inside Hierarchy paths.
                        CreateToolStripMenuItemFromAccount(account, parentItem, CStr(drItem.Item("ParentTag")), CStr(drItem.Item("ParentTag")))


                        If parentItem.DropDownItems.Count = 0 Then
                            parentItem.DropDownItems.Clear()
                        End If

                    End If
                ElseIf SessionState.Clean(drItem("LinkParentTag")) <> "" Then
                    'form found LinkParentTag
                    ParentConcept = Trim(CStr(drItem("LinkParentTag"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")

                    If hs.Item(ParentConcept) Is Nothing Then
                        hs.Add(ParentConcept, ParentConcept)

                        Dim linkMenuItem As ToolStripMenuItem = CType(cm.Items.Add(ParentConcept, Nothing, AddressOf ToolStripMenuItem_Click), ToolStripMenuItem)
                        linkMenuItem.Tag = New ArrayList
                        linkMenuItem.Tag.Add(drItem.Item("Hierarchy"))
                        linkMenuItem.Tag.Add(drItem.Item("LinkParentTag"))
                        CreateToolStripMenuItemFromAccount(account, linkMenuItem, CStr(drItem.Item("LinkParentTag")), CStr(drItem.Item("LinkParentTag")))

                        If linkMenuItem.DropDownItems.Count = 0 Then
                            linkMenuItem.DropDownItems.Clear()
                        End If
                    End If

                ElseIf SessionState.Clean(drItem("LinkElement")) <> "" Then
                    'form found LinkElement
                    ParentConcept = Trim(CStr(drItem("LinkElement"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")

                    If hs.Item(ParentConcept) Is Nothing Then
                        hs.Add(ParentConcept, ParentConcept)

                        Dim linkMenuItem As ToolStripMenuItem = CType(cm.Items.Add(ParentConcept, Nothing, AddressOf ToolStripMenuItem_Click), ToolStripMenuItem)
                        linkMenuItem.Tag = New ArrayList
                        linkMenuItem.Tag.Add(drItem.Item("Hierarchy"))
                        linkMenuItem.Tag.Add(drItem.Item("LinkElement"))
                        CreateToolStripMenuItemFromAccount(account, linkMenuItem, CStr(drItem.Item("LinkElement")), CStr(drItem.Item("LinkElement")))

                        If linkMenuItem.DropDownItems.Count = 0 Then
                            linkMenuItem.DropDownItems.Clear()
                        End If
                    End If

                End If
            Next

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Adds child items under rootMenuItem from rows with this account whose Tag, then Tag1, then
    ''' Tag2 equals tag. A later column is tried only if the earlier one produced no child, which
    ''' the pass flag controls. Each child's label comes from CreateMenuLabel on the row's
    ''' Hierarchy. The method then recurses with that label as the new taglabel, so deeper path
    ''' segments nest further. Recursion on a branch stops once the labels come back empty.
    ''' </summary>
    Private Sub CreateToolStripMenuItemFromAccount(ByVal account As String, ByVal rootMenuItem As ToolStripMenuItem, ByVal tag As String, ByVal taglabel As String)
        Dim _menuLabelText As String = ""
        Dim hs As Hashtable = New Hashtable
        Dim pass As Boolean = False
        Try

            Dim dr() As DataRow = _dtDocumentMapping.Select(" [Account]='" & SessionState.ToText(account) & "' and [Tag]='" & SessionState.ToText(tag) & "'")
            For Each drItem As DataRow In dr

                Dim labelText As String = CreateMenuLabel(CStr(drItem.Item("Hierarchy")), taglabel)
                If labelText <> "" Then

                    ' The cleaned, normalized text is used for display and as the duplicate key.
                    ' The raw labelText is kept in Tag(1) and passed to the recursion, because
                    ' CreateMenuLabel must find it verbatim in Hierarchy.
                    _menuLabelText = Trim(TextConverter.Normalize(labelText)).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")

                    If hs.Item(_menuLabelText) Is Nothing Then
                        hs.Add(_menuLabelText, _menuLabelText)
                        Dim childItem As ToolStripMenuItem = CType(rootMenuItem.DropDownItems.Add(_menuLabelText, Nothing, AddressOf ToolStripMenuItem_Click), ToolStripMenuItem)
                        childItem.Tag = New ArrayList
                        childItem.Tag.Add(drItem.Item("Hierarchy"))
                        childItem.Tag.Add(labelText)

                        CreateToolStripMenuItemFromAccount(account, childItem, tag, labelText)
                        If childItem.DropDownItems.Count = 0 Then
                            childItem.DropDownItems.Clear()
                        End If
                        pass = True
                    End If

                End If
            Next
            ' The Tag column produced at least one child, so the Tag1 and Tag2 matches are not
            ' consulted.
            If pass Then Exit Sub
            '///////////////////////////////////////////
            Dim dr1() As DataRow = _dtDocumentMapping.Select(" [Account]='" & SessionState.ToText(account) & "' and [Tag1]='" & SessionState.ToText(tag) & "'")
            For Each drItem As DataRow In dr1

                Dim labelText As String = CreateMenuLabel(CStr(drItem.Item("Hierarchy")), taglabel)
                If labelText <> "" Then

                    _menuLabelText = Trim(TextConverter.Normalize(labelText)).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")

                    If hs.Item(_menuLabelText) Is Nothing Then
                        hs.Add(_menuLabelText, _menuLabelText)
                        Dim childItem As ToolStripMenuItem = CType(rootMenuItem.DropDownItems.Add(_menuLabelText, Nothing, AddressOf ToolStripMenuItem_Click), ToolStripMenuItem)
                        childItem.Tag = New ArrayList
                        childItem.Tag.Add(drItem.Item("Hierarchy"))
                        childItem.Tag.Add(labelText)

                        CreateToolStripMenuItemFromAccount(account, childItem, tag, labelText)
                        If childItem.DropDownItems.Count = 0 Then
                            childItem.DropDownItems.Clear()
                        End If
                        pass = True
                    End If

                End If
            Next
            ' Tag2 is the last fallback, so its loop below does not need to set pass.
            If pass Then Exit Sub
            '/////////////////////////////
            Dim dr2() As DataRow = _dtDocumentMapping.Select(" [Account]='" & SessionState.ToText(account) & "' and [Tag2]='" & SessionState.ToText(tag) & "'")
            For Each drItem As DataRow In dr2

                Dim labelText As String = CreateMenuLabel(CStr(drItem.Item("Hierarchy")), taglabel)
                If labelText <> "" Then

                    _menuLabelText = Trim(TextConverter.Normalize(labelText)).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")
                    If hs.Item(_menuLabelText) Is Nothing Then
                        hs.Add(_menuLabelText, _menuLabelText)
                        Dim childItem As ToolStripMenuItem = CType(rootMenuItem.DropDownItems.Add(_menuLabelText, Nothing, AddressOf ToolStripMenuItem_Click), ToolStripMenuItem)
                        childItem.Tag = New ArrayList
                        childItem.Tag.Add(drItem.Item("Hierarchy"))
                        childItem.Tag.Add(labelText)

                        CreateToolStripMenuItemFromAccount(account, childItem, tag, labelText)
                        If childItem.DropDownItems.Count = 0 Then
                            childItem.DropDownItems.Clear()
                        End If
                    End If

                End If
            Next

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Returns the dotted path segments that lie between the first segment and ".taglabel.".
    ''' Example: with "A.B.C.X.D" and "X", the prefix before ".X." is "A.B.C", and dropping the
    ''' first segment gives "B.C". With "A.X.D" the prefix "A" has no dot, so the result is "". If
    ''' taglabel occurs but not wrapped in dots (for example "X.D"), IndexOf returns -1, Substring
    ''' throws, and the result is "".
    ''' </summary>
    Private Function CreateMenuLabel(ByVal tag As String, ByVal taglabel As String) As String
        Dim nameOnlyPoint As String

        Try
            If tag.Contains(taglabel) Then

                nameOnlyPoint = tag.Substring(0, tag.IndexOf("." & taglabel & "."))

                If nameOnlyPoint.Contains(".") Then
                    nameOnlyPoint = nameOnlyPoint.Substring(nameOnlyPoint.IndexOf(".") + 1)
                Else
                    nameOnlyPoint = ""
                End If
            Else
                nameOnlyPoint = ""
            End If
        Catch ex As Exception
            nameOnlyPoint = ""
        End Try
        Return nameOnlyPoint
    End Function


    ''' <summary>
    ''' Refills the list in a fixed order: Account, LP_Level_5, LP_Level_6, LP_Level_7, then the
    ''' dotted prefix. The typed text goes into each filter as a quoted string. Any exception, including a
    ''' filter that does not parse, stops the search with whatever rows were already listed.
    ''' </summary>
    Private Sub SearchTag()
        Try

            ' Keyed by the raw Tag value and shared by every pass below, so a tag found by an
            ' earlier pass is not listed again by a later one.
            Dim hs As Hashtable = New Hashtable


            ' The list is rebuilt from scratch on every call, because TextChanged calls this once
            ' per keystroke.
            ListView1.Items.Clear()
            Dim tmppath As String = ""
            Dim nameWithoutPoint As String

            '///////////////////////////////search in Account
            Dim dr() As DataRow = _dtDocumentMapping.Select(" [Account]='" & SessionState.ToText(txt_Search.Text) & "'")

            For Each dritem As DataRow In dr

                ' A row is listed only if its Tag has not been seen yet and contains neither
                ' "<br/>" nor the literal "LP_Level_0".
                If Not ((hs.Item(dritem("Tag")) Is Nothing) = False Or SessionState.Clean(dritem("Tag")).Contains("<br/>") Or SessionState.Clean(dritem("Tag")).Contains("LP_Level_0")) Then

                    tmppath = Trim(CStr(dritem("Tag"))).Replace("<br/>", "")

                    Dim item As ListViewItem = New ListViewItem(tmppath)
                    item.Tag = dritem("Tag")

                    ' Column layout: the item text is the cleaned Tag, SubItems(1) is the label,
                    ' SubItems(2) is TagName and SubItems(3) is Hierarchy. SelectItem depends on
                    ' this order.
                    item.SubItems.Add(GetLabelTax(CStr(dritem.Item("Tag"))))
                    item.SubItems.Add(dritem.Item("TagName"))
                    item.SubItems.Add(dritem.Item("Hierarchy"))

                    hs.Add(dritem("Tag"), dritem("Tag"))
                    ListView1.Items.Add(item)
                End If
            Next


            '///////////////////////////////search in LP_Level_5
            Dim dr1() As DataRow = _dtDocumentMapping.Select("[LP_Level_5] like '" & SessionState.ToLikeStr(txt_Search.Text) & "'")

            For Each dritem As DataRow In dr1

                If Not ((hs.Item(dritem("Tag")) Is Nothing) = False Or SessionState.Clean(dritem("Tag")).Contains("<br/>") Or SessionState.Clean(dritem("Tag")).Contains("LP_Level_0")) Then

                    tmppath = Trim(CStr(dritem("Tag"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")
                    Dim item As ListViewItem = New ListViewItem(tmppath)
                    item.Tag = dritem("Tag")

                    item.SubItems.Add(GetLabelTax(CStr(dritem.Item("Tag"))))
                    item.SubItems.Add(dritem.Item("TagName"))
                    item.SubItems.Add(CStr(dritem.Item("Hierarchy")))

                    hs.Add(dritem("Tag"), dritem("Tag"))
                    ListView1.Items.Add(item)
                End If

            Next
            '///////////////////////////////search in LP_Level_6
            Dim dr2() As DataRow = _dtDocumentMapping.Select("[LP_Level_6] like '" & SessionState.ToLikeStr(txt_Search.Text) & "'")

            For Each dritem As DataRow In dr2

                If Not ((hs.Item(dritem("Tag")) Is Nothing) = False Or SessionState.Clean(dritem("Tag")).Contains("<br/>") Or SessionState.Clean(dritem("Tag")).Contains("LP_Level_0")) Then

                    tmppath = Trim(CStr(dritem("Tag"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")
                    Dim item As ListViewItem = New ListViewItem(tmppath)
                    item.Tag = dritem("Tag")

                    item.SubItems.Add(GetLabelTax(CStr(dritem.Item("Tag"))))
                    item.SubItems.Add(dritem.Item("TagName"))
                    item.SubItems.Add(CStr(dritem.Item("Hierarchy")))

                    hs.Add(dritem("Tag"), dritem("Tag"))
                    ListView1.Items.Add(item)
                End If

            Next

            '///////////////////////////////search in LP_Level_7
            Dim dr3() As DataRow = _dtDocumentMapping.Select("[LP_Level_7] like '" & SessionState.ToLikeStr(txt_Search.Text) & "'")

            For Each dritem As DataRow In dr3


                If Not ((hs.Item(dritem("Tag")) Is Nothing) = False Or SessionState.Clean(dritem("Tag")).Contains("<br/>") Or SessionState.Clean(dritem("Tag")).Contains("LP_Level_0")) Then

                    tmppath = Trim(CStr(dritem("Tag"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")
                    Dim item As ListViewItem = New ListViewItem(tmppath)
                    item.Tag = dritem("Tag")

                    item.SubItems.Add(GetLabelTax(CStr(dritem.Item("Tag"))))
                    item.SubItems.Add(dritem.Item("TagName"))
                    item.SubItems.Add(CStr(dritem.Item("Hierarchy")))

                    hs.Add(dritem("Tag"), dritem("Tag"))
                    ListView1.Items.Add(item)
                End If

            Next

            ' The text before the first dot is searched as a second query, against LP_Level_5 and
            ' LP_Level_6 only. Example: "Cash.Total" also searches "Cash". Text that starts with a
            ' dot or has no dot yields an empty prefix, and this pass is skipped.
            nameWithoutPoint = ""
            Try
                If txt_Search.Text.Contains(".") Then
                    nameWithoutPoint = txt_Search.Text.Substring(0, txt_Search.Text.IndexOf("."))
                End If
            Catch ex As Exception
                nameWithoutPoint = Nothing

            End Try

            If Trim(SessionState.Clean(nameWithoutPoint)) <> "" Then

                Dim dr4() As DataRow = _dtDocumentMapping.Select("[LP_Level_5] like '" & SessionState.ToLikeStr(nameWithoutPoint) & "'")

                For Each dritem As DataRow In dr4

                    If Not ((hs.Item(dritem("Tag")) Is Nothing) = False Or SessionState.Clean(dritem("Tag")).Contains("<br/>") Or SessionState.Clean(dritem("Tag")).Contains("LP_Level_0")) Then

                        tmppath = Trim(CStr(dritem("Tag"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")
                        Dim item As ListViewItem = New ListViewItem(tmppath)
                        item.Tag = dritem("Tag")

                        item.SubItems.Add(GetLabelTax(CStr(dritem.Item("Tag"))))
                        item.SubItems.Add(dritem.Item("TagName"))
                        item.SubItems.Add(CStr(dritem.Item("Hierarchy")))


                        hs.Add(dritem("Tag"), dritem("Tag"))
                        ListView1.Items.Add(item)
                    End If

                Next

                Dim dr5() As DataRow = _dtDocumentMapping.Select("[LP_Level_6] like '" & SessionState.ToLikeStr(nameWithoutPoint) & "'")

                For Each dritem As DataRow In dr5

                    If Not ((hs.Item(dritem("Tag")) Is Nothing) = False Or SessionState.Clean(dritem("Tag")).Contains("<br/>") Or SessionState.Clean(dritem("Tag")).Contains("LP_Level_0")) Then

                        tmppath = Trim(CStr(dritem("Tag"))).Replace("<br/>", "").Replace("<br>", "").Replace("LP_Level_7", "").Replace("</ul>", "")
                        Dim item As ListViewItem = New ListViewItem(tmppath)
                        item.Tag = dritem("Tag")

                        item.SubItems.Add(GetLabelTax(CStr(dritem.Item("Tag"))))
                        item.SubItems.Add(dritem.Item("TagName"))
                        item.SubItems.Add(CStr(dritem.Item("Hierarchy")))


                        hs.Add(dritem("Tag"), dritem("Tag"))
                        ListView1.Items.Add(item)
                    End If

                Next

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills WebCombo1 with "*" (item data 0) followed by the first-column text of each child of
    ''' _tvConcept's first root node. The item data of each child is Val of the node's Tag(1).
    ''' </summary>
    Private Sub LoadConceptCombo()
        WebCombo1.Items.Clear()
        Dim x As Integer = WebCombo1.Items.Add("*")
        Dim i As Integer = WebCombo1.ItemData.Add(0)
        For Each Node As TreeGridNode In _tvConcept.Nodes(0).Nodes
            Dim tmp As Integer = WebCombo1.Items.Add(Node.Cells(0).Value)

            Dim index As Integer = WebCombo1.ItemData.Add(Val(Node.Tag(1)))
        Next


    End Sub

    ''' <summary>
    ''' Selects the combo entry whose text matches _Parent's first cell, treating "Root" as "*". If
    ''' nothing matches, it falls back to index 0, which LoadConceptCombo fills with "*".
    ''' </summary>
    Private Sub SelectParentInCombo()
        Dim parentName As String = CStr(_Parent.Cells(0).Value)
        If parentName = "Root" Then
            parentName = "*"
        End If
        For Each comboItem As Object In WebCombo1.Items
            If CStr(comboItem) = parentName Then
                WebCombo1.SelectedItem = comboItem
                Exit Sub
            End If
        Next
        WebCombo1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds a three-column table: name, parent name, and a Double path taken from Val of the
    ''' node's Tag(1). It then fills the table depth-first from _Parent's descendants.
    ''' </summary>
    Private Sub LoadProfile()
        _dtProfile = New DataTable()
        Dim strName As DataColumn = _dtProfile.Columns.Add("Profile Name", Type.GetType("System.String"))
        Dim strDetail As DataColumn = _dtProfile.Columns.Add("Detail", Type.GetType("System.String"))
        Dim strDetail1 As DataColumn = _dtProfile.Columns.Add("Profile path", Type.GetType("System.Double"))

        FillProfileRows()

    End Sub

    ''' <summary>
    ''' Recurses by reassigning _Parent to each child before descending. The For Each keeps
    ''' iterating the original collection, but when the walk finishes _Parent points at the last
    ''' node visited, not the starting node.
    ''' </summary>
    Private Sub FillProfileRows()
        For Each Node As TreeGridNode In _Parent.Nodes
            Dim row As DataRow = _dtProfile.Rows.Add(New Object() {Node.Cells(0).Value, Node.Parent.Cells(0).Value, Val(CStr(Node.Tag(1)))})
            _Parent = Node
            FillProfileRows()
        Next
    End Sub

    ''' <summary>
    ''' Used for items at every menu level, including items that have children. Tag(0) holds a
    ''' Hierarchy value and Tag(1) holds a tag or label, as stored by the menu builders. Any click
    ''' sets auto-save and closes the dialog.
    ''' </summary>
    Private Sub ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        AppSettings.TemplateName = CStr(menuItem.Tag(0))
        AppSettings.OutputFile = CStr(menuItem.Tag(1))
        AppSettings.IsAutoSave = True
        Me.Close()
    End Sub

    Private Sub ListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Enter And ListView1.SelectedItems.Count > 0 Then
            SelectItem()
        End If
    End Sub

    Private Sub Frm_SearchTaxTag_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dispose(False)
    End Sub

    Private Sub Frm_SearchTaxTag_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Frm_SearchTaxTag_Enter(sender As Object, e As EventArgs) Handles MyBase.Enter
        ' Puts the caret after the first character, which is the same behaviour as the txt_Search
        ' Enter handler below.
        txt_Search.SelectionStart = 1
    End Sub

    Private Sub txt_Search_GotFocus(sender As Object, e As EventArgs) Handles txt_Search.Enter
        txt_Search.SelectionStart = 1
    End Sub

    Private Sub txt_Search_TextChanged(sender As Object, e As EventArgs) Handles txt_Search.TextChanged
        ' Text that is empty or only whitespace clears the results without running a search.
        If Len(Trim(txt_Search.Text)) > 0 Then
            SearchTag()
        Else
            ListView1.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The position is saved so that a later SelectItem can show the context menu at this point.
    ''' </summary>
    Private Sub ListView1_MouseDown(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDown

        x1 = e.X
        y1 = e.Y
    End Sub
    ''' <summary>
    ''' If the selected row's Tag value exists as an Account, the user picks further from the
    ''' account's context menu instead of closing the dialog at once. An exception while building or
    ''' showing that menu falls through to the direct selection below.
    ''' </summary>
    Private Sub SelectItem()
        Try
            If ListView1.SelectedItems.Count > 0 Then
                If _dtDocumentMapping.Select(" [Account]='" & SessionState.ToText(ListView1.SelectedItems(0).Tag) & "'").Length > 0 Then

                    Try
                        BuildTreeFromAccount(CStr(ListView1.SelectedItems(0).Tag))
                        cm.Show(ListView1, x1, y1)
                        Exit Sub
                    Catch ex As Exception
                    End Try

                End If
                ' SubItems(2) is TagName and SubItems(1) is the label from GetLabelTax, following
                ' the column layout that SearchTag fills.
                AppSettings.TemplateName = ListView1.SelectedItems(0).SubItems(2).Text
                AppSettings.OutputFile = ListView1.SelectedItems(0).SubItems(1).Text
                AppSettings.IsAutoSave = True
                Me.Close()
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The click position is recorded first, so a menu opened by SelectItem appears where the user
    ''' double-clicked.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDoubleClick
        x1 = e.X
        y1 = e.Y
        SelectItem()
    End Sub
End Class
