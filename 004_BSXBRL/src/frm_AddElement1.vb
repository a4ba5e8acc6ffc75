' Collects the details of a new taxonomy entry, writes it as a row into the Elements or Dimensions
' table of an OLE DB database, and mirrors each row as a TreeView node whose Tag is a seven-item
' ArrayList. SendOption must run first: it stores the DataSet and the mode, and in add mode it
' fills the suggestion list from that DataSet. While the user types a display name, the list
' filters, and Enter copies an existing row's fields into the form. Save runs IsValid and then
' Load_To_DataTable. In add mode that method inserts one row under the selected node; otherwise it
' inserts a chain of five rows across both trees. Option Compare Text makes the = and <> string
' tests here, such as the "LeftTree" name check, ignore case.
Option Compare Text

Imports App

Public Class frm_AddElement1
    ''' <summary>
    ''' DataSet handed in by SendOption, read for the suggestion list and the duplicate checks.
    ''' </summary>
    Dim dt As DataSet
    ''' <summary>
    ''' True in add mode; Load_To_DataTable picks its branch from this, and add-mode inserts store
    ''' it as IsExist.
    ''' </summary>
    Dim RMode As Boolean
    Dim Conn As OleDbConnection
    Dim CMD As OleDbCommand
    Dim Adp As OleDbDataAdapter
    ''' <summary>
    ''' Tree whose SelectedNode is the insertion point; when its Name is "LeftTree", rows go to
    ''' Elements, otherwise to Dimensions.
    ''' </summary>
    Dim mapTree As TreeView
    ''' <summary>
    ''' Second tree that receives the Dimensions nodes in the non-add branch of Load_To_DataTable.
    ''' </summary>
    Dim labelTree As TreeView
    ''' <summary>
    ''' Sets StartPosition to CenterParent, which only takes effect if this runs before the form is
    ''' shown. In add mode mapTree must already have a selected node.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal prntName As String, ByVal RleName As String, ByVal addElmnt As Boolean)
        dt = ds
        RMode = addElmnt
        txt_ParentName.Text = prntName
        txt_ParentName.Enabled = 0
        txt_RoleName.Text = RleName
        txt_RoleName.Enabled = 0
        ' Not add mode: lock the abstract, element-source and balance choices so only the name
        ' fields can be edited.
        If addElmnt = 0 Then
            Chk_Abs.Checked = False
            Chk_Abs.Enabled = 0
            RadBtn_New.Checked = 0
            RadBtn_New.Enabled = 0
            RadBtn_Exist.Enabled = 0
            cmb_BalType.Enabled = 0
            cmb_DataType.Enabled = 0
            cmb_PeriodType.Enabled = 0
            Radbtn_Zero.Checked = 0
            RadBtn_Add.Enabled = 0
            Radbtn_Zero.Enabled = 0
            RadBtn_Sub.Enabled = 0
        Else
            ' With more than one child, reads the last child's Tag. When Tag(0) contains
            ' "Balance", Tag(1) and Tag(2) become the default balance and period types. Contains
            ' is an ordinal, case-sensitive method, so Option Compare Text does not apply to it.
            If mapTree.SelectedNode.Nodes.Count > 1 Then
                If CStr(mapTree.SelectedNode.Nodes(mapTree.SelectedNode.Nodes.Count - 1).Tag(0)).Trim.Contains("Balance") Then
                    cmb_BalType.Text = CStr(mapTree.SelectedNode.Nodes(mapTree.SelectedNode.Nodes.Count - 1).Tag(1))
                    cmb_PeriodType.Text = CStr(mapTree.SelectedNode.Nodes(mapTree.SelectedNode.Nodes.Count - 1).Tag(2))
                Else
                    cmb_BalType.SelectedIndex = -1
                    cmb_PeriodType.SelectedIndex = -1
                End If
            Else
                cmb_BalType.SelectedIndex = -1
                cmb_PeriodType.SelectedIndex = -1
            End If

            cmb_DataType.SelectedIndex = -1

            ' Only add mode builds the suggestion list.
            LoadtFrom_Table()
        End If

        ' Runs in both modes, so the New/Existing choice and the abstract box stay disabled
        ' whatever branch ran above.
        RadBtn_Exist.Checked = 0
        RadBtn_New.Enabled = 0
        RadBtn_Exist.Enabled = 0
        Chk_Abs.Enabled = 0

        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Choosing a new element detaches the suggestion list from the name box and unlocks the fields
    ''' a new element needs; choosing an existing one reattaches Lst_Elements and locks them again.
    ''' </summary>
    Private Sub RadBtn_NewCheckedChanged(ByVal e As Object, ByVal f As EventArgs) Handles RadBtn_New.CheckedChanged
        If RadBtn_New.Checked Then
            txt_DisplayName.ListView = Nothing
            txt_LabelName.Enabled = 1
            cmb_BalType.Enabled = 1
            cmb_DataType.Enabled = 1
            cmb_PeriodType.Enabled = 1
        Else
            txt_DisplayName.ListView = Lst_Elements
            txt_LabelName.Enabled = 0
            cmb_BalType.Enabled = 0
            cmb_DataType.Enabled = 0
            cmb_PeriodType.Enabled = 0
        End If
    End Sub
    ''' <summary>
    ''' A name box with no attached list hides the suggestions. Otherwise each edit shows the list
    ''' and calls SearchName; its result and any exception are discarded.
    ''' </summary>
    Private Sub txt_DisplayName_TextChanged(ByVal e As Object, ByVal f As EventArgs) Handles txt_DisplayName.TextChanged
        If txt_DisplayName.ListView Is Nothing Then
            Lst_Elements.Visible = 0
            Return
        End If
        Lst_Elements.Visible = 1
        Try
            Dim bkk As Boolean = txt_DisplayName.SearchName(txt_DisplayName.Text)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enter (key code 13) on a visible list with a selection copies that row into the form. The
    ''' subitem indexes follow the column order set in LoadtFrom_Table: 2 Description, 3
    ''' BalanceType, 4 DataType, 5 PeriodType. Setting the name text raises TextChanged, which
    ''' searches again.
    ''' </summary>
    Private Sub txt_DisplayName_KeyDown(ByVal e As Object, ByVal f As System.Windows.Forms.KeyEventArgs) Handles txt_DisplayName.KeyDown
        If Lst_Elements.Visible And Lst_Elements.SelectedItems.Count > 0 And f.KeyCode = 13 Then
            txt_DisplayName.Text = Lst_Elements.SelectedItems.Item(0).Text
            txt_LabelName.Text = Lst_Elements.SelectedItems(0).SubItems.Item(2).Text
            cmb_BalType.Text = Lst_Elements.SelectedItems(0).SubItems.Item(3).Text
            cmb_DataType.Text = Lst_Elements.SelectedItems(0).SubItems.Item(4).Text
            cmb_PeriodType.Text = Lst_Elements.SelectedItems(0).SubItems.Item(5).Text
            MessageBox.Show("Value copy to Elemet Text Box")
        End If
    End Sub
    ''' <summary>
    ''' When the abstract box is checked, every loss of focus appends "Abstract" unless the name
    ''' contains "Min". Nothing checks for the suffix already being there, so "Assets" becomes
    ''' "AssetsAbstract", then "AssetsAbstractAbstract".
    ''' </summary>
    Private Sub txt_DisplayName_LostFocus(ByVal e As Object, ByVal f As EventArgs) Handles txt_DisplayName.LostFocus
        If Chk_Abs.Checked Then
            If Not txt_DisplayName.Text.Trim.Contains("Min") Then
                txt_DisplayName.Text = txt_DisplayName.Text & "Abstract"
            End If
        End If
        Lst_Elements.Visible = 0
    End Sub
    ''' <summary>
    ''' Fills Lst_Elements from the DataSet's Elements table, one item per distinct dispName, then
    ''' sorts the items by that text. CStr throws if any copied column holds DBNull.
    ''' </summary>
    Private Sub LoadtFrom_Table()
        ' Set of dispName values already added; only the first row for each name becomes an item.
        Dim Col As Hashtable = New Hashtable
        ' The left tree lists every element; the other tree lists only rows whose Element column
        ' equals the role name.
        If mapTree.Name = "LeftTree" Then
            Dim ExistDr As System.Data.DataRow() = dt.Tables("Elements").Select("")
            For Each dr In ExistDr
                If Not Col.Item(dr("dispName")) Is Nothing Then
                    Continue For
                End If

                Col.Add(dr("dispName"), "")
                Dim Lvl As ListViewItem = New ListViewItem(CStr(dr("dispName")))
                Dim Llbl As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("ElementId")))
                Dim LName As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("Description")))
                Dim LBTyp As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("BalanceType")))
                Dim LDTyp As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("DataType")))
                Dim LPType As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("PeriodType")))
                Dim lbl As ListViewItem = Lst_Elements.Items.Add(Lvl)
            Next
        Else

            ' Single quotes are doubled so a role name containing an apostrophe stays a valid
            ' DataTable.Select literal.
            Dim ExistDr As System.Data.DataRow() = dt.Tables("Elements").Select("Element = '" & txt_RoleName.Text.Replace("'", "''") & "'")
            For Each dr In ExistDr
                If Not Col.Item(dr("dispName")) Is Nothing Then
                    Continue For
                End If
                Col.Add(dr("dispName"), "")
                Dim Lvl As ListViewItem = New ListViewItem(CStr(dr("dispName")))
                Dim Llbl As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("ElementId")))
                Dim LName As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("Description")))
                Dim LBTyp As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("BalanceType")))
                Dim LDTyp As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("DataType")))
                Dim LPType As ListViewItem.ListViewSubItem = Lvl.SubItems.Add(CStr(dr("PeriodType")))
                Dim lbl As ListViewItem = Lst_Elements.Items.Add(Lvl)
            Next

        End If
        Lst_Elements.Sorting = Windows.Forms.SortOrder.Ascending
        Lst_Elements.Sort()
    End Sub
    ''' <summary>
    ''' Walks from the node up to the root, prefixing each text with a backslash, so the path runs
    ''' leaf first. For Cash under Assets under Root it returns "\Cash\Assets\Root". The result is
    ''' never empty and always starts with a backslash.
    ''' </summary>
    Private Function getFullNode(ByVal nd As TreeNode) As String
        Dim path As String = ""
        Dim tdoc As TreeNode = nd
        Do
            If tdoc.Parent Is Nothing Then
                path = path & "\" & tdoc.Text
                Exit Do
            Else
                path = path & "\" & tdoc.Text
                tdoc = tdoc.Parent
            End If
        Loop
        Return (path)
    End Function
    ''' <summary>
    ''' Maps the balance radio buttons to 1 for Add, -1 for Sub and 0 otherwise; this value is
    ''' stored in the BalanceIndicator column.
    ''' </summary>
    Private Function GetBalanceNumber() As Integer
        If RadBtn_Add.Checked Then
            Return 1
        ElseIf RadBtn_Sub.Checked Then
            Return -1
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Returns an empty string when the abstract box is checked and "Zero Balancing" when it is
    ''' not; this value fills the Abstract column.
    ''' </summary>
    Private Function getAbs() As String
        If Chk_Abs.Checked Then
            Return ""
        Else
            Return "Zero Balancing"
        End If

    End Function
    ''' <summary>
    ''' Writes the form's entry to the database and adds matching tree nodes. Node Tags hold, in
    ''' order: id, label, balance number, role, data type, balance type, period type.
    ''' </summary>
    Private Sub Load_To_DataTable()
        Dim tbl As DataTable
        Dim elementNode, labelNode, roleNode, dimElementNode, dimRoleNode As TreeNode
        ' Not add mode: uses the Conn field as set elsewhere and opens it once for all five
        ' inserts. Nothing here catches exceptions, so a failing insert skips the remaining steps.
        If RMode = 0 Then
            CMD = New OleDbCommand("", Conn)
            ' SubstitutionGroup receives the root's child count taken before the new node is
            ' added. With three children the value is 3, the index the new node then gets.
            CMD.CommandText = "insert into Elements(dispName,ParentName,LabelName,DataType,BalanceType,PeriodType,RoleName,SubstitutionGroup,IsExist,BalanceIndicator,Abstract) values('" _
                    & SessionState.ToStr(txt_DisplayName.Text) & "','" _
                    & SessionState.ToStr(txt_ParentName.Text) & "','" _
                    & SessionState.ToStr(txt_LabelName.Text) & "','" _
                    & SessionState.ToStr(cmb_DataType.Text) & "','" _
                    & SessionState.ToStr(cmb_BalType.Text) & "','" _
                    & SessionState.ToStr(cmb_PeriodType.Text) & "','" _
                    & SessionState.ToStr(txt_RoleName.Text) & "'," _
                    & mapTree.Nodes(0).Nodes.Count & "," _
                    & IIf(RMode, "True", "False") & "," _
                    & GetBalanceNumber() & ",'" _
                    & getAbs() & "')"
            Conn.Open()
            Dim count As Integer = CMD.ExecuteNonQuery()
            ' Each insert is followed by a full reload of the table, and the Tag id is the first
            ' column of that table's first row.
            Adp = New OleDbDataAdapter("select * from Elements", Conn)
            tbl = New DataTable
            count = Adp.Fill(tbl)
            elementNode = mapTree.Nodes(0).Nodes.Add(txt_DisplayName.Text)
            elementNode.Tag = New ArrayList
            elementNode.Tag.Add(tbl.Rows(0)(0))
            elementNode.Tag.Add(txt_LabelName.Text)
            elementNode.Tag.Add(0)
            elementNode.Tag.Add(txt_RoleName.Text)
            elementNode.Tag.Add("")
            elementNode.Tag.Add("")
            elementNode.Tag.Add("")

            ' Adds the "<selected>Abstract" row under the label name, with fixed monetaryItemType,
            ' none and duration values. Its Abstract column receives the name plus the backslash
            ' path of elementNode.
            CMD.CommandText = "insert into Elements(dispName,ParentName,LabelName,DataType,BalanceType,PeriodType,RoleName,SubstitutionGroup,IsExist,BalanceIndicator,Abstract) values('" _
                    & SessionState.ToStr(mapTree.SelectedNode.Text & "Abstract") & "','" _
                    & SessionState.ToStr(txt_LabelName.Text) & "','" _
                    & SessionState.ToStr(mapTree.SelectedNode.Tag(1) & "Table") _
                    & "','monetaryItemType','none','duration','" _
                    & SessionState.ToStr(txt_LabelName.Text) _
                    & "',0,False,0,'" _
                    & SessionState.ToStr(mapTree.SelectedNode.Text & "Abstract" & getFullNode(elementNode)) _
                    & "')"
            count = CMD.ExecuteNonQuery()
            Adp = New OleDbDataAdapter("select * from Elements", Conn)
            tbl = New DataTable
            count = Adp.Fill(tbl)
            ' Tag(6) here is "xbrli:item", while the database row stores "duration" as the period
            ' type.
            labelNode = elementNode.Nodes.Add(mapTree.SelectedNode.Text & "Abstract")
            labelNode.Tag = New ArrayList
            labelNode.Tag.Add(tbl.Rows(0)(0))
            labelNode.Tag.Add(mapTree.SelectedNode.Tag(1) & "Table")
            labelNode.Tag.Add(0)
            labelNode.Tag.Add(txt_LabelName.Text)
            labelNode.Tag.Add("monetaryItemType")
            labelNode.Tag.Add("none")
            labelNode.Tag.Add("xbrli:item")

            ' OLE DB binds "?" placeholders by position, not by name, so the AddWithValue calls
            ' must stay in the column order of the statement.
            CMD.CommandText = "insert into Elements(dispName,ParentName,LabelName,DataType,BalanceType,PeriodType,RoleName,SubstitutionGroup,IsExist,BalanceIndicator,ElementId,Abstract) values(?,?,?,'stringItemType',?,?,?,0,False,0,?,?)"
            CMD.Parameters.AddWithValue("@dispName", SessionState.ToStr(mapTree.SelectedNode.Text))
            CMD.Parameters.AddWithValue("@ParentName", SessionState.ToStr(mapTree.SelectedNode.Tag(1) & "Table"))
            CMD.Parameters.AddWithValue("@LabelName", SessionState.ToStr(mapTree.SelectedNode.Tag(4)))
            CMD.Parameters.AddWithValue("@BalanceType", SessionState.ToStr(mapTree.SelectedNode.Tag(5)))
            CMD.Parameters.AddWithValue("@PeriodType", SessionState.ToStr(mapTree.SelectedNode.Tag(6)))
            CMD.Parameters.AddWithValue("@RoleName", SessionState.ToStr(txt_LabelName.Text))
            CMD.Parameters.AddWithValue("@ElementId", SessionState.ToStr(mapTree.SelectedNode.Text & getFullNode(labelNode)))
            CMD.Parameters.AddWithValue("@Abstract", getAbs())
            count = CMD.ExecuteNonQuery()
            ' Clears the parameters so the later parameterized insert on this same command binds
            ' only its own eight values.
            CMD.Parameters.Clear()
            Adp = New OleDbDataAdapter("select * from Elements", Conn)
            tbl = New DataTable
            count = Adp.Fill(tbl)
            roleNode = labelNode.Nodes.Add(mapTree.SelectedNode.Text)
            roleNode.Tag = New ArrayList
            roleNode.Tag.Add(tbl.Rows(0)(0))
            roleNode.Tag.Add(mapTree.SelectedNode.Tag(1))
            roleNode.Tag.Add(0)
            roleNode.Tag.Add(txt_LabelName.Text)
            roleNode.Tag.Add("stringItemType")
            roleNode.Tag.Add(mapTree.SelectedNode.Tag(5))
            roleNode.Tag.Add(mapTree.SelectedNode.Tag(6))

            ' Mirrors the element into Dimensions, using the child count of labelTree's root as
            ' SubstitutionGroup and an empty Abstract value.
            CMD.CommandText = "insert into Dimensions(dispName,ParentName,LabelName,DataType,BalanceType,PeriodType,RoleName,SubstitutionGroup,IsExist,BalanceIndicator,Abstract) values('" _
                    & SessionState.ToStr(txt_DisplayName.Text) & "','" _
                    & SessionState.ToStr(txt_ParentName.Text) & "','" _
                    & SessionState.ToStr(txt_LabelName.Text) & "','" _
                    & SessionState.ToStr(cmb_DataType.Text) & "','" _
                    & SessionState.ToStr(cmb_BalType.Text) & "','" _
                    & SessionState.ToStr(cmb_PeriodType.Text) & "','" _
                    & SessionState.ToStr(txt_RoleName.Text) & "'," _
                    & labelTree.Nodes(0).Nodes.Count & ",False,0,'')"
            count = CMD.ExecuteNonQuery()
            Adp = New OleDbDataAdapter("select * from Dimensions", Conn)
            tbl = New DataTable
            count = Adp.Fill(tbl)
            dimElementNode = labelTree.Nodes(0).Nodes.Add(txt_DisplayName.Text)
            dimElementNode.Tag = New ArrayList
            dimElementNode.Tag.Add(tbl.Rows(0)(0))
            dimElementNode.Tag.Add(txt_LabelName.Text)
            dimElementNode.Tag.Add(0)
            dimElementNode.Tag.Add(txt_RoleName.Text)
            dimElementNode.Tag.Add("")
            dimElementNode.Tag.Add("")
            dimElementNode.Tag.Add("")

            ' The Parameters collection was emptied at the earlier Clear, so these eight values
            ' are the only ones bound.
            CMD.CommandText = "insert into Dimensions(dispName,ParentName,LabelName,DataType,BalanceType,PeriodType,RoleName,SubstitutionGroup,IsExist,BalanceIndicator,ElementId,Abstract) values(?,?,?,'stringItemType',?,?,?,0,False,0,?,?)"
            CMD.Parameters.AddWithValue("@dispName", SessionState.ToStr(mapTree.SelectedNode.Text))
            CMD.Parameters.AddWithValue("@ParentName", SessionState.ToStr(txt_LabelName.Text))
            CMD.Parameters.AddWithValue("@LabelName", SessionState.ToStr(mapTree.SelectedNode.Tag(4)))
            CMD.Parameters.AddWithValue("@BalanceType", SessionState.ToStr(mapTree.SelectedNode.Tag(5)))
            CMD.Parameters.AddWithValue("@PeriodType", SessionState.ToStr(mapTree.SelectedNode.Tag(6)))
            CMD.Parameters.AddWithValue("@RoleName", SessionState.ToStr(txt_LabelName.Text))
            CMD.Parameters.AddWithValue("@ElementId", SessionState.ToStr(mapTree.SelectedNode.Text & getFullNode(dimElementNode)))
            CMD.Parameters.AddWithValue("@Abstract", getAbs())
            count = CMD.ExecuteNonQuery()
            Adp = New OleDbDataAdapter("select * from Dimensions", Conn)
            tbl = New DataTable
            count = Adp.Fill(tbl)
            dimRoleNode = dimElementNode.Nodes.Add(mapTree.SelectedNode.Text)
            dimRoleNode.Tag = New ArrayList
            dimRoleNode.Tag.Add(tbl.Rows(0)(0))
            dimRoleNode.Tag.Add(mapTree.SelectedNode.Tag(1))
            dimRoleNode.Tag.Add(0)
            dimRoleNode.Tag.Add(txt_LabelName.Text)
            dimRoleNode.Tag.Add("stringItemType")
            dimRoleNode.Tag.Add(mapTree.SelectedNode.Tag(5))
            dimRoleNode.Tag.Add(mapTree.SelectedNode.Tag(6))
            ' The form closes only after all five inserts and node additions succeed.
            Conn.Close()
            Me.Close()
            Return
        End If

        ' Add-mode path: any exception is swallowed and the form stays open.
        Try
            Dim tableName As String = ""
            If mapTree.Name = "LeftTree" Then
                tableName = "Elements"
            Else
                tableName = "Dimensions"
            End If
            ' The connection string is the concatenation of the two AppSettings values.
            Conn = New OleDbConnection(AppSettings.ReportFileName & AppSettings.InputFile)
            CMD = New OleDbCommand("", Conn)
            ' ElementId is the display name followed by the selected node's leaf-first path. For
            ' Cash under selected Assets, whose parent is Root, it is "Cash\Assets\Root".
            CMD.CommandText = "insert into " & tableName & "(dispName,ParentName,LabelName,DataType,BalanceType,PeriodType,RoleName,SubstitutionGroup,IsExist,BalanceIndicator,ElementId,Abstract) values('" _
                    & SessionState.ToStr(txt_DisplayName.Text) & "','" _
                    & SessionState.ToStr(txt_ParentName.Text) & "','" _
                    & SessionState.ToStr(txt_LabelName.Text) & "','" _
                    & SessionState.ToStr(cmb_DataType.Text) & "','" _
                    & SessionState.ToStr(cmb_BalType.Text) & "','" _
                    & SessionState.ToStr(cmb_PeriodType.Text) & "','" _
                    & SessionState.ToStr(txt_RoleName.Text) & "'," _
                    & mapTree.SelectedNode.Nodes.Count & "," _
                    & IIf(RMode, "True", "False") & "," _
                    & GetBalanceNumber() & ", '" _
                    & SessionState.ToStr(txt_DisplayName.Text & getFullNode(mapTree.SelectedNode)) & "','" _
                    & getAbs() & "')"
            Conn.Open()
            Dim result As Integer = CMD.ExecuteNonQuery()
            ' The connection is closed before Fill, and a data adapter opens and closes a closed
            ' connection on its own.
            Conn.Close()
            Adp = New OleDbDataAdapter("select * from " & tableName, Conn)
            Dim newRows As DataTable = New DataTable
            Dim filled As Integer = Adp.Fill(newRows)
            ' A node is added only when the insert reports affected rows, but the form closes
            ' either way.
            If result > 0 Then
                Dim newNode As TreeNode = mapTree.SelectedNode.Nodes.Add(txt_DisplayName.Text)
                newNode.Tag = New ArrayList
                newNode.Tag.Add(newRows.Rows(0)(0))
                newNode.Tag.Add(txt_LabelName.Text)
                ' Tag(2) is 1 for Add and -1 for anything else, so a Zero choice stores 0 in
                ' BalanceIndicator but -1 in the Tag.
                newNode.Tag.Add(IIf(RadBtn_Add.Checked, 1, -1))
                newNode.Tag.Add(txt_RoleName.Text)
                newNode.Tag.Add(cmb_DataType.Text)
                newNode.Tag.Add(cmb_BalType.Text)
                newNode.Tag.Add(cmb_PeriodType.Text)
            End If
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Nothing is written unless IsValid passes.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal e As Object, ByVal f As EventArgs) Handles btn_Save.Click
        If IsValid() Then Load_To_DataTable()
    End Sub
    ''' <summary>
    ''' Display, label and parent names must not be blank. For a new element, matching bName or
    ''' LableEnglish values in the DataSet only trigger a message, and the function still returns
    ''' True.
    ''' </summary>
    Private Function IsValid() As Boolean
        Dim tableName As String = ""
        If mapTree.Name = "LeftTree" Then
            tableName = "Elements"
        Else
            tableName = "Dimensions"
        End If
        If Trim(txt_DisplayName.Text) = "" Then
            IsValid = 0
        ElseIf Trim(txt_LabelName.Text) = "" Then
            IsValid = 0
        ElseIf Trim(txt_ParentName.Text) = "" Then
            IsValid = 0
        ElseIf RadBtn_New.Checked Then
            ' Quotes are doubled so names with apostrophes form valid Select filters.
            If dt.Tables(tableName).Select("bName = '" & Trim(txt_DisplayName.Text).Replace("'", "''") & "'").Length > 0 Or dt.Tables(tableName).Select("LableEnglish = '" & Trim(txt_LabelName.Text).Replace("'", "''") & "'").Length > 0 Then

                Dim IconMessage As DialogResult = MessageBox.Show("""Do you want to add duplicate element ?""")
                IsValid = 1
            Else
                IsValid = 1
            End If
        Else
            IsValid = 1
        End If
    End Function
    ''' <summary>
    ''' With the new-element option checked, any edit to the label box replaces it with the cleaned
    ''' display name stripped of underscores, hyphens, apostrophes and the digits 0 to 4. The
    ''' Replace chain turns Cash_2019 into Cash9.
    ''' </summary>
    Private Sub txt_LabelName_TextChanged(ByVal e As Object, ByVal f As EventArgs) Handles txt_LabelName.TextChanged
        If RadBtn_New.Checked Then
            If Trim(SessionState.Clean(txt_DisplayName.Text)) <> "" Then txt_LabelName.Text = Trim(SessionState.Clean(txt_DisplayName.Text)).Replace("_", "").Replace("-", "").Replace("0", "").Replace("1", "").Replace("2", "").Replace("3", "").Replace("4", "").Replace("'", "")
        End If
    End Sub
    Private Sub btn_Close_Click(ByVal e As Object, ByVal f As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Both branches clear and lock the three type combos and lock the balance radios. Checking the
    ''' box forces Zero, so GetBalanceNumber returns 0; unchecking it forces Add, so it returns 1.
    ''' </summary>
    Private Sub chk_Abs_CheckedChanged(ByVal e As Object, ByVal f As EventArgs) Handles Chk_Abs.CheckedChanged
        If Chk_Abs.Checked Then
            cmb_DataType.SelectedIndex = -1
            cmb_BalType.SelectedIndex = -1
            cmb_PeriodType.SelectedIndex = -1
            cmb_DataType.Enabled = 0
            cmb_BalType.Enabled = 0
            cmb_PeriodType.Enabled = 0
            Radbtn_Zero.Checked = 1
            RadBtn_Add.Enabled = 0
            Radbtn_Zero.Enabled = 0
            RadBtn_Sub.Enabled = 0
        Else
            cmb_DataType.SelectedIndex = -1
            cmb_BalType.SelectedIndex = -1
            cmb_PeriodType.SelectedIndex = -1
            cmb_DataType.Enabled = 0
            cmb_BalType.Enabled = 0
            cmb_PeriodType.Enabled = 0
            RadBtn_Add.Checked = 1
            RadBtn_Add.Enabled = 0
            Radbtn_Zero.Enabled = 0
            RadBtn_Sub.Enabled = 0
        End If
    End Sub
End Class
