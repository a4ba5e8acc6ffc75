' Lets the user choose, for each dimension listed in AppSettings.ColumnMap, one member from that
' dimension's hierarchy, and stores the choices in AppSettings.RowMap. SendOptionDimensions fills
' tgv_Dimension with one row per dimension. Clicking a row collects the members already chosen on
' the other rows into MemDataBinding. It then loads the clicked dimension's member tree into
' tgv_Taxonomy, where each node shows the Original and Current column labels found by a path built
' from those choices. Editing a member cell copies it back to the dimension row, F2 writes a path
' to the database and reloads the Columns table, and Save checks the rows before building RowMap.
Imports App

Public Class Frm_Members


    ''' <summary>
    ''' Holds the Members, Dimension_Member_Rel and Columns tables that every loader reads, so
    ''' SendOptionDimensions or SendOptionMembers must set it first.
    ''' </summary>
    Dim ds As DataSet
    Dim DimensionName As String = ""
    Dim DIMIndex As Integer = 0
    ''' <summary>
    ''' LoadData and LoadChilds declare locals with this same name that hide it, so nothing in this
    ''' form adds to this field and it stays empty.
    ''' </summary>
    Dim MemberTree As New ArrayList
    ''' <summary>
    ''' Line item passed to SendOptionDimensions. It is put in front of every Column_Path looked up
    ''' in LoadChild1 and of the msh value written in EditLabels.
    ''' </summary>
    Dim lblSide As String = ""
    Dim LabelID As String = ""
    Dim rsc As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Full member names (Cells(1).Tag) chosen on the dimension rows other than the clicked one. It
    ''' is rebuilt on each click and is Nothing until the first click.
    ''' </summary>
    Dim MemDataBinding As ArrayList
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    'Send The Member Column
    Public Sub SendOptionMembers(ByVal ds As DataSet, ByVal dimName As String, ByVal DimIndx As Integer)
        Me.ds = ds
        DimensionName = dimName
        DIMIndex = DimIndx
        ' LoadData clears tgv_Taxonomy first, so each call replaces the previous dimension's
        ' members.
        LoadData()
        tgv_Taxonomy.Refresh()
    End Sub
    Public Sub SendOptionDimensions(ByVal ds As DataSet, ByVal LineItem As String)
        lblSide = LineItem
        Me.ds = ds

        LoadOnlyMeasureMents()
        tgv_Dimension.Refresh()

    End Sub
    Private Sub Temp(ByVal e As Object, ByVal f As System.EventArgs) Handles MyBase.Load
        If tgv_Taxonomy.Nodes.Count > 0 Then
            tgv_Taxonomy.Refresh()
        End If
    End Sub
    Private Function GetMemberPath(ByVal label As String) As String
        ' When Members has a msh_label for the name, that label is shown. Otherwise the text after
        ' the last backslash is used, e.g. "A\B\C" gives "C", and a name with no backslash is kept
        ' whole because LastIndexOf returns -1.
        Dim lblDtRow() As DataRow = ds.Tables("Members").Select("msh_name='" & label & "'")
        If lblDtRow.Length > 0 Then
            Return CStr(lblDtRow(0).Item("msh_label"))
        End If
        Return label.Substring(label.LastIndexOf("\") + 1)
    End Function
    Private Function GetMemberIDPath(ByVal label As String) As String
        Return label.Substring(label.LastIndexOf("\") + 1)
    End Function
    Private Sub LoadChild1(ByVal TreeNode As AdvancedDataGridView.TreeGridNode)
        ' Errors are swallowed, so a failed lookup leaves the label cells blank. This includes
        ' MemDataBinding still being Nothing before any dimension row is clicked.
        Try
            ' The node's member name is appended only for the length of the path build, so the
            ' path joins the other rows' choices with this candidate. Remove takes it out again
            ' afterwards.
            Dim ParentIndex As Integer = MemDataBinding.Add(TreeNode.Tag(1))
            Dim ParentPath As String = "<"
            '----------------------- Getting Parent-------------------------
            If MemDataBinding.Count = 1 Then
                For Each Path As String In MemDataBinding
                    ParentPath = ParentPath & "<" & Path & "/>"
                Next
            ElseIf MemDataBinding.Count = 2 Then
                For Each Path As String In MemDataBinding
                    ParentPath = ParentPath & "<" & Path & "/>" & "<" & Path & "/>"
                Next
            ElseIf MemDataBinding.Count = 3 Then
                For Each Path As String In MemDataBinding
                    ParentPath = ParentPath & "<" & Path & "/>" & "<" & Path & "/>" & "<" & Path & "/>"
                Next
            ElseIf MemDataBinding.Count = 4 Then
                For Each Path As String In MemDataBinding
                    ParentPath = ParentPath & "<" & Path & "/>" & "<" & Path & "/>" & "<" & Path & "/>" & "<" & Path & "/>"
                Next
            Else
                ' More than four entries have no path form, so the cells are left as they are.
                Dim result As DialogResult = MessageBox.Show("Please Contact Administration")
                MemDataBinding.Remove(TreeNode.Tag(1))
                Exit Sub
            End If
            MemDataBinding.Remove(TreeNode.Tag(1))

            ' Substring(1, …) drops the leading "<" the builder started with, leaving
            ' "<X/><X/><Y/><Y/>" after lblSide. The Original label fills column 1 and the Current
            ' label fills column 2; if several rows match, the last one wins.
            Dim lblDtRowCol1() As DataRow = ds.Tables("Columns").Select("Tax_Line_Item='" & AppSettings.Original & "' and Column_Path='" & lblSide & ParentPath.Substring(1, ParentPath.Length - 1) & "'")
            For Each Colrow As DataRow In lblDtRowCol1
                TreeNode.Cells(1).Value = CStr(Colrow.Item("Column_Label"))
            Next

            Dim lblDtRowCol As DataRow() = ds.Tables("Columns").Select("Tax_Line_Item='" & AppSettings.Current & "' and Column_Path='" & lblSide & ParentPath.Substring(1, ParentPath.Length - 1) & "'")
            For Each Colrow As DataRow In lblDtRowCol
                TreeNode.Cells(2).Value = CStr(Colrow.Item("Column_Label"))
            Next

        Catch ex As Exception
        End Try

    End Sub

    Private Sub LoadData()
        tgv_Taxonomy.Nodes.Clear()
        Dim MemberTree As New ArrayList
        ' Rows are deduplicated by msh_name, so a member listed more than once under the dimension
        ' yields one top-level node.
        Dim DimeRows() As DataRow = ds.Tables("Dimension_Member_Rel").Select("dim_name='" & DimensionName & "'")
        For Each Dimrows As DataRow In DimeRows

            If Not MemberTree.Contains(CStr(Dimrows("msh_name"))) Then
                Dim DimInd As Integer = MemberTree.Add(CStr(Dimrows("msh_name")))
                Dim Node As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add(GetMemberPath(CStr(Dimrows("msh_name"))))
                ' Tag layout the rest of the form relies on: 0 node kind "lbl", 1 full member
                ' name, 2 text after the last backslash, 3 dimension name, 4 LabelID.
                Node.Tag = New ArrayList
                Dim LbINd As Integer = CType(Node.Tag, ArrayList).Add("lbl")
                Dim msh_NumINd As Integer = CType(Node.Tag, ArrayList).Add(CStr(Dimrows("msh_name")))
                Dim MSH_Path As Integer = CType(Node.Tag, ArrayList).Add(GetMemberIDPath(CStr(Dimrows("msh_name"))))
                Dim DimNamInd As Integer = CType(Node.Tag, ArrayList).Add(DimensionName)
                Dim msh_Ind As Integer = CType(Node.Tag, ArrayList).Add(LabelID)
                LoadChild1(Node)
                ' CDbl before CInt lets a fractional or textual number convert. The result is the
                ' lowest lbl_hierarchy accepted for all descendants.
                LoadChilds(Node, CInt(CDbl(Dimrows("lbl_hierarchy"))))
                Dim rs As Boolean = Node.Expand()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Climbs from the given node. It records the node's member name and short name, moves up past
    ''' ancestors tagged "lbl" to the first one with another kind, then steps one level higher and
    ''' records that node. A missing parent or Tag ends the climb.
    ''' </summary>
    Private Sub LoadChild123(ByVal TreeNode As AdvancedDataGridView.TreeGridNode)
        Try
            Dim Lblarr As New ArrayList
            Dim LblID As New ArrayList
            '----------------------- Getting Parent-------------------------
            Dim Done As Boolean = False
            Do While Not Done
                Dim Lbl As Integer = Lblarr.Add(TreeNode.Tag(1))
                Dim LblIDInd As Integer = LblID.Add(GetMemberIDPath(CStr(TreeNode.Tag(1))))
                Do
                    If TreeNode.Parent Is Nothing Then
                        Done = True
                        Exit Do
                    End If
                    TreeNode = TreeNode.Parent
                    If TreeNode.Tag Is Nothing Then
                        Done = True
                        Exit Do
                    End If
                Loop While TreeNode.Tag(0) = "lbl"
                If Not Done Then
                    If TreeNode.Parent Is Nothing Then Exit Do
                    TreeNode = TreeNode.Parent
                End If
            Loop
            Dim Labelcolum As New Hashtable
            ' Pairs are added root-first by walking the lists backwards. A duplicate key makes
            ' Hashtable.Add throw, the inner Catch skips it, and the first entry is kept.
            For V As Integer = Lblarr.Count - 1 To 0 Step -1

                Try
                    Labelcolum.Add(Lblarr(V), LblID(V))
                Catch ex As Exception
                End Try
            Next
            AppSettings.RowMap = Labelcolum

        Catch ex As Exception
        End Try
    End Sub
    Private Sub LoadOnlyMeasureMents()

        Try
            ' ColumnMap is read by integer position here, while LoadDimMemChild enumerates its
            ' Keys.
            For rowIndex As Integer = 0 To AppSettings.ColumnMap.Count - 1

                Dim dimName As String = CStr(AppSettings.ColumnMap(rowIndex))
                Dim Node As AdvancedDataGridView.TreeGridNode = tgv_Dimension.Nodes.Add(Trim(GetMemberPath(dimName)))
                Node.Tag = New ArrayList
                Dim LbINd As Integer = CType(Node.Tag, ArrayList).Add("Element")
                Dim msh_NumINd As Integer = CType(Node.Tag, ArrayList).Add(Trim(dimName))

                Dim DimeRows() As DataRow = ds.Tables("Dimension_Member_Rel").Select("dim_name='" & dimName & "'")

                ' The first member of the dimension is preselected. "/Root" marks a dimension with
                ' no members, and Save rejects it.
                If DimeRows.Length > 0 Then
                    Node.Cells(1).Value = GetMemberPath(CStr(DimeRows(0)("msh_name")))
                    Node.Cells(1).Tag = CStr(DimeRows(0)("msh_name"))
                Else
                    Node.Cells(1).Value = "/Root"
                End If

            Next

        Catch ex As Exception
        End Try
    End Sub
    Private Sub LoadChilds(ByVal Node As AdvancedDataGridView.TreeGridNode, ByVal index As Integer)

        Dim MemberTree As New ArrayList
        ' Children are the rows whose dim_name equals this node's member name, so the relation
        ' table also links parents to children. index keeps the same lbl_hierarchy floor at every
        ' depth, and the recursion ends when no row names this member.
        Dim DimeRows() As DataRow = ds.Tables("Dimension_Member_Rel").Select("dim_name='" & Node.Tag(1) & "' and lbl_hierarchy>= " & index)
        For Each Dimrows As DataRow In DimeRows
            If Not MemberTree.Contains(CStr(Dimrows("msh_name"))) Then
                Dim DimInd As Integer = MemberTree.Add(CStr(Dimrows("msh_name")))
                Dim Nod As AdvancedDataGridView.TreeGridNode = Node.Nodes.Add(GetMemberPath(CStr(Dimrows("msh_name"))))
                Nod.Tag = New ArrayList
                Dim LbINd As Integer = CType(Nod.Tag, ArrayList).Add("lbl")
                Dim msh_Num As Integer = CType(Nod.Tag, ArrayList).Add(CStr(Dimrows("msh_name")))
                Dim typINd As Integer = CType(Nod.Tag, ArrayList).Add(GetMemberIDPath(CStr(Dimrows("msh_name"))))
                Dim msh_Ty As Integer = CType(Nod.Tag, ArrayList).Add(DimensionName)
                Dim msh_Ind As Integer = CType(Nod.Tag, ArrayList).Add(LabelID)
                LoadChild1(Nod)
                LoadChilds(Nod, index)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Adds an "Element" child for each ColumnMap key not in the MemberTree field, labelled with
    ''' the text after the last backslash.
    ''' </summary>
    Private Sub LoadDimMemChild(ByVal Node As AdvancedDataGridView.TreeGridNode)
        Try
            For Each key As Object In AppSettings.ColumnMap.Keys

                If Not MemberTree.Contains(CStr(key)) Then
                    Dim Nod As AdvancedDataGridView.TreeGridNode = Node.Nodes.Add(Trim(GetMemberIDPath(CStr(key))))
                    Nod.Tag = New ArrayList
                    Dim lblInd As Integer = CType(Nod.Tag, ArrayList).Add("Element")
                    Dim MemInd As Integer = CType(Nod.Tag, ArrayList).Add(CStr(key))

                End If

            Next
        Catch ex As Exception
        End Try

    End Sub

    Private Sub tgv_Dimension_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles tgv_Dimension.CellClick
        Try

            ' The clicked row is left out, so its own current member does not take part in the
            ' path used to label its candidates.
            MemDataBinding = New ArrayList
            For Each Drow As DataGridViewRow In tgv_Dimension.Rows
                ' Rows are skipped when Cells(1) is blank, equals "/Root", or contains
                ' "dimension", compared in lower case.
                If (Drow.Index = e.RowIndex) = False And LCase(Trim(CStr(Drow.Cells(1).Value))) <> "" And LCase(Trim(CStr(Drow.Cells(1).Value))) <> LCase("/Root") And LCase(Trim(CStr(Drow.Cells(1).Value))).Contains("dimension") = False Then
                    Dim ind As Integer = MemDataBinding.Add(Drow.Cells(1).Tag)
                End If
            Next

            ' Tag(1) of the clicked dimension node is the dim_name searched in LoadData. The index
            ' passed is -1 because the MemberTree field is empty, and it is only stored in
            ' DIMIndex.
            SendOptionMembers(ds, CStr(tgv_Dimension.CurrentNode.Tag(1)), MemberTree.Count - 1)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tgv_Taxonomy_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles tgv_Taxonomy.CellValueChanged
        Try
            ' An edit in column 1 sets NoteText to Current; an edit in any other column sets it to
            ' Original.
            If e.ColumnIndex = 1 Then
                AppSettings.NoteText = AppSettings.Current
            Else
                AppSettings.NoteText = AppSettings.Original
            End If

            ' Copies the member's label and full name into the selected dimension row, which Save
            ' and later clicks read. When either grid has no current node, the Catch ignores it.
            tgv_Dimension.CurrentNode.Cells(1).Value = tgv_Taxonomy.CurrentNode.Cells(0).Value
            tgv_Dimension.CurrentNode.Cells(1).Tag = tgv_Taxonomy.CurrentNode.Tag(1)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        ' Rebuilt on each save, with the full member name (Cells(1).Tag) as key and the displayed
        ' label as value. A repeated Tag makes Hashtable.Add throw.
        AppSettings.RowMap = New Hashtable
        For Each drow As DataGridViewRow In tgv_Dimension.Rows
            ' Rows whose value contains "dimension" are neither added nor rejected.
            If LCase(Trim(CStr(drow.Cells(1).Value))) <> "" And LCase(Trim(CStr(drow.Cells(1).Value))) <> LCase("/Root") And LCase(Trim(CStr(drow.Cells(1).Value))).Contains("dimension") = False Then
                AppSettings.RowMap.Add(drow.Cells(1).Tag, drow.Cells(1).Value)
            ElseIf LCase(Trim(CStr(drow.Cells(1).Value))) = LCase("/Root") Or LCase(Trim(CStr(drow.Cells(1).Value))) = "" Then
                Dim result As DialogResult = MessageBox.Show("Please select a proper dimension")
                drow.Selected = True
                Dim intval As Boolean = tgv_Dimension.Focus()
                Exit Sub
            End If
        Next

        Me.Close()
    End Sub

    Private Sub btn_Close_Click(sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ' Nothing here lets readers of RowMap tell a closed form from a save, which leaves a
        ' Hashtable that may be empty.
        AppSettings.RowMap = Nothing
        Me.Close()
    End Sub
    Private Sub EditLabels()
        ' Builds the member path the same way as LoadChild1, from MemDataBinding plus the current
        ' taxonomy node's member name.
        Dim ParentIndex As Integer = MemDataBinding.Add(tgv_Taxonomy.CurrentNode.Tag(1))
        Dim Member As String = "<"
        If MemDataBinding.Count = 1 Then
            For Each Path As String In MemDataBinding
                Member = Member & "<" & Path & "/>"
            Next
        ElseIf MemDataBinding.Count = 2 Then
            For Each Path As String In MemDataBinding
                Member = Member & "<" & Path & "/>" & "<" & Path & "/>"
            Next
        ElseIf MemDataBinding.Count = 3 Then
            For Each Path As String In MemDataBinding
                Member = Member & "<" & Path & "/>" & "<" & Path & "/>" & "<" & Path & "/>"
            Next
        ElseIf MemDataBinding.Count = 4 Then
            For Each Path As String In MemDataBinding
                Member = Member & "<" & Path & "/>" & "<" & Path & "/>" & "<" & Path & "/>" & "<" & Path & "/>"
            Next
        Else
            Dim result As DialogResult = MessageBox.Show("Please Contact Administration")
            MemDataBinding.Remove(tgv_Taxonomy.CurrentNode.Tag(1))
            Exit Sub
        End If

        MemDataBinding.Remove(tgv_Taxonomy.CurrentNode.Tag(1))
        ' Single quotes in lblSide and the path are doubled before they go into the statement, and
        ' the leading "<" is dropped as in LoadChild1.
        Dim i As Integer = CInt(rsc.ExecuteNonQueryNew(AppSettings.Connection, "Update Tax_Dim_rel Set msh = '" & Replace(lblSide, "'", "''") & Replace(Member.Substring(1, Member.Length - 1), "'", "''"), AppSettings.ConnectionStatus, Nothing))
        ' An empty ConnectionStatus after the call counts as success. The label cells are then
        ' cleared and the Columns table is fetched again.
        If AppSettings.ConnectionStatus = "" Then
            tgv_Taxonomy.CurrentNode.Cells(1).Value = ""
            tgv_Taxonomy.CurrentNode.Cells(2).Value = ""
            DimsInsert()
        End If

    End Sub
    Private Sub DimsInsert()
        ' The old Columns table is removed before the new one is added, so the DataSet keeps a
        ' single table that LoadChild1 queries by name. AcceptChanges marks the rows as unchanged.
        Dim dt As DataTable = New DataTable
        rsc.GetDataTable(AppSettings.Connection, "Dimension Information", AppSettings.ConnectionStatus, dt, "Columns")
        ds.Tables.Remove("Columns")
        ds.Tables.Add(dt)
        ds.AcceptChanges()
    End Sub
    Private Sub tgv_Taxonomy_KeyDown(sender As Object, ByVal f As System.Windows.Forms.KeyEventArgs) Handles tgv_Taxonomy.KeyDown
        ' F2 writes the selected member's path through EditLabels.
        If f.KeyCode = Keys.F2 Then
            EditLabels()
        End If

    End Sub


End Class
