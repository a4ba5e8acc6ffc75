' Runs a dialog that adds one element under a chosen parent row of a TreeGridView, saving it to
' tbl_ElementListing and inserting a matching node into the tree. SendOption must be called first:
' it stores the tree, dataset, parent node, insert position and optional calculation node in
' fields that the event handlers and AddNewElement read later. Save runs checkFields and then
' AddNewElement, which inserts the row and reads the table back to get the new ID. It then builds
' the node, renumbers sibling SortNo values, optionally links the element to the calculation node
' in tbl_TreeGrid, and records the node path in the tag form's path table.
Imports System.Data.OleDb
Imports BSXBRL.AdvancedDataGridView
Imports App
Public Class frm_AddElement2

    Dim dtsets As DataSet
    Dim Is_AddElement As Boolean
    Dim con2 As OleDbConnection
    Dim cmd2 As OleDbCommand
    Dim da2 As OleDbDataAdapter

    ''' <summary>
    ''' Tree, parent node, insert index and calculation node are all overwritten by SendOption; the
    ''' defaults of 4 and 8 only survive if SendOption is never called, and 8 is also the value that
    ''' skips sibling renumbering in AddNewElement.
    ''' </summary>
    Dim trvw As TreeGridView
    Dim parentId As Integer = 4
    Dim Node_Index As Integer = 8
    Dim ParentNode As TreeGridNode
    Dim CalNode As TreeGridNode
    Dim Common As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Sign of the calculation link written to tbl_TreeGrid.id: 1 for add, -1 for subtract, 0 for
    ''' zero, set by the radio button handlers.
    ''' </summary>
    Dim isCalculationNode As Integer = 0
    ''' <summary>
    ''' Text placed in the data type combo for balance sheet parents and compared against in
    ''' convvalue and convvalue1, so those parents get the suffixes those functions append.
    ''' </summary>
    Dim cgncnctType As String = "msaccess"
    Dim Is_ClientMode As Boolean = True

    ''' <summary>
    ''' Initialises the dialog from the caller's tree. indx of -1 means append at the end of the
    ''' parent's children; any other value is the child position to insert at. Passing CalNd locks
    ''' the balance and data type combos, because the handlers derive their values from the
    ''' calculation node.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal prntName As String, ByVal RleName As String, ByVal addElmnt As Boolean, ByVal trv As TreeGridView, ByVal pid As Integer, ByVal nd As TreeGridNode, Optional ByVal indx As Integer = -1, Optional ByVal CalNd As TreeGridNode = Nothing)

        trvw = trv
        dtsets = ds
        Is_AddElement = addElmnt
        parentId = pid
        ParentNode = nd
        Node_Index = indx
        CalNode = CalNd
        txt_ParentName.Text = prntName
        txt_ParentName.Enabled = False
        txt_RoleName.Text = RleName
        txt_RoleName.Enabled = False
        cmb_PeriodType.SelectedIndex = 1
        RadBtn_Add.Checked = True
        RadBtn_Add.Checked = True
        Me.StartPosition = FormStartPosition.CenterScreen
        If CalNd IsNot Nothing Then
            cmb_BalType.Enabled = False
            ' Parent Tag(1) holds the parent's path text; a balance sheet path forces the data
            ' type text and locks the combo, otherwise the first data type entry is used.
            If CStr(nd.Tag(1)).Trim().Contains("Balance Sheet") Or CStr(nd.Tag(1)).Trim().Contains("StatementofFinancialPosition") Then
                Me.cmb_DataType.SelectedText = cgncnctType
                Me.cmb_DataType.Enabled = False
            Else
                cmb_DataType.SelectedIndex = 0
                Me.cmb_DataType.Enabled = False
            End If
            lbl_message.Text = "Following new element will create and added in Cash flow statement :(" + CStr(CalNode.Cells(0).Value) + ")"
        End If
        ' Repeats the balance sheet check for the case with no calculation node, so balance sheet
        ' parents always get the fixed data type text.
        If CStr(nd.Tag(1)).Trim().Contains("Balance Sheet") Or CStr(nd.Tag(1)).Trim().Contains("StatementofFinancialPosition") Then
            Me.cmb_DataType.SelectedText = cgncnctType
            Me.cmb_DataType.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Both branches disable the same four controls; the only difference is whether the display
    ''' name box is attached to the element list for searching existing elements.
    ''' </summary>
    Private Sub RadBtn_New_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadBtn_New.CheckedChanged

        If RadBtn_New.Checked Then
            Me.txt_DisplayName.ListView = Nothing
            Me.txt_LabelName.Enabled = False
            Me.cmb_BalType.Enabled = False
            Me.cmb_DataType.Enabled = False
            cmb_PeriodType.Enabled = False
            Exit Sub
        End If
        Me.txt_DisplayName.ListView = Me.Lst_Elements
        Me.txt_LabelName.Enabled = False
        Me.cmb_BalType.Enabled = False
        Me.cmb_DataType.Enabled = False
        cmb_PeriodType.Enabled = False

    End Sub

    ''' <summary>
    ''' With no list attached (New mode) typing regenerates the label name; otherwise the list is
    ''' shown and filtered, and search errors are ignored so typing is never interrupted.
    ''' </summary>
    Private Sub txt_DisplayName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DisplayName.TextChanged

        If Me.txt_DisplayName.ListView Is Nothing Then
            Me.Lst_Elements.Visible = False
            txt_LabelName_TextChanged(sender, e)
        Else
            Me.Lst_Elements.Visible = True
            Try
                Me.txt_DisplayName.SearchName(Me.txt_DisplayName.Text)
            Catch ex As Exception
            End Try

        End If

    End Sub

    Private Sub txt_DisplayName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_DisplayName.KeyDown
        ' Key code 13 is Enter. Sub-items 2 to 5 of the selected row are taken as label, balance,
        ' data type and period type, in that order.
        If Me.Lst_Elements.Visible And Me.Lst_Elements.SelectedItems.Count > 0 And CInt(e.KeyCode) = 13 Then

            Me.txt_DisplayName.Text = Me.Lst_Elements.SelectedItems.Item(0).Text
            Me.txt_LabelName.Text = Me.Lst_Elements.SelectedItems.Item(0).SubItems(2).Text
            Me.cmb_BalType.SelectedText = Me.Lst_Elements.SelectedItems.Item(0).SubItems(3).Text
            Me.cmb_DataType.SelectedText = Me.Lst_Elements.SelectedItems.Item(0).SubItems(4).Text
            Me.cmb_PeriodType.SelectedText = Me.Lst_Elements.SelectedItems.Item(0).SubItems(5).Text
            MsgBox("Existing element selected.")

        End If

    End Sub

    Private Sub txt_DisplayName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DisplayName.Leave
        Me.Lst_Elements.Visible = False
    End Sub

    ''' <summary>
    ''' Walks from the node up to the root, appending each node's text after a backslash, so the
    ''' string runs child first: node B under root A gives "\B\A".
    ''' </summary>
    Private Function getRoleDes(ByVal node As TreeNode) As String

        Dim str As String = ""
        Dim nd As TreeNode = node
        While True
            If nd.Parent Is Nothing Then

                str = str + "\" + nd.Text
                Exit While
            End If
            str = str + "\" + nd.Text
            nd = nd.Parent
        End While
        Return str

    End Function

    ''' <summary>
    ''' Maps the sign radios to the Weight column: Add gives 1, Sub gives -1, and anything else
    ''' gives 0.
    ''' </summary>
    Private Function BalanceIndex() As Integer
        If RadBtn_Add.Checked = True Then
            Return 1
        ElseIf RadBtn_Sub.Checked = True Then
            Return -1
        Else
            Return 0
        End If
    End Function

    Private Function AbstractVal() As String
        If Chk_Abs.Checked = True Then
            Return "true"
        Else
            Return "false"
        End If
    End Function

    ''' <summary>
    ''' Runs only after checkFields passes. The insert result decides everything else: when no row
    ''' is reported, no tree node is built, but the dialog still closes.
    ''' </summary>
    Private Sub AddNewElement()

        Dim dt As DataTable = Nothing
        Dim nodeType As String
        Try
            Dim sqlstr As String = ""
            sqlstr = "tbl_ElementListing"
            Common.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString + AppSettings.SourcePath, AppPaths2.ConnectionType, 0)
            cmd2 = New OleDbCommand("")

            ' The display name goes through convvalue here and in ElementPath, so the stored ID
            ' and path match what checkFields tested for duplicates.
            cmd2.Parameters.AddWithValue("@Elementid", SessionState.ToStr(convvalue(Me.txt_DisplayName.Text)))
            cmd2.Parameters.AddWithValue("@ParentElementid", SessionState.ToStr(Me.txt_ParentName.Text))
            cmd2.Parameters.AddWithValue("@plabel", SessionState.ToStr(convvalue1(Me.txt_LabelName.Text)))
            cmd2.Parameters.AddWithValue("@datatype", SessionState.ToStr(Me.cmb_DataType.Text))
            cmd2.Parameters.AddWithValue("@balance", SessionState.ToStr(Me.cmb_BalType.Text))
            cmd2.Parameters.AddWithValue("@periodtype", SessionState.ToStr(Me.cmb_PeriodType.Text))
            cmd2.Parameters.AddWithValue("@RoleDes", SessionState.ToStr(Me.txt_RoleName.Text))
            ' SortNo is one-based: Node_Index 3 stores 4. When appending, Node_Index is -1 and
            ' SortNo is stored as 0, but the renumbering loop below then rewrites it from the
            ' node's real position.
            cmd2.Parameters.AddWithValue("@SortNo", Node_Index + 1)
            cmd2.Parameters.AddWithValue("@IsNew", If(Is_AddElement, "True", "False"))
            cmd2.Parameters.AddWithValue("@Weight", BalanceIndex())
            ' ElementPath is the converted display name followed directly by the parent's full
            ' path, the same expression checkFields uses.
            cmd2.Parameters.AddWithValue("@ElementPath", SessionState.ToStr(convvalue(Me.txt_DisplayName.Text) + trvw.FullPath(ParentNode, "")))
            cmd2.Parameters.AddWithValue("@Abstract", AbstractVal())
            cmd2.Parameters.AddWithValue("@ParentId", parentId)
            cmd2.CommandText = "insert into " + sqlstr + " (Elementid, ParentElementid, plabel, datatype, balance, periodtype, RoleDes, SortNo, IsNew, Weight, ElementPath, Abstract, ParentId) values(@Elementid, @ParentElementid, @plabel, @datatype, @balance, @periodtype, @RoleDes, @SortNo, @IsNew, @Weight, @ElementPath, @Abstract, @ParentId)"
            Dim rk_c As Integer = CInt(Common.ExecuteNonQueryNew(AppSettings.Connection, cmd2.CommandText, AppSettings.ConnectionStatus, SessionState.GetCmdParam(cmd2)))
            ' Clearing matters because cmd2 is reused for the SortNo updates and the tbl_TreeGrid
            ' insert, which must carry only their own parameters.
            cmd2.Parameters.Clear()
            ' An empty connection status counts as success even when no rows are reported;
            ' otherwise the status text is shown to the user.
            If rk_c > 0 Or AppSettings.ConnectionStatus = "" Then
            Else
                Dim result As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            da2 = New OleDbDataAdapter("select * from " + sqlstr, con2)
            ' The full table is read back so the new row's ID can be taken as the column maximum
            ' below.
            Common.GetDataTable(AppSettings.Connection, "select * from " + sqlstr, AppSettings.ConnectionStatus, dt, "Table")

            If rk_c > 0 Then
                Dim trndnd As TreeGridNode
                ' Append and insert paths both leave trndnd pointing at the new node, so the cell
                ' and tag setup below is shared.
                If Node_Index = -1 Then
                    Dim n1 As TreeGridNode = ParentNode.Nodes.Add(convvalue(Me.txt_DisplayName.Text))
                    trndnd = ParentNode.Nodes(ParentNode.Nodes.Count - 1)
                Else
                    ParentNode.Nodes.Insert(Node_Index, New TreeGridNode())
                    trndnd = ParentNode.Nodes.Item(Node_Index)

                End If

                trndnd.Cells(1).Value = convvalue(Me.txt_DisplayName.Text)

                trndnd.Tag = New ArrayList()
                ' The node tag is an ArrayList: item 0 is the ID (the highest value in the table's
                ' first column after the insert), item 1 is the node's full path, and item 2 is a
                ' data type code.
                trndnd.Tag.Add(dt.Compute("Max([" + dt.Columns(0).ColumnName + "])", ""))
                trndnd.Tag.Add(trvw.FullPath(trndnd, ""))
                ' Monetary maps to "2" and decimal to "1"; any other data type is stored as its
                ' combo text.
                If Trim(SessionState.Clean(Me.cmb_DataType.Text)).Trim() = "monetary" Then
                    trndnd.Tag.Add("2")
                ElseIf Trim(SessionState.Clean(Me.cmb_DataType.Text)).Trim() = "decimal" Then
                    trndnd.Tag.Add("1")
                Else
                    trndnd.Tag.Add(Me.cmb_DataType.Text)
                End If

                ' Dollar elements are drawn black in cells 1 to 6 and every other type blue, so
                ' the two kinds can be told apart in the grid.
                If Me.cmb_DataType.Text.Trim().Contains("Dollar") Then
                    trndnd.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
                    trndnd.Cells.Item(1).Style.ForeColor = System.Drawing.Color.Black
                    trndnd.Cells.Item(2).Style.ForeColor = System.Drawing.Color.Black
                    trndnd.Cells.Item(3).Style.ForeColor = System.Drawing.Color.Black
                    trndnd.Cells.Item(4).Style.ForeColor = System.Drawing.Color.Black
                    trndnd.Cells.Item(5).Style.ForeColor = System.Drawing.Color.Black
                    trndnd.Cells.Item(6).Style.ForeColor = System.Drawing.Color.Black
                Else
                    trndnd.DefaultCellStyle.ForeColor = System.Drawing.Color.Blue
                    trndnd.Cells.Item(1).Style.ForeColor = System.Drawing.Color.Blue
                    trndnd.Cells.Item(2).Style.ForeColor = System.Drawing.Color.Blue
                    trndnd.Cells.Item(3).Style.ForeColor = System.Drawing.Color.Blue
                    trndnd.Cells.Item(4).Style.ForeColor = System.Drawing.Color.Blue
                    trndnd.Cells.Item(5).Style.ForeColor = System.Drawing.Color.Blue
                    trndnd.Cells.Item(6).Style.ForeColor = System.Drawing.Color.Blue
                End If

                ' Collapsing, reindexing and expanding refreshes the children's positions so that
                ' nd1.Index reflects the inserted node. Each child's SortNo is then rewritten as
                ' its position plus one, keyed by its tag ID. A failure on one child is swallowed
                ' and the loop moves on.
                If Not Node_Index = 8 Then
                    Dim isCollapsed As Boolean = ParentNode.Collapse()
                    setTreeIndex(ParentNode)
                    Dim isExpanded As Boolean = ParentNode.Expand()
                    For Each nd1 As TreeGridNode In ParentNode.Nodes
                        Try
                            cmd2.CommandText = "update tbl_ElementListing set SortNo = " + (nd1.Index + 1).ToString() + " where ID = " + CStr(nd1.Tag(0))
                            If CInt(Common.ExecuteNonQueryNew(AppSettings.Connection, cmd2.CommandText, AppSettings.ConnectionStatus, Nothing)) > 0 Or AppSettings.ConnectionStatus = "" Then

                            Else
                                Dim result As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                        Catch ex As Exception
                        End Try
                    Next

                End If
                ' Links the element to the calculation node only when it adds or subtracts; a zero
                ' weight creates no tbl_TreeGrid row. The path here carries a leading backslash
                ' that the listing's ElementPath does not.
                If (CalNode Is Nothing) = False And Me.Radbtn_Zero.Checked = False Then
                    Dim parID2 As OleDbParameter = cmd2.Parameters.AddWithValue("@Elementid", convvalue(Me.txt_DisplayName.Text))
                    Dim parElmntpath As OleDbParameter = cmd2.Parameters.AddWithValue("@elementpath", "\" + convvalue(Me.txt_DisplayName.Text) + trvw.FullPath(ParentNode, ""))
                    Dim ElementID As OleDbParameter = cmd2.Parameters.AddWithValue("@id", isCalculationNode)
                    Dim parFmlId As OleDbParameter = cmd2.Parameters.AddWithValue("@Formulaid", CalNode.Tag(0))
                    cmd2.CommandText = "insert into tbl_TreeGrid (Elementid,elementpath,id,Formulaid) Values (@Elementid,@elementpath,@id,@Formulaid)"
                    If CInt(Common.ExecuteNonQueryNew(AppSettings.Connection, cmd2.CommandText, AppSettings.ConnectionStatus, SessionState.GetCmdParam(cmd2))) > 0 Or AppSettings.ConnectionStatus = "" Then

                    Else
                        Dim result As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                End If

                ' The path is registered once with the tag form's statement classification; a path
                ' already present keeps its existing value.
                nodeType = Trim(SessionState.Clean(FormRegistry.TagTrialForm.IsBsOrPl(trndnd)))
                If FormRegistry.TagTrialForm.ht_TaxonomyNodePath(CStr(trndnd.Tag(1))) Is Nothing Then
                    FormRegistry.TagTrialForm.ht_TaxonomyNodePath.Add(CStr(trndnd.Tag(1)), nodeType)
                End If

            End If

            ' Close is inside the Try. Any exception above leaves the dialog open and shows
            ' the error message.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When the data type text equals the fixed text, "FF" is appended unless the value contains
    ''' "rgb", so "Cash" becomes "CashFF". Otherwise, for abstract elements, "#" is appended unless
    ''' one is already present.
    ''' </summary>
    Private Function convvalue(bckcolor As String) As String
        If Trim(cmb_DataType.SelectedText.Trim()) = "msaccess".ToLower() Then
            If Not bckcolor.Trim().Contains("rgb") Then
                bckcolor = bckcolor + "FF"
            End If
        ElseIf Chk_Abs.Checked Then
            If Not bckcolor.Trim().Contains("#") Then
                bckcolor = bckcolor + "#"
            End If
        End If
        Return bckcolor
    End Function

    ''' <summary>
    ''' Same rules as convvalue but appends "80" instead of "FF"; it is applied only to the label
    ''' name.
    ''' </summary>
    Private Function convvalue1(bckcolor As String) As String
        If Trim(cmb_DataType.SelectedText.Trim()) = "msaccess".ToLower() Then
            If Not bckcolor.Trim().Contains("rgb") Then
                bckcolor = bckcolor + "80"
            End If
        ElseIf Chk_Abs.Checked Then
            If Not bckcolor.Trim().Contains("#") Then
                bckcolor = bckcolor + "#"
            End If
        End If
        Return bckcolor
    End Function

    ''' <summary>
    ''' Renumbers the direct children from 0 in their current order and sets each child's level one
    ''' below the parent; grandchildren are not touched.
    ''' </summary>
    Private Sub setTreeIndex(ByVal node As TreeGridNode)
        Dim arrList As ArrayList = New ArrayList()
        Dim idx As Integer = 0
        For Each child As TreeGridNode In node.Nodes
            child.Index = idx
            child.Level = node.Level + 1
            idx = idx + 1
        Next
    End Sub

    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click

        If checkFields() Then
            AddNewElement()

        End If

    End Sub

    ''' <summary>
    ''' Requires display, label and parent names; a blank field fails silently. In New mode it also
    ''' rejects a display name whose computed ElementPath already exists in the caller's dataset
    ''' table, which is the same path AddNewElement would store.
    ''' </summary>
    Private Function checkFields() As Boolean
        Dim compPrefix As String = ""
        compPrefix = "tbl_ElementListing"

        If Trim(Me.txt_DisplayName.Text) = "" Then
            Return False
        ElseIf Trim(Me.txt_LabelName.Text) = "" Then
            Return False
        ElseIf Trim(Me.txt_ParentName.Text) = "" Then
            Return False
        End If

        If RadBtn_New.Checked Then

            Dim clmRule As String = "ElementPath = '" + SessionState.ToText(convvalue(Me.txt_DisplayName.Text) + trvw.FullPath(ParentNode, "")) + "'"
            Dim drRes() As DataRow = dtsets.Tables(compPrefix).Select(clmRule)
            If drRes.Length > 0 Then
                Dim result As DialogResult = MessageBox.Show("Same display name present in file at the same level in file.")
                Return False

            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' In New mode the label is rebuilt from the cleaned display name with the listed characters
    ''' stripped, so "Net-Profit." becomes "NetProfit" if the cleaner leaves it unchanged. Writing
    ''' the label re-enters this handler, but recomputing yields the same text, so it settles.
    ''' </summary>
    Private Sub txt_LabelName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_LabelName.TextChanged
        If RadBtn_New.Checked = True Then
            If Trim(SessionState.Clean(txt_DisplayName.Text)) <> "" Then  'Remove special characters from label name
                txt_LabelName.Text = Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Trim(SessionState.Clean(txt_DisplayName.Text)), "-", ""), ".", ""), "$", ""), "(", ""), "}", ""), "&", ""), "]", ""), "#", "")
            End If
        End If

    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Abstract elements are forced to Text with the first balance and period entries, and the sign
    ''' radios are locked. Unchecking restores Dollar, clears the selections and unchecks Add, so
    ''' the user must choose a sign again.
    ''' </summary>
    Private Sub Chk_Abs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chk_Abs.CheckedChanged
        If Chk_Abs.Checked Then

            Me.cmb_DataType.SelectedText = "Text"
            Me.cmb_BalType.SelectedIndex = 0
            Me.cmb_PeriodType.SelectedIndex = 0
            Me.cmb_DataType.Enabled = False
            Me.cmb_BalType.Enabled = False
            Me.cmb_PeriodType.Enabled = False
            Me.Radbtn_Zero.Checked = False
            Me.RadBtn_Add.Enabled = False
            Me.Radbtn_Zero.Enabled = False
            Me.RadBtn_Sub.Enabled = False
        Else
            Me.cmb_DataType.SelectedText = "Dollar"
            Me.cmb_BalType.SelectedIndex = -1
            Me.cmb_PeriodType.SelectedIndex = -1
            Me.cmb_DataType.Enabled = True
            Me.cmb_BalType.Enabled = True
            Me.cmb_PeriodType.Enabled = True
            Me.RadBtn_Add.Checked = False
            Me.RadBtn_Add.Enabled = True
            Me.Radbtn_Zero.Enabled = True
            Me.RadBtn_Sub.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' With a calculation node, its Tag(0) picks the balance type: for Add, BS gives N/A, PL gives
    ''' Debit, and anything else uses the node's Tag(1). The combo is then locked and the link sign
    ''' becomes 1. Without one, the parent's Tag(1) is tried and the combo is left editable.
    ''' </summary>
    Private Sub RadBtn_Add_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadBtn_Add.CheckedChanged
        If Me.RadBtn_Add.Checked And (CalNode Is Nothing) = False Then
            If SessionState.Clean(CalNode.Tag(0)).Trim() = "BS" Then
                Me.cmb_BalType.SelectedText = "N/A"
            ElseIf SessionState.Clean(CalNode.Tag(0)).Trim() = "PL" Then
                Me.cmb_BalType.SelectedText = "Debit"
            Else
                Me.cmb_BalType.SelectedText = SessionState.Clean(CalNode.Tag(1))
            End If
            isCalculationNode = 1
            Me.cmb_BalType.Enabled = False
            Exit Sub
        End If
        ' Switching radios fires both handlers, so each checks both buttons; whichever runs last
        ' still sees the newly checked one and sets the matching sign.
        If Me.RadBtn_Sub.Checked And (CalNode Is Nothing) = False Then
            If SessionState.Clean(CalNode.Tag(0)).Trim() = "BS" Then
                Me.cmb_BalType.SelectedText = "Debit"
            ElseIf SessionState.Clean(CalNode.Tag(0)).Trim() = "PL" Then
                Me.cmb_BalType.SelectedText = "N/A"
            Else
                Me.cmb_BalType.SelectedText = SessionState.Clean(CalNode.Tag(1))
            End If
            isCalculationNode = -1
            Me.cmb_BalType.Enabled = False
            Exit Sub
        End If
        Try
            Me.cmb_BalType.SelectedText = CStr(ParentNode.Tag(1))
        Catch ex As Exception
        End Try
        Me.cmb_BalType.Enabled = True
    End Sub

    ''' <summary>
    ''' Mirror of the Add handler with BS and PL swapped: Sub gives Debit for BS and N/A for PL, and
    ''' the link sign becomes -1.
    ''' </summary>
    Private Sub RadBtn_Sub_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadBtn_Sub.CheckedChanged
        If Me.RadBtn_Sub.Checked And (CalNode Is Nothing) = False Then
            If SessionState.Clean(CalNode.Tag(0)).Trim() = "BS" Then
                Me.cmb_BalType.SelectedText = "Debit"
            ElseIf SessionState.Clean(CalNode.Tag(0)).Trim() = "PL" Then
                Me.cmb_BalType.SelectedText = "N/A"
            Else
                Me.cmb_BalType.SelectedText = SessionState.Clean(CalNode.Tag(1))
            End If
            isCalculationNode = -1
            Me.cmb_BalType.Enabled = False
            Exit Sub
        End If
        If Me.RadBtn_Add.Checked And (CalNode Is Nothing) = False Then
            If SessionState.Clean(CalNode.Tag(0)).Trim() = "BS" Then
                Me.cmb_BalType.SelectedText = "N/A"
            ElseIf SessionState.Clean(CalNode.Tag(0)).Trim() = "PL" Then
                Me.cmb_BalType.SelectedText = "Debit"
            Else
                Me.cmb_BalType.SelectedText = SessionState.Clean(CalNode.Tag(1))
            End If
            isCalculationNode = 1
            Me.cmb_BalType.Enabled = False
            Exit Sub
        End If
        Try
            Me.cmb_BalType.SelectedText = CStr(ParentNode.Tag(1))
        Catch ex As Exception
        End Try
        Me.cmb_BalType.Enabled = True
    End Sub

    ''' <summary>
    ''' Zero sets the link sign to 0, which stops AddNewElement from writing the tbl_TreeGrid row.
    ''' With a calculation node the balance type comes from its Tag(1).
    ''' </summary>
    Private Sub Radbtn_Zero_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radbtn_Zero.CheckedChanged
        If Me.Radbtn_Zero.Checked And (CalNode Is Nothing) = False Then
            Me.cmb_BalType.SelectedText = SessionState.Clean(CalNode.Tag(1))
            isCalculationNode = 0
            Exit Sub
        End If
        If Me.Radbtn_Zero.Checked Then
            Me.cmb_BalType.Enabled = False
            isCalculationNode = 0
        End If
    End Sub

End Class
