' Builds the tag tree grid from taxonomy rows and handles the form's closing, key and cell events
' against the spreadsheet control, the tree and the TagData tables they share. PopulateTree
' recurses depth-first and gives each node an ArrayList Tag in a fixed order. Index 0 holds the
' calendar element id, 1 a source table copy, 2 the virtual reference, 3 the column context ref, 4
' a destination table copy and 5 the alignment; the key handlers later read Tag(0). Cells are
' keyed by strings of the form "row,col:sheetIndex" and resolved to element ids through several
' TagData tables. Option Compare Text makes every = and <> string test below case-insensitive.
Option Compare Text

Imports System.IO
Imports App

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    Public Sub PopulateTree(ByVal dr As DataRow, ByVal pNode As AdvancedDataGridView.TreeGridNode, ByVal datatabTree As DataTable, Optional ByVal Typ As String = "SubItem")
        ' The first call filters on TaxonomyElementSubItem and each recursive call passes
        ' "Parent", so deeper levels filter on TaxonomyElementParent, ordered by Sequence. The id
        ' is concatenated unquoted, so it must be numeric.
        Dim drchildren As DataRow() = datatabTree.Select("TaxonomyElement" & Typ & " = " & dr("CalendarElementId"), "Sequence")
        For Each drChild As DataRow In drchildren
            ' When FooterText is anything other than "en-us", children whose
            ' TaxonomyElementSubItem is "ja" or "ja-jp" are skipped together with their subtrees.
            If UCase(CStr(AppSettings.FooterText)) <> UCase("en-us") Then
                If UCase(CStr(drChild("TaxonomyElementSubItem"))) = UCase("ja") Or UCase(CStr(drChild("TaxonomyElementSubItem"))) = UCase("ja-jp") Then
                    Continue For
                End If
            End If
            Dim Node As AdvancedDataGridView.TreeGridNode
            ' A failure for one child is swallowed. The loop then moves on to the next sibling,
            ' but the node already added stays in the grid, partly filled and without its subtree.
            Try
                Node = pNode.Nodes.Add("")
                ' The node just added is the last one in the collection, so dc refers to it.
                Dim dc As AdvancedDataGridView.TreeGridNode = pNode.Nodes(pNode.Nodes.Count - 1)
                Dim tNode As TreeNode = New TreeNode
                Dim dtSrc As DataTable
                Dim dtDes As DataTable
                Dim CalendarElementId As String = CStr(SessionState.Clean(drChild("TaxonomyElementId")))
                dc.Tag = New ArrayList
                dc.Tag.Add(drChild("CalendarElementId"))
                ' Each node gets its own copies of TagTable and Prevdt, so rows added below do not
                ' reach the shared templates or other nodes.
                dtSrc = New DataTable
                dtSrc = TagTable.Copy
                dtDes = New DataTable
                dtDes = Prevdt.Copy
                If datatabTree.TableName = "DEI" Then
                    ' The comparison ignores case because of Option Compare Text. Attribute
                    ' elements show only the Description of their first Calendar child row.
                    If UCase(LookupNoteValue(drChild("TaxonomyElementSubItem"))) = "Attributes" Then
                        If TagData.Tables("Calendar").Select("ParentCalendarElementId=" & drChild("CalendarElementId")).Length > 0 Then
                            dc.Cells(4).Value = NvlString(TagData.Tables("Calendar").Select("ParentCalendarElementId=" & drChild("CalendarElementId"))(0)("Description"))
                        End If
                    Else
                        ' Child row values are summed into cell 4 and non-empty labels are joined
                        ' with single spaces in cell 3. For example, rows (10, "A") and (5, "")
                        ' give 15 and "A".
                        Dim rows As DataRow() = TagData.Tables("Calendar").Select("ParentCalendarElementId=" & drChild("CalendarElementId"))
                        For Each row As DataRow In rows
                            dc.Cells(4).Value = NvlInteger(dc.Cells(4).Value) + NvlInteger(row("Value"))
                            dc.Cells(3).Value = IIf(NvlString(dc.Cells(3).Value) <> "" And NvlString(row("Label")) <> "", NvlString(dc.Cells(3).Value) & " ", NvlString(dc.Cells(3).Value)) & NvlString(row("Label"))
                            If NvlString(row("DeletedFlag")) <> "" Then
                                SetModifiedFont(dc, 4)
                            End If
                            ' The values are added by position, so TagTable's copy must have these
                            ' seven columns in this order.
                            dtSrc.Rows.Add(NvlInteger(row("CalendarElementId")), NvlInteger(row("ElementId")), NvlInteger(row("Value")), row("Level"), row("Label"), row("RoleId"), row("DeletedFlag"))
                        Next
                        ' The same child rows are selected again and copied into the destination
                        ' table. For non-attribute DEI nodes, the two tables therefore start with
                        ' identical rows.
                        rows = TagData.Tables("Calendar").Select("ParentCalendarElementId=" & drChild("CalendarElementId"))
                        For Each row As DataRow In rows
                            If NvlString(row("DeletedFlag")) <> "" Then
                                SetModifiedFont(dc, 4)
                            End If
                            dtDes.Rows.Add(NvlInteger(row("CalendarElementId")), NvlInteger(row("ElementId")), NvlInteger(row("Value")), row("Level"), row("Label"), row("RoleId"), row("DeletedFlag"))
                        Next
                    End If
                End If
                ' The Tag order set here is relied on by index elsewhere, for example Tag(0) at
                ' the image choice and in HandleKeyDown.
                CType(dc.Tag, ArrayList).Add(dtSrc)
                If NvlString(drChild("Virtualreference")) = "" Then
                    dc.Tag.Add("")
                Else
                    dc.Tag.Add(drChild("Virtualreference"))
                End If
                dc.Tag.Add(drChild("ColumnContextRef"))
                CType(dc.Tag, ArrayList).Add(dtDes)
                CType(dc.Tag, ArrayList).Add(NvlString(drChild("Alignment")))
                ' Cell assignments made before a failing column stay in place, and the node is
                ' still kept and recursed into.
                Try
                    dc.Cells(2).Value = CalendarElementId
                    dc.Cells(8).Value = UCase(CStr(drChild("TaxonomyElementSubItem")))
                    dc.Cells(7).Value = CStr(drChild("Original"))
                Catch ex As Exception
                End Try
                If datatabTree.TableName = "DEI" Then
                    ' Abstract elements get image 11, have their id and value cells locked, and
                    ' are shaded across columns 1 to 5.
                    If StringMatcher.Contains(dc.Cells(2).Value, "Abstract") Then
                        dc.ImageIndex = 11
                        dc.Cells(2).ReadOnly = True
                        dc.Cells(4).ReadOnly = True

                        dc.Cells(1).Style.BackColor = Color.FromArgb(224, 224, 224)
                        dc.Cells(2).Style.BackColor = Color.FromArgb(224, 224, 224)
                        dc.Cells(3).Style.BackColor = Color.FromArgb(224, 224, 224)
                        dc.Cells(4).Style.BackColor = Color.FromArgb(224, 224, 224)
                        dc.Cells(5).Style.BackColor = Color.FromArgb(224, 224, 224)
                    ElseIf UCase(NvlString(drChild("Version"))) = "Derived" Then
                        dc.ImageIndex = 4
                    Else
                        ' Tag(0) is the CalendarElementId added first to the Tag list.
                        If NvlInteger(dc.Tag(0)) = 4058 Then
                            dc.ImageIndex = 9
                        Else
                            dc.ImageIndex = 5
                        End If
                    End If
                End If
                ' Recursion ends at the level where the Select finds no children.
                PopulateTree(drChild, dc, datatabTree, "Parent")
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when the node's cell 8 matches the value CheckForLineItemNameConstant
    ''' gives for "IsNCQDR". A missing value or any exception gives False.
    ''' </summary>
    Private Function CanSelectNode(ByVal nd As AdvancedDataGridView.TreeGridNode) As Boolean
        Try
            If Not nd.Cells(8).Value Is Nothing Then
                Select Case UCase(CStr(nd.Cells(8).Value)) & ""
                    Case CheckForLineItemNameConstant("IsNCQDR")
                        Return True
                End Select
                Return False

            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the text after the first underscore. For example, "abc_Def_G" becomes "Def_G",
    ''' because InStr gives 4 and Mid starts at 5. Text with no underscore is returned unchanged.
    ''' </summary>
    Private Function StripPrefix(ByVal sTaxonomyElementId As String) As String
        If StringMatcher.Contains(sTaxonomyElementId, "_") Then
            Return Mid(sTaxonomyElementId, InStr(sTaxonomyElementId, "_") + 1)
        Else
            Return sTaxonomyElementId
        End If
    End Function

    Private Sub ExportOnClose(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Exports only when the tree has nodes. Any failure shows a message, and Dispose runs in
        ' every case.
        If CalendarTree.Nodes.Count <> 0 Then
            Try
                If Not IO.Directory.Exists(GetAppLocation() & "\SR\" & AppSettings.UserName) Then
                    Dim dirInfo = IO.Directory.CreateDirectory(GetAppLocation() & "\SR\" & AppSettings.UserName)
                End If
                ' Any earlier BSX.xls is removed before the whole workspace is exported as HTML
                ' into the user's SR folder.
                If IO.File.Exists(GetAppLocation() & "\SR\" & AppSettings.UserName & "\BSX.xls") Then
                    IO.File.Delete(GetAppLocation() & "\SR\" & AppSettings.UserName & "\BSX.xls")
                End If
                ExportWorkSpace(AxSpreadsheet1, GetAppLocation() & "\SR\" & AppSettings.UserName & "\BSX.xls", OWC11.SheetExportActionEnum.ecEntire, OWC11.SheetExportFormat.ecHTML)
                ' CreateText overwrites ListOptions.txt with the current list options.
                Dim myWriter As StreamWriter = File.CreateText(GetAppLocation() & "\ListOptions.txt")
                myWriter.Write(GetListedOptions(WebCombo1))
                myWriter.Close()
            Catch ex As Exception
                Dim ReplyDelete As DialogResult = MessageBox.Show("Sorry Application failed to open module. Please try opening again.")
            End Try

        End If
        Me.Dispose(True)
    End Sub

    Private Sub HandleKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Alt without Shift, while the spreadsheet has focus and a node is current, opens the
        ' search dialog with the pressed key as the initial search text.
        If e.Control = True And e.Alt = True And e.Shift = False And AxSpreadsheet1.Focused And (CalendarTree.CurrentNode Is Nothing) = False Then
            SetDragDrop(True)
            Trace.WriteLine("Tag search started")
            Dim nd As AdvancedDataGridView.TreeGridNode
            ' When the current node's Tag(0) is 4058, the dialog is seeded from the tree's first
            ' grandchild instead of the current node.
            If NvlInteger(CalendarTree.CurrentNode.Tag(0)) <> 4058 Then
                nd = LocateNodeForIndex(CInt(NvlInteger(CalendarTree.CurrentNode.Tag(0))))
                Dim nnnd As Frm_NewSelectNode = New Frm_NewSelectNode
                nnnd.SendOption(TagData, nd, "AddReportingListOptions", CalendarTree)
                nnnd.SetAxSpreadSheet(AxSpreadsheet1, CalendarTree)
                nnnd.txt_Search.Text = Convert.ToChar(e.KeyCode)
                Dim result As DialogResult = nnnd.ShowDialog()
                nnnd.Dispose()
                If Not CalendarTree.Focused Then
                    Dim isright = CalendarTree.Focus()
                End If
                ' After the dialog closes, the tree gets focus back and the previously selected
                ' node is reselected if it lost selection.
                If Not _previousNode Is Nothing Then
                    If Not _previousNode.Selected Then
                        _previousNode.Selected = True
                        Exit Sub
                    End If
                End If
            Else
                nd = LocateNodeForIndex(CInt(NvlInteger(CalendarTree.Nodes(0).Nodes(0).Tag(0))))
                Dim nnnd As Frm_NewSelectNode = New Frm_NewSelectNode
                nnnd.SendOption(TagData, nd, "AddReportingListOptions", CalendarTree)
                nnnd.SetAxSpreadSheet(AxSpreadsheet1, CalendarTree)
                nnnd.txt_Search.Text = Convert.ToChar(e.KeyCode)
                Dim result As DialogResult = nnnd.ShowDialog()
                nnnd.Dispose()
                If Not CalendarTree.Focused Then
                    Dim isright = CalendarTree.Focus()
                End If
                If Not _previousNode Is Nothing Then
                    If Not _previousNode.Selected Then
                        _previousNode.Selected = True
                        Exit Sub
                    End If
                End If
            End If
        ElseIf e.Control And e.KeyCode = Keys.F Then
            FindAndFocusNode()
        ElseIf e.KeyCode = Keys.Delete And (CalendarTree.CurrentNode Is Nothing) = False Then
            ' Delete on a leaf node unlocks cells for editing and moves the caret to cell 3. Line
            ' items unlock only cell 3, attributes unlock cells 3 and 4, and other nodes unlock
            ' cells 3 to 5. Nodes with children are left unchanged.
            If Not CalendarTree.CurrentNode.HasChildren Then
                If CanSelectNode(CalendarTree.CurrentNode) Then
                    CalendarTree.CurrentNode.Cells(3).ReadOnly = False
                    CalendarTree.CurrentCell = CalendarTree.CurrentNode.Cells(3)
                    Return
                End If
                If UCase(LookupNoteValue(UCase(CStr(NvlString(CalendarTree.CurrentNode.Cells(2).Value))))) = "Attributes" Then
                    CalendarTree.CurrentNode.Cells(3).ReadOnly = False
                    CalendarTree.CurrentNode.Cells(4).ReadOnly = False
                    CalendarTree.CurrentCell = CalendarTree.CurrentNode.Cells(3)
                    Return
                End If
                CalendarTree.CurrentNode.Cells(3).ReadOnly = False
                CalendarTree.CurrentNode.Cells(4).ReadOnly = False
                CalendarTree.CurrentNode.Cells(5).ReadOnly = False
                CalendarTree.CurrentCell = CalendarTree.CurrentNode.Cells(3)
                Return
            End If
        ElseIf e.Control And e.Shift And e.KeyCode = Keys.D Then
            ProcessTableRows(sender, e)
        End If
    End Sub

    Private Sub FindAndFocusNode()
        Dim l_TaxonomyId As Integer = 0
        ' For example, row 5, column 3 on sheet 1 gives "5,3:1", which is matched against either
        ' CellAddress or CellReference.
        Dim selectgrpNo As String = AxSpreadsheet1.ActiveCell.Row.ToString & "," & AxSpreadsheet1.ActiveCell.Column.ToString & ":" & AxSpreadsheet1.ActiveSheet.Index.ToString
        Try
            ' When nothing matches, indexing the empty result throws and is swallowed, leaving 0
            ' so the CellDetails lookup is tried next.
            l_TaxonomyId = CInt(NvlInteger(TagData.Tables("TaggedData").Select("CellAddress='" & selectgrpNo & "' Or CellReference='" & selectgrpNo & "'")(0)("ElementId")))
        Catch ex As Exception
        End Try
        If l_TaxonomyId = 0 Then
            Try
                l_TaxonomyId = CInt(NvlInteger(TagData.Tables("CellDetails").Select("CellAddress='" & selectgrpNo & "' Or CellReference='" & selectgrpNo & "'")(0)("ElementId")))
            Catch ex As Exception
            End Try
        End If
        If l_TaxonomyId <> 0 Then
            Try
                FocusNode(l_TaxonomyId)
            Catch ex As Exception
            End Try
        Else
            Dim result As DialogResult = MessageBox.Show("No element is tagged to the selected cell.")
        End If
        ' The tree takes focus whether or not an element was found.
        Dim isright As Boolean = CalendarTree.Focus()
    End Sub

    Private Sub RefreshLabelStatus(sender As Object, e As System.EventArgs)
        Dim Orig As String
        Dim Results As String

        ' This runs once. The counter is incremented so later calls skip it, and the label column
        ' becomes the active column when that column is below 3.
        If _lastColumnIndex = 0 And AxSpreadsheet1.ActiveCell.Column < 3 Then
            LabelCol = AxSpreadsheet1.ActiveCell.Column
            _lastColumnIndex = _lastColumnIndex + 1
            LoadTagData(3)

            Dim result As DialogResult = MessageBox.Show("The Label column has been reset to Column B since you invoked the Tagging control for the firsttime.")
        End If

        Try
            PopulateToolTip(_toolTip, AxSpreadsheet1)
        Catch ex As Exception
        End Try

        Orig = AxSpreadsheet1.ActiveCell.Row.ToString & "," & AxSpreadsheet1.ActiveCell.Column.ToString & ":" & AxSpreadsheet1.ActiveSheet.Index.ToString
        ' A balloon is shown only when the cell resolves to a taxonomy element id.
        Results = GetNodeValue(Orig)

        If CStr(Results) <> "" Then
            PopupBalloon("Value Label", AxSpreadsheet1, ToolTipIcon.Warning, Results, 0, 0)
        End If
    End Sub

    Private Function GetNodeValue(CellLoc As String) As String
        Try
            ' The lookups run in order (CapturedData address, then reference, then CellDetails
            ' address, then reference) and the first match wins. Otherwise the ws_UniqueID(1)
            ' value is kept.
            Dim UId As String = ws_UniqueID(1)

            If TagData.Tables("CapturedData").Select("CellAddress='" & CellLoc & "'").Length > 0 Then
                UId = NvlInteger(TagData.Tables("CapturedData").Select("CellAddress='" & CellLoc & "'")(0)("ElementId"))
            ElseIf TagData.Tables("CapturedData").Select("CellReference='" & CellLoc & "'").Length > 0 Then
                UId = NvlInteger(TagData.Tables("CapturedData").Select("CellReference='" & CellLoc & "'")(0)("ElementId"))
            ElseIf TagData.Tables("CellDetails").Select("CellAddress='" & CellLoc & "'").Length > 0 Then
                UId = NvlInteger(TagData.Tables("CellDetails").Select("CellAddress='" & CellLoc & "'")(0)("ElementId"))
            ElseIf TagData.Tables("CellDetails").Select("CellReference='" & CellLoc & "'").Length > 0 Then
                UId = NvlInteger(TagData.Tables("CellDetails").Select("CellReference='" & CellLoc & "'")(0)("ElementId"))
            End If

            ' A zero or non-numeric id returns "". A missing Taxmain row throws and also returns
            ' "".
            If Val(UId) <> 0 Then
                GetNodeValue = TagData.Tables("Taxmain").Select("ElementId=" & UId)(0)("TaxonomyElementId")
            Else
                GetNodeValue = ""
            End If
        Catch ex As Exception
            GetNodeValue = ""
        End Try
    End Function
End Class
