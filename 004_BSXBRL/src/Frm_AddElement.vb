Imports App

''' <summary>
''' Dialog that adds an element to the trees passed in and to the database tables CFILRF and CFIPRF.
''' SendOption must run before the form is shown, because SetElementList, SaveButtonClick and
''' SaveElement all read the dataset and tree fields that it sets.
''' </summary>
Public Class frm_AddElement
    ''' <summary>
    ''' In-memory copy of the tables. SetElementList reads CFILRF rows from it to fill the lookup
    ''' list, and SaveButtonClick checks it for duplicate names and labels. SaveElement writes only
    ''' to the database and the trees, never to this dataset.
    ''' </summary>
    Private ds As DataSet
    ''' <summary>
    ''' Chooses the branch of SaveElement. False builds a five-row abstract/table/line structure
    ''' over a direct connection. True inserts one row through remoteInterface under the selected
    ''' node.
    ''' </summary>
    Private AddElment As Boolean
    Private MyConn As OleDbConnection
    Private MyCmd As OleDbCommand
    Private MyAdp As OleDbDataAdapter
    Private trv As TreeView
    Private trv2 As TreeView
    ''' <summary>
    ''' Defaults to 3 until SendOption replaces it with pid. Both save branches write it to the
    ''' BalanceGroup column.
    ''' </summary>
    Private GroupId As Integer = 3
    Dim remoteInterface As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Precondition: trv.SelectedNode must not be Nothing, since both branches dereference it. Node
    ''' tags are ArrayLists laid out as id, label, weight, role, data type, balance type, period
    ''' type, matching the order in which SaveElement builds them.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal prntName As String, ByVal RleName As String, ByVal addElmnt As Boolean, ByVal trv As TreeView, ByVal trv2 As TreeView, ByVal pid As Integer)
        Me.trv = trv
        Me.trv2 = trv2
        Me.ds = ds
        Me.AddElment = addElmnt
        Me.GroupId = pid
        txt_ParentName.Text = prntName
        txt_ParentName.Enabled = False
        txt_RoleName.Text = RleName
        txt_RoleName.Enabled = False
        ' Table mode: the form is locked to an abstract element named "Table " plus the selected
        ' node's text, with zero weight and no type choices.
        If addElmnt = False Then
            txt_DisplayName.Text = "Table " & trv.SelectedNode.Text
            Chk_Abs.Checked = True
            Chk_Abs.Enabled = False
            RadBtn_New.Checked = True
            RadBtn_New.Enabled = False
            RadBtn_Exist.Enabled = False
            cmb_BalType.Enabled = False
            cmb_DataType.Enabled = False
            cmb_PeriodType.Enabled = False
            Radbtn_Zero.Checked = True
            RadBtn_Add.Enabled = False
            Radbtn_Zero.Enabled = False
            RadBtn_Sub.Enabled = False
        Else
            ' Takes defaults from the second-to-last child, so at least three children are
            ' required. With exactly three children, the one at index 1 is examined. When its
            ' data-type slot (index 4) contains the literal "456507", its balance and period types
            ' are copied into the combos.
            If trv.SelectedNode.Nodes.Count > 2 Then
                If CStr(trv.SelectedNode.Nodes(trv.SelectedNode.Nodes.Count - 2).Tag(4)).Trim().Contains("456507") Then
                    cmb_BalType.Text = CStr(trv.SelectedNode.Nodes(trv.SelectedNode.Nodes.Count - 2).Tag(5))
                    cmb_PeriodType.Text = CStr(trv.SelectedNode.Nodes(trv.SelectedNode.Nodes.Count - 2).Tag(6))
                Else
                    cmb_BalType.SelectedIndex = -1
                    cmb_PeriodType.SelectedIndex = -1
                End If
            Else
                cmb_BalType.SelectedIndex = -1
                cmb_PeriodType.SelectedIndex = -1
            End If
            cmb_DataType.SelectedIndex = -1
            SetElementList()
        End If
        ' Runs after either branch, so for any tree not titled "Company Information" it re-enables
        ' the New/Existing choice and the Abstract box. It also selects Existing, even in the
        ' table mode set above.
        If trv.Text <> "Company Information" Then
            RadBtn_Exist.Checked = True
            RadBtn_New.Enabled = True
            RadBtn_Exist.Enabled = True
            Chk_Abs.Enabled = True
        End If
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Attaching Lst_Elements to the display-name box is what turns on lookup of existing elements.
    ''' New detaches it. Both branches enable the same fields.
    ''' </summary>
    Private Sub RadBtn_New_Click(ByVal e As Object, ByVal f As EventArgs) Handles RadBtn_New.Click
        If RadBtn_New.Checked = True Then
            txt_DisplayName.ListView = Nothing
            txt_LabelName.Enabled = True
            cmb_BalType.Enabled = True
            cmb_DataType.Enabled = True
            cmb_PeriodType.Enabled = True
        Else
            txt_DisplayName.ListView = Lst_Elements
            txt_LabelName.Enabled = True
            cmb_BalType.Enabled = True
            cmb_DataType.Enabled = True
            cmb_PeriodType.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The list is shown only while a ListView is attached, i.e. when New is not chosen.
    ''' SearchName's result is discarded, and any exception it throws is ignored.
    ''' </summary>
    Private Sub txt_DisplayName_GotFocus(ByVal e As Object, ByVal f As EventArgs) Handles txt_DisplayName.GotFocus
        If txt_DisplayName.ListView Is Nothing Then
            Lst_Elements.Visible = False
            Exit Sub
        End If
        Lst_Elements.Visible = True
        Try
            Dim found As Boolean = txt_DisplayName.SearchName(txt_DisplayName.Text)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enter copies the selected list item into the form. Sub-items 1 to 5 are in the order
    ''' SetElementList adds them: name, label, balance type, data type, period type.
    ''' </summary>
    Private Sub txt_DisplayName_KeyDown(ByVal e As Object, ByVal f As KeyEventArgs) Handles txt_DisplayName.KeyDown
        If Lst_Elements.Visible = True And Lst_Elements.SelectedItems.Count > 0 And f.KeyCode = Keys.Enter Then
            txt_DisplayName.Text = Lst_Elements.SelectedItems(0).SubItems(1).Text
            txt_LabelName.Text = Lst_Elements.SelectedItems(0).SubItems(2).Text
            cmb_BalType.Text = Lst_Elements.SelectedItems(0).SubItems(3).Text
            cmb_DataType.Text = Lst_Elements.SelectedItems(0).SubItems(4).Text
            cmb_PeriodType.Text = Lst_Elements.SelectedItems(0).SubItems(5).Text
            Console.WriteLine("Existing Element Selected")
        End If
    End Sub

    ''' <summary>
    ''' Appends the marker only once, because the Contains check stops it doubling on repeated focus
    ''' loss. For example, "Assets" becomes "Assets [Abstract]".
    ''' </summary>
    Private Sub txt_DisplayName_LostFocus(ByVal e As Object, ByVal f As EventArgs) Handles txt_DisplayName.LostFocus
        If Chk_Abs.Checked = True Then
            If Not txt_DisplayName.Text.Trim().Contains("[Abstract]") Then
                txt_DisplayName.Text = txt_DisplayName.Text & " [Abstract]"
            End If
        End If
        Lst_Elements.Visible = False
    End Sub

    ''' <summary>
    ''' Fills Lst_Elements with one item per distinct EntMSC_Id from CFILRF. The Company Information
    ''' tree filters on EntMSC_RoleName; any other tree filters on R_Name equal to the role box. The
    ''' sub-item order here is what txt_DisplayName_KeyDown relies on.
    ''' </summary>
    Private Sub SetElementList()
        Dim tbl As Hashtable = New Hashtable
        ''Load Predefined Elements of the Selected Statement
        If trv.Text = "Company Information" Then
            Dim DRs As DataRow() = ds.Tables("CFILRF").Select("EntMSC_RoleName='Company Information'")
            For ict As Integer = 0 To DRs.Length - 1
                Dim dr As DataRow = DRs(ict)
                ' The Hashtable only records ids already added, so duplicate rows for the same id
                ' produce a single list item.
                If tbl.Item(dr("EntMSC_Id")) Is Nothing Then
                    tbl.Add(dr("EntMSC_Id"), "")
                    Dim v As ListViewItem = New ListViewItem(CStr(dr("EntMSC_Id")))
                    Dim DispName As ListViewItem.ListViewSubItem
                    Dim lblName As ListViewItem.ListViewSubItem
                    Dim BalType As ListViewItem.ListViewSubItem
                    Dim DatType As ListViewItem.ListViewSubItem
                    Dim PeriodType As ListViewItem.ListViewSubItem
                    DispName = v.SubItems.Add(CStr(dr("EntMSC_Name")))
                    lblName = v.SubItems.Add(CStr(dr("EntMSC_SNLabel")))
                    BalType = v.SubItems.Add(CStr(dr("EntMSC_BS")))
                    DatType = v.SubItems.Add(CStr(dr("EntMSC_DT")))
                    PeriodType = v.SubItems.Add(CStr(dr("EntMSC_PerT")))
                    Dim lvItem As ListViewItem = Lst_Elements.Items.Add(v)
                End If
            Next
        Else
            ' Single quotes are doubled for the DataTable.Select expression, e.g. role O'Neil
            ' becomes R_Name='O''Neil'.
            Dim DRs As DataRow() = ds.Tables("CFILRF").Select("R_Name='" & txt_RoleName.Text.Replace("'", "''") & "'")
            For ict As Integer = 0 To DRs.Length - 1
                Dim dr As DataRow = DRs(ict)
                If tbl.Item(dr("EntMSC_Id")) Is Nothing Then
                    tbl.Add(dr("EntMSC_Id"), "")
                    Dim v As ListViewItem = New ListViewItem(CStr(dr("EntMSC_Id")))
                    Dim DispName As ListViewItem.ListViewSubItem
                    Dim lblName As ListViewItem.ListViewSubItem
                    Dim BalType As ListViewItem.ListViewSubItem
                    Dim DatType As ListViewItem.ListViewSubItem
                    Dim PeriodType As ListViewItem.ListViewSubItem
                    DispName = v.SubItems.Add(CStr(dr("EntMSC_Name")))
                    lblName = v.SubItems.Add(CStr(dr("EntMSC_SNLabel")))
                    BalType = v.SubItems.Add(CStr(dr("EntMSC_BS")))
                    DatType = v.SubItems.Add(CStr(dr("EntMSC_DT")))
                    PeriodType = v.SubItems.Add(CStr(dr("EntMSC_PerT")))
                    Dim lvItem As ListViewItem = Lst_Elements.Items.Add(v)
                End If
            Next
        End If
        ' ListView sorting compares the first column's text, which is the id as a string, so "10"
        ' sorts before "9".
        Lst_Elements.Sorting = Windows.Forms.SortOrder.Ascending
        Lst_Elements.Sort()
    End Sub

    ''' <summary>
    ''' Walks from the node up to the root, prepending a backslash to each text, so the path runs
    ''' leaf-first. For root R &gt; A &gt; B, BuildTreePath(B) returns "\B\A\R". For a root node the
    ''' loop does not run and the result is "\R".
    ''' </summary>
    Private Function BuildTreePath(ByVal tm As TreeNode) As String
        Dim strPath As String = ""
        Dim Nde As TreeNode = tm
        Do While Not Nde.Parent Is Nothing
            strPath = strPath & "\" & Nde.Text
            Nde = Nde.Parent
            If Nde.Parent Is Nothing Then
                Exit Do
            End If
        Loop
        strPath = strPath & "\" & Nde.Text
        Return strPath
    End Function

    ''' <summary>
    ''' Weight written to EntMSC_Weight: Add gives 1, Subtract gives -1, and anything else,
    ''' including Zero, gives 0.
    ''' </summary>
    Private Function getWeightValue() As Integer
        If RadBtn_Add.Checked = True Then
            Return 1
        ElseIf RadBtn_Sub.Checked = True Then
            Return -1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returned as the text "1" or "0" because the insert statements place it inside quotes.
    ''' </summary>
    Private Function GetAbstract() As String
        If Chk_Abs.Checked = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    Private Sub SaveElement()
        Dim dt As DataTable
        Dim Nde As TreeNode
        Dim AbsNode As TreeNode
        Dim LineNode As TreeNode
        Dim PresNode As TreeNode
        Dim PresLineNode As TreeNode
        ' Table mode inserts three rows into CFILRF and then two into CFIPRF. After each insert it
        ' reads Max(EntMSC_Id) as the new row's id and mirrors the row as a tree node. The order
        ' matters because each later row's path is built with BuildTreePath from the node created
        ' just before it.
        If AddElment = False Then
            MyConn = New OleDbConnection(AppSettings.ConnectionString & AppSettings.SourcePath)
            MyCmd = New OleDbCommand("", MyConn)
            ' EntMSC_SNOrd is the current child count of trv's first root, so the new node takes
            ' the next position at the end. IIf always yields "N" here because this branch runs
            ' only when AddElment is False.
            MyCmd.CommandText = "Insert Into CFILRF(EntMSC_Name,Entity_Name,EntMSC_SNLabel,EntMSC_DT,EntMSC_BS,EntMSC_PerT,EntMSC_RoleName,EntMSC_SNOrd,EntMSC_Custom,EntMSC_Weight,EntMSC_Abstract,BalanceGroup) Values('" _
                                     & SessionState.ToText(txt_DisplayName.Text) & "','" & SessionState.ToText(txt_ParentName.Text) & "','" & SessionState.ToText(txt_LabelName.Text) & "','" & SessionState.ToText(cmb_DataType.Text) & "','" _
                                     & SessionState.ToText(cmb_BalType.Text) & "','" & SessionState.ToText(cmb_PeriodType.Text) & "','" & SessionState.ToText(txt_RoleName.Text) & "'," & trv.Nodes(0).Nodes.Count & ",'" _
                                     & IIf(AddElment, "Y", "N") & "'," & getWeightValue() & ",'" & GetAbstract() & "'," & GroupId.ToString & ")"
            ' The connection is opened before Try, and Finally closes it even if an insert throws.
            ' Nodes already added to the trees stay in place after such a failure.
            MyConn.Open()
            Try
            MyCmd.ExecuteNonQuery()
            MyAdp = New OleDbDataAdapter("Select Max(EntMSC_Id) From CFILRF", MyConn)
            dt = New DataTable
            MyAdp.Fill(dt)
            Nde = trv.Nodes(0).Nodes.Add(txt_DisplayName.Text)
            Nde.Tag = New ArrayList
            Nde.Tag.Add(dt.Rows(0)(0))
            Nde.Tag.Add(txt_LabelName.Text)
            Nde.Tag.Add(0)
            Nde.Tag.Add(txt_RoleName.Text)
            Nde.Tag.Add("")
            Nde.Tag.Add("")
            Nde.Tag.Add("")

            ' Second row: the abstract child of the table node. Its path is the abstract name
            ' followed by Nde's path. For example, selected "Cash" with Nde "Table Cash" under
            ' root "Balance" gives "Cash [Abstract]\Table Cash\Balance".
            MyCmd.CommandText = "Insert Into CFILRF(EntMSC_Name,Entity_Name,EntMSC_SNLabel,EntMSC_DT,EntMSC_BS,EntMSC_RoleName,EntMSC_PerT,EntMSC_Path,EntMSC_Abstract) Values('" & SessionState.ToText(trv.SelectedNode.Text & " [Abstract]") & "','" & SessionState.ToText(txt_LabelName.Text) & "','" _
                                     & SessionState.ToText(trv.SelectedNode.Tag(1) & "Abstract") & "','Text Block','none','" & SessionState.ToText(txt_LabelName.Text) & "','duration','" _
                                     & SessionState.ToText(trv.SelectedNode.Text & " [Abstract]" & BuildTreePath(Nde)) & "','1')"
            MyCmd.ExecuteNonQuery()
            MyAdp = New OleDbDataAdapter("Select Max(EntMSC_Id) From CFILRF", MyConn)
            dt = New DataTable
            MyAdp.Fill(dt)
            AbsNode = Nde.Nodes.Add(trv.SelectedNode.Text & " [Abstract]")
            AbsNode.Tag = New ArrayList
            AbsNode.Tag.Add(dt.Rows(0)(0))
            AbsNode.Tag.Add(trv.SelectedNode.Tag(1) & "Abstract")
            AbsNode.Tag.Add(0)
            AbsNode.Tag.Add(txt_LabelName.Text)
            AbsNode.Tag.Add("Text Block")
            AbsNode.Tag.Add("none")
            AbsNode.Tag.Add("duration")

            ' Third row: a line item under the abstract node that copies the selected node's label
            ' (Tag 1), data type (Tag 4) and balance type (Tag 5). The period is fixed to
            ' 'instant' and the abstract flag follows the checkbox.
            MyCmd.CommandText = "Insert Into CFILRF(EntMSC_Name,Entity_Name,EntMSC_SNLabel,EntMSC_DT,EntMSC_BS,EntMSC_RoleName,EntMSC_PerT,EntMSC_Path,EntMSC_Abstract) Values('" & SessionState.ToText(trv.SelectedNode.Text) & "','" & SessionState.ToText(trv.SelectedNode.Tag(1) & "Abstract") & "','" & SessionState.ToText(trv.SelectedNode.Tag(1)) & "','" _
                                     & SessionState.ToText(trv.SelectedNode.Tag(4)) & "','" & SessionState.ToText(trv.SelectedNode.Tag(5)) & "','" & SessionState.ToText(txt_LabelName.Text) & "','instant','" _
                                     & SessionState.ToText(trv.SelectedNode.Text & BuildTreePath(AbsNode)) & "','" & GetAbstract() & "')"
            MyCmd.ExecuteNonQuery()
            MyAdp = New OleDbDataAdapter("Select Max(EntMSC_Id) From CFILRF", MyConn)
            dt = New DataTable
            MyAdp.Fill(dt)
            LineNode = AbsNode.Nodes.Add(trv.SelectedNode.Text)
            LineNode.Tag = New ArrayList
            LineNode.Tag.Add(dt.Rows(0)(0))
            LineNode.Tag.Add(trv.SelectedNode.Tag(1))
            LineNode.Tag.Add(0)
            LineNode.Tag.Add(txt_LabelName.Text)
            LineNode.Tag.Add("String")
            LineNode.Tag.Add(trv.SelectedNode.Tag(5))
            LineNode.Tag.Add(trv.SelectedNode.Tag(6))

            ' Presentation copy in CFIPRF, placed under trv2's first root and ordered by its child
            ' count. It has only the table node and the line node, with no abstract level between
            ' them.
            MyCmd.CommandText = "Insert Into CFIPRF(EntMSC_Name,Entity_Name,EntMSC_SNLabel,EntMSC_DT,EntMSC_BS,EntMSC_PerT,EntMSC_RoleName,EntMSC_SNOrd,EntMSC_Custom,EntMSC_Weight) Values('" & SessionState.ToText(txt_DisplayName.Text) & "','" & SessionState.ToText(txt_ParentName.Text) & "','" & SessionState.ToText(txt_LabelName.Text) & "','" & SessionState.ToText(cmb_DataType.Text) & "','" _
                                     & SessionState.ToText(cmb_BalType.Text) & "','" & SessionState.ToText(cmb_PeriodType.Text) & "','" & SessionState.ToText(txt_RoleName.Text) & "'," & trv2.Nodes(0).Nodes.Count & ",'','0')"
            MyCmd.ExecuteNonQuery()
            MyAdp = New OleDbDataAdapter("Select Max(EntMSC_Id) From CFIPRF", MyConn)
            dt = New DataTable
            MyAdp.Fill(dt)
            PresNode = trv2.Nodes(0).Nodes.Add(txt_DisplayName.Text)
            PresNode.Tag = New ArrayList
            PresNode.Tag.Add(dt.Rows(0)(0))
            PresNode.Tag.Add(txt_LabelName.Text)
            PresNode.Tag.Add(0)
            PresNode.Tag.Add(txt_RoleName.Text)
            PresNode.Tag.Add("")
            PresNode.Tag.Add("")
            PresNode.Tag.Add("")

            MyCmd.CommandText = "Insert Into CFIPRF(EntMSC_Name,Entity_Name,EntMSC_SNLabel,EntMSC_DT,EntMSC_BS,EntMSC_RoleName,EntMSC_PerT,EntMSC_Path,EntMSC_Abstract) Values('" & SessionState.ToText(trv.SelectedNode.Text) & "','" & SessionState.ToText(txt_LabelName.Text) & "','" & SessionState.ToText(trv.SelectedNode.Tag(1)) & "','" _
                                     & SessionState.ToText(trv.SelectedNode.Tag(4)) & "','" & SessionState.ToText(trv.SelectedNode.Tag(5)) & "','" & SessionState.ToText(txt_LabelName.Text) & "','instant','" _
                                     & SessionState.ToText(trv.SelectedNode.Text & BuildTreePath(PresNode)) & "','" & GetAbstract() & "')"
            MyCmd.ExecuteNonQuery()
            MyAdp = New OleDbDataAdapter("Select Max(EntMSC_Id) From CFIPRF", MyConn)
            dt = New DataTable
            MyAdp.Fill(dt)
            PresLineNode = PresNode.Nodes.Add(trv.SelectedNode.Text)
            PresLineNode.Tag = New ArrayList
            PresLineNode.Tag.Add(dt.Rows(0)(0))
            PresLineNode.Tag.Add(trv.SelectedNode.Tag(1))
            PresLineNode.Tag.Add(0)
            PresLineNode.Tag.Add(txt_LabelName.Text)
            PresLineNode.Tag.Add("String")
            PresLineNode.Tag.Add(trv.SelectedNode.Tag(5))
            PresLineNode.Tag.Add(trv.SelectedNode.Tag(6))
            Finally
                MyConn.Close()
            End Try
            ' Reached only if every insert succeeded; an exception leaves the method after
            ' Finally, so the form stays open.
            Me.Close()
        Else
            ''Check If Saving in Company Information or Custom Element
            Dim ElmntTp As String
            Dim dtResult As DataTable = Nothing
            Try
                ElmntTp = ""
                ' Both branches pick CFILRF, so the target table does not depend on the tree.
                If trv.Text = "Company Information" Then
                    ElmntTp = "CFILRF"
                Else
                    ElmntTp = "CFILRF"
                End If

                ' The remote connection is initialised before ExecuteNonQueryNew. MyCmd has no
                ' connection and only holds the SQL text.
                remoteInterface.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, 0)
                MyCmd = New OleDbCommand("")
                ' The new row is ordered after the selected node's existing children and marked
                ' custom "Y". Its path is the display name followed by the selected node's path.
                MyCmd.CommandText = "Insert Into " & ElmntTp & "(EntMSC_Name,Entity_Name,EntMSC_SNLabel,EntMSC_DT,EntMSC_BS,EntMSC_PerT,EntMSC_RoleName,EntMSC_SNOrd,EntMSC_Custom,EntMSC_Weight,EntMSC_Path,EntMSC_Abstract,BalanceGroup) Values('" _
                                         & SessionState.ToText(txt_DisplayName.Text) & "','" & SessionState.ToText(txt_ParentName.Text) & "','" & SessionState.ToText(txt_LabelName.Text) & "','" & SessionState.ToText(cmb_DataType.Text) & "','" _
                                         & SessionState.ToText(cmb_BalType.Text) & "','" & SessionState.ToText(cmb_PeriodType.Text) & "','" & SessionState.ToText(txt_RoleName.Text) & "'," & trv.SelectedNode.Nodes.Count & ",'" _
                                         & IIf(AddElment, "Y", "N") & "'," & getWeightValue() & ",'" & SessionState.ToText(txt_DisplayName.Text & BuildTreePath(trv.SelectedNode)) & "','" & GetAbstract() & "'," & GroupId.ToString & ")"
                Dim Result As Integer = CInt(remoteInterface.ExecuteNonQueryNew(AppSettings.Connection, MyCmd.CommandText, AppSettings.ConnectionStatus, Nothing))
                ' The status message is shown only when no rows were reported and the status text
                ' is non-empty.
                If Not (Result > 0 Or AppSettings.ConnectionStatus = "") Then
                    Dim MsgRslt As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
                MyAdp = New OleDbDataAdapter("Select * From " & ElmntTp, MyConn)
                remoteInterface.GetDataTable(AppSettings.Connection, "Select Max(EntMSC_Id) From " & ElmntTp, AppSettings.ConnectionStatus, dtResult, "Table")
                ' The tree node is added only when the insert reported rows, but the form closes
                ' either way.
                If Result > 0 Then
                    Dim NewNode As TreeNode = trv.SelectedNode.Nodes.Add(txt_DisplayName.Text)
                    NewNode.Tag = New ArrayList
                    NewNode.Tag.Add(dtResult.Rows(0)(0))
                    NewNode.Tag.Add(txt_LabelName.Text)
                    ' The tree's weight slot holds 1 when Add is checked and the literal 456506
                    ' otherwise. This differs from the 1, -1 or 0 that getWeightValue sends to the
                    ' database.
                    NewNode.Tag.Add(IIf(RadBtn_Add.Checked = True, 1, 456506))
                    NewNode.Tag.Add(txt_RoleName.Text)
                    NewNode.Tag.Add(cmb_DataType.Text)
                    NewNode.Tag.Add(cmb_BalType.Text)
                    NewNode.Tag.Add(cmb_PeriodType.Text)
                End If
                Me.Close()

            Catch ex As Exception
                ' Any failure in this branch is shown as its message, and the form stays open.
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' SaveElement runs only when validation passes. Blank fields fail silently, without a message.
    ''' </summary>
    Private Sub Btn_Save_Click(ByVal e As Object, ByVal f As EventArgs) Handles btn_Save.Click
        If SaveButtonClick() Then
            SaveElement()
        End If
    End Sub

    ''' <summary>
    ''' Requires non-blank display, label and parent names. Only when New is chosen does it also
    ''' reject a name or label already present in the dataset's CFILRF table.
    ''' </summary>
    Private Function SaveButtonClick() As Boolean
        Dim ElmntTp As String = ""
        If trv.Text = "Company Information" Then
            ElmntTp = "CFILRF"
        Else
            ElmntTp = "CFILRF"
        End If
        If Trim(txt_DisplayName.Text) = "" Then
            Return False
        End If
        If Trim(txt_LabelName.Text) = "" Then
            Return False
        End If
        If Trim(txt_ParentName.Text) = "" Then
            Return False
        End If

        If RadBtn_New.Checked = True Then
            ' Or evaluates both Select calls, and a match on either the name or the label blocks
            ' the save. Quotes are doubled as in SetElementList.
            If ds.Tables(ElmntTp).Select("EntMSC_Name='" & Trim(txt_DisplayName.Text).Replace("'", "''") & "'").Length > 0 Or ds.Tables(ElmntTp).Select("EntMSC_SNLabel='" & Trim(txt_LabelName.Text).Replace("'", "''") & "'").Length > 0 Then
                Dim MyRslt As DialogResult = MessageBox.Show("ElmtExsts")
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' With New chosen, each focus regenerates the label from the display name and overwrites any
    ''' manual edit. After SessionState.Clean, the Replace chain removes spaces and - ( &amp; / ) .
    ''' ', e.g. "Cash &amp; Equivalents (Net)" becomes "CashEquivalentsNet".
    ''' </summary>
    Private Sub txt_LabelName_GotFocus(ByVal e As Object, ByVal f As EventArgs) Handles txt_LabelName.GotFocus
        If RadBtn_New.Checked = True Then
            If Trim(SessionState.Clean(txt_DisplayName.Text)) <> "" Then
                txt_LabelName.Text = Trim(SessionState.Clean(txt_DisplayName.Text)).Replace(" ", "").Replace("-", "").Replace("(", "").Replace("&", "").Replace("/", "").Replace(")", "").Replace(".", "").Replace("'", "")
            End If
        End If
    End Sub

    Private Sub btn_Close_Click(ByVal e As Object, ByVal f As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checking Abstract clears and disables the type combos and forces Zero, so getWeightValue
    ''' returns 0. Unchecking re-enables them and selects Add, giving weight 1. Setting
    ''' Chk_Abs.Checked in SendOption also raises this handler when the value changes.
    ''' </summary>
    Private Sub Chk_Abs_CheckedChanged(ByVal e As Object, ByVal f As EventArgs) Handles Chk_Abs.CheckedChanged
        If Chk_Abs.Checked = True Then
            cmb_DataType.SelectedIndex = -1
            cmb_BalType.SelectedIndex = -1
            cmb_PeriodType.SelectedIndex = -1
            cmb_DataType.Enabled = False
            cmb_BalType.Enabled = False
            cmb_PeriodType.Enabled = False
            Radbtn_Zero.Checked = True
            RadBtn_Add.Enabled = False
            Radbtn_Zero.Enabled = False
            RadBtn_Sub.Enabled = False
        Else
            cmb_DataType.SelectedIndex = -1
            cmb_BalType.SelectedIndex = -1
            cmb_PeriodType.SelectedIndex = -1
            cmb_DataType.Enabled = True
            cmb_BalType.Enabled = True
            cmb_PeriodType.Enabled = True
            RadBtn_Add.Checked = True
            RadBtn_Add.Enabled = True
            Radbtn_Zero.Enabled = True
            RadBtn_Sub.Enabled = True
        End If
    End Sub
End Class
