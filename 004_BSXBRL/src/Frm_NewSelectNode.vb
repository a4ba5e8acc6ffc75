''' <summary>
''' A search popup that lets the user pick a node from a tree grid owned by another form, then sends
''' that node's id back to that form. SendOption must run before the form is used. It sets one of
''' three target flags, fills the combo with the children of the tree's first top node, and selects
''' the combo entry that matches the given root. It then flattens the subtree under that root into
''' the table dt. Typing in txt_Search filters dt into ListView1, and double-click or Enter passes
''' the chosen row's id to FocusNode on the target form and closes this one.
''' </summary>
Public Class Frm_NewSelectNode
    Dim NodeDataSet As DataSet
    Dim RootNode As AdvancedDataGridView.TreeGridNode
    Dim dt As DataTable
    Dim trv As AdvancedDataGridView.TreeGridView
    Dim IsJournal As Boolean
    Dim IsDealerModel As Boolean
    Dim IsTrail As Boolean
    ''' <summary>
    ''' Holds 0, 1 or 2; it is set to 1 while SendOption selects the combo entry so that the
    ''' TextChanged handler skips its rebuild, because dt is still Nothing at that point and
    ''' Rows.Clear would fail.
    ''' </summary>
    Dim isCalling As Object = 0
    Public Sub SendOption(ByVal ds As DataSet, ByVal RootNode As AdvancedDataGridView.TreeGridNode, ByVal FormType As String, ByVal trv As AdvancedDataGridView.TreeGridView)
        Dim Tm As New FormResizer.SetTheem
        Tm.ApplyTheme(Me, FormResizer.ThemeType.Red)
        Me.trv = trv
        ' Decides which registry form later receives FocusNode; any other FormType leaves all
        ' three flags False, so picking a row only closes the form.
        If FormType = "TB_ID" Then
            IsDealerModel = False
            IsJournal = False
            IsTrail = True
        ElseIf FormType = "JL_ID" Then
            IsDealerModel = False
            IsTrail = False
            IsJournal = True
        ElseIf FormType = "DL_ID" Then
            IsDealerModel = True
            IsJournal = False
            IsTrail = False
        End If
        ' The root whose label is the all-items text gets a caption without the search prefix; any
        ' other root shows "ค้นหา : " followed by its label.
        If RootNode.Cells(2).Value = "ทุกรายการ" Then
            FormCaption1.CaptionLabel.Text = "[ ทุกรายการ ] "
        Else
            FormCaption1.CaptionLabel.Text = "ค้นหา" & " : " & RootNode.Cells(2).Value
        End If

        NodeDataSet = ds
        Me.RootNode = RootNode
        FillTreeData()
        isCalling = 1
        FillNodeinList()
        FillNodeinList2()
        isCalling = 0

    End Sub

    ''' <summary>
    ''' สร้างรายการใน Combobox
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillTreeData()
        WebCombo1.Items.Clear()

        ' Index 0 is the all-items entry with ItemData 0; the rest of ItemData is filled in step
        ' with Items, so an index finds both the label and the Tag(6) id.
        WebCombo1.Items.Add("[ทุกรายการ]")
        WebCombo1.ItemData.Add(0)
        ' Only the direct children of the first top node are listed, not deeper levels.
        For Each Nd As AdvancedDataGridView.TreeGridNode In trv.Nodes(0).Nodes
            WebCombo1.Items.Add(Nd.Cells(2).Value) ' Insert to ComboDropDown
            WebCombo1.ItemData.Add(CInt(Nd.Tag(6)))
        Next

    End Sub

    Private Sub FillNodeinList()
        Dim AcDtNo As String = CStr(RootNode.Cells(2).Value)
        ' The root's plain label is mapped to the bracketed form so that it can match the combo's
        ' index 0 entry.
        If AcDtNo = "ทุกรายการ" Then
            AcDtNo = "[ทุกรายการ]"
        End If
        For Each item As Object In WebCombo1.Items
            If CStr(item) = AcDtNo Then
                WebCombo1.SelectedItem = item
                Exit Sub
            End If
        Next
        ' Falls back to the all-items entry when no combo label equals the root's label.
        WebCombo1.SelectedIndex = 0

    End Sub
    Private Sub FillNodeinList2()
        dt = New DataTable

        Dim Col As DataColumn
        Dim Col1 As DataColumn
        Dim Col2 As DataColumn

        ' Each row holds the node's label, the parent's label (stored under the name Balance) and
        ' the id from Tag(6) as an integer.
        Col = dt.Columns.Add("Account_Name_Th", Type.GetType("System.String"))
        Col1 = dt.Columns.Add("Balance", Type.GetType("System.String"))
        Col2 = dt.Columns.Add("Item_Type", Type.GetType("System.Int32"))
        FillNodeinList3()
    End Sub

    Private Sub FillNodeinList3()
        ' Depth-first walk that adds rows in preorder; For Each reads RootNode.Nodes once, so
        ' reassigning the RootNode field for the recursion does not disturb this loop, but
        ' afterwards RootNode points at the last node visited.
        For Each DtTmp As AdvancedDataGridView.TreeGridNode In RootNode.Nodes
            Dim Row2(2) As Object

            Row2(0) = DtTmp.Cells(2).Value
            Row2(1) = DtTmp.Parent.Cells(2).Value
            ' Val turns a non-numeric Tag(6) into 0 rather than throwing.
            Row2(2) = Val(CStr(DtTmp.Tag(6)))
            Dim newRow As DataRow = dt.Rows.Add(Row2)

            RootNode = DtTmp
            FillNodeinList3()

        Next
    End Sub

    ''' <summary>
    ''' Prepares text for a DataTable LIKE filter: [, ], * and % are bracketed so they match
    ''' literally, and a quote is doubled to stay inside the string literal, e.g. "5%'s" becomes
    ''' "5[%]''s".
    ''' </summary>
    Private Function EscapeLikeValue(ByVal Value As String) As String
        Dim Result As New System.Text.StringBuilder
        For Each Ch As Char In Value
            Select Case Ch
                Case "["c, "]"c, "*"c, "%"c
                    Result.Append("[").Append(Ch).Append("]")
                Case "'"c
                    Result.Append("''")
                Case Else
                    Result.Append(Ch)
            End Select
        Next
        Return Result.ToString
    End Function

    Private Sub Search()
        Try
            Dim SearchText As String = EscapeLikeValue(txt_Search.Text)

            ' First pass covers names that contain the text anywhere and do not start with a
            ' space; each item is keyed by its name so the second pass can look it up.
            For Each GN As DataRow In dt.Select("Account_Name_Th like " & "'" & "%" & SearchText & "%" & "'")
                If (Mid(CType(GN("Account_Name_Th"), String), 1, 1) = " ") = False Then
                    Dim LST As New ListViewItem(CStr(GN("Account_Name_Th")))
                    LST.SubItems.Add(CStr(GN("Balance")))
                    LST.SubItems.Add(CStr(GN("Item_Type")))
                    LST.Name = CStr(GN("Account_Name_Th"))
                    ListView1.Items.Add(LST)
                End If
            Next

            ' Second pass covers only names that start with a space and contain "(" followed by
            ' the text, e.g. " Cash (ab1)" for search "ab"; names already listed under that key
            ' are skipped.
            For Each GN As DataRow In dt.Select("Account_Name_Th like " & "'%(" & SearchText & "%'")
                If ListView1.Items(CStr(GN("Account_Name_Th"))) Is Nothing And (Mid(CType(GN("Account_Name_Th"), String), 1, 1) = " ") = True Then
                    Dim LST As New ListViewItem(CStr(GN("Account_Name_Th")))
                    LST.SubItems.Add(GN("Balance"))
                    LST.SubItems.Add(CStr(GN("Item_Type")))
                    ListView1.Items.Add(LST)
                End If
            Next

            If ListView1.Items.Count > 0 Then
                ' Preselecting the first row lets Enter in the search box commit at once.
                ListView1.Items(0).Selected = True
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txt_searchname_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Search.TextChanged
        ' Empty text clears the list without filtering, so all rows are never shown.
        If Len(txt_Search.Text) >= 1 Then
            ListView1.Items.Clear()
            Search()
        Else
            ListView1.Items.Clear()
        End If
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If Me.ListView1.SelectedItems.Count > 0 Then
            If IsDealerModel = True Then
                ' SubItems(2) is Item_Type, the node id; Val then CInt gives 0 for non-numeric
                ' text.
                App.FormRegistry.TagNotesForm.FocusNode(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            ElseIf IsJournal = True Then
                App.FormRegistry.NewTagging1Form.FocusNode(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            ElseIf IsTrail = True Then
                App.FormRegistry.GenerateXml2011Form.FocusNode(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            End If
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Wired to txt_Search.KeyUp, so the user can commit with Enter and move the list selection
    ''' with Up and Down while the focus stays in the search box.
    ''' </summary>
    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Search.KeyUp
        If e.KeyCode = Keys.Enter And ListView1.SelectedItems.Count > 0 Then
            If IsJournal = True Then
                App.FormRegistry.NewTagging1Form.FocusNode(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            ElseIf IsDealerModel = True Then
                App.FormRegistry.TagNotesForm.FocusNode(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            ElseIf IsTrail = True Then
                App.FormRegistry.GenerateXml2011Form.FocusNode(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            End If
            Me.Close()
            Exit Sub
        End If

        ' With nothing selected, either arrow selects row 0; Down on the last row and Up on row 0
        ' change nothing.
        If e.KeyCode = Keys.Down Then
            If ListView1.Items.Count > 0 Then
                If Me.ListView1.SelectedItems.Count = 0 Then
                    ListView1.Items.Item(0).Selected = True
                    Exit Sub

                End If
                If ListView1.Items.Count > ListView1.SelectedItems.Item(0).Index + 1 Then
                    ListView1.Items(ListView1.SelectedItems.Item(0).Index + 1).Selected = True
                    Exit Sub

                End If
            End If
        Else
            If e.KeyCode = Keys.Up Then
                If ListView1.Items.Count > 0 Then
                    If Me.ListView1.SelectedItems.Count = 0 Then
                        ListView1.Items.Item(0).Selected = True
                        Exit Sub

                    End If
                    If ListView1.SelectedItems.Item(0).Index <> 0 Then
                        ListView1.Items(ListView1.SelectedItems.Item(0).Index - 1).Selected = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ListView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyUp

        ' Enter pressed while the list itself has focus commits the same way as a double-click.
        If e.KeyCode = Keys.Enter And ListView1.SelectedItems.Count > 0 Then
            If IsDealerModel = True Then
                App.FormRegistry.TagNotesForm.FocusNode(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            ElseIf IsJournal = True Then
                App.FormRegistry.NewTagging1Form.FocusNode(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            ElseIf IsTrail = True Then
                App.FormRegistry.GenerateXml2011Form.FocusNode(CInt(Val(ListView1.SelectedItems(0).SubItems(2).Text)))
            End If
            Me.Close()
            Exit Sub
        End If

    End Sub


    Private Sub Frm_NewSelectNode_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(False)
    End Sub

    Private Sub txt_Search_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter at form level closes the form without sending a node.
        If e.KeyCode = Keys.Enter Then
            Me.Close()
            Exit Sub
        Else
            txt_Search.SelectionStart = -1
        End If
    End Sub

    Private Sub Frm_NewSelectNode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Resets the caller's text box to the all-items label for the dealer and journal targets
        ' only; the trial target is left untouched.
        If IsDealerModel = True Then
            App.FormRegistry.TagNotesForm.WebTextBox1.Text = "[ทุกรายการ]"
        ElseIf IsJournal = True Then
            App.FormRegistry.NewTagging1Form.WebTextBox1.Text = "[ทุกรายการ]"
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Wired to TextChanged. The bracketed all-items text rebuilds dt from the whole tree under the
    ''' first top node; any other text rebuilds it from each first-level child whose label matches,
    ''' and the caption shows the last match.
    ''' </summary>
    Private Sub WebCombo1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebCombo1.TextChanged

        If isCalling = 1 Then
            isCalling = 2
            Exit Sub
        End If
        If WebCombo1.Text = "[ทุกรายการ]" Then
            RootNode = trv.Nodes(0)
            dt.Rows.Clear()
            FillNodeinList3()
            FormCaption1.CaptionLabel.Text = "[ ทุกรายการ ] "

        Else
            dt.Rows.Clear()
            For Each DtTmp As AdvancedDataGridView.TreeGridNode In trv.Nodes(0).Nodes
                If WebCombo1.Text = DtTmp.Cells(2).Value Then
                    RootNode = DtTmp
                    FillNodeinList3()
                    FormCaption1.CaptionLabel.Text = "ค้นหา" & " : " & DtTmp.Cells(2).Value
                End If
            Next
        End If

        ' Reruns the current search against the rebuilt table so the list reflects the new scope.
        If Len(txt_Search.Text) >= 1 Then
            ListView1.Items.Clear()
            Search()
        Else
            ListView1.Items.Clear()
        End If
    End Sub


End Class
