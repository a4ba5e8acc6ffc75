Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports App
Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes one tree node against the remote store and then reloads the shared TagData tables.
    ''' A node without children gets the leaf path. A node with children gets the subtree path,
    ''' whose commands cover the node and every descendant. In both paths any exception ends the
    ''' refresh silently, and the commands already run and the tables already reloaded stay as they
    ''' are.
    ''' </summary>
    Private Sub RefreshNode(ByVal node As AdvancedDataGridView.TreeGridNode)
        If Not node.HasChildren Then
            Try
                Dim conn As OleDbConnection = New OleDbConnection(AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517))
                Dim da As OleDbDataAdapter = New OleDbDataAdapter()
                Dim cmd As OleDbCommand = New OleDbCommand()
                Dim rid As Integer
                ' Only nodes that HasScheduleLink accepts get the extra command for the linked row
                ' and the restyling of that row's root node.
                If HasScheduleLink(node) Then
                    Dim tbl_PrevChild As DataTable = TagData.Tables(EnumLookup.GetInt(333676))
                    ' The linked id is read from a row of a TagData table, chosen by a filter
                    ' built from a value in the node's Tag. Val keeps only a leading number, so
                    ' "12abc" gives 12 and a blank gives 0. If the filter matches too few rows for
                    ' the index used, the exception skips the rest of the refresh.
                    Dim calId As Integer = CInt(Val(CStr(tbl_PrevChild.Select(ManifestDataHolder.GetString2(46450) & CStr(node.Tag(EnumLookup.GetInt(333688))))(EnumLookup.GetInt(333692))(ManifestDataHolder.GetString2(446139)))))
                    cmd.CommandText = ManifestDataHolder.GetString2(450992) & calId.ToString()
                    cmd.CommandType = CType(EnumLookup.GetInt(333696), CommandType)
                    ' The remote connection is re-initialised before every command and every data
                    ' load, using the same connection string built from the settings and the
                    ' company id.
                    _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(333700))
                    ' A message appears when the returned result differs from the expected value
                    ' or when the status text is not blank. Execution carries on either way, so a
                    ' failed command does not stop the later ones.
                    If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(333704) And Trim(AppSettings.ConnectionStatus) = "") Then
                        MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    ' GetNode is given no parent here, so the linked row's node is looked up or
                    ' placed at the root level before its font and style are changed.
                    Dim root As AdvancedDataGridView.TreeGridNode = GetNode(calId, Nothing)
                    root.Cells(EnumLookup.GetInt(333720)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(333724), CType(EnumLookup.GetInt(333728), FontStyle))
                    ChildNodeAdder.AddNode(root.Cells(EnumLookup.GetInt(333732)).Style, ForeColorProvider.GetColor())
                End If
                ' Three commands follow, each built from a fixed text and one value from the
                ' node's Tag. They run in this order, and each reports any failure on its own.
                cmd.CommandText = ManifestDataHolder.GetString2(451124) & CStr(node.Tag(EnumLookup.GetInt(333744)))
                cmd.CommandType = CType(EnumLookup.GetInt(333748), CommandType)
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(333752))
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(333756) And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                cmd.CommandText = ManifestDataHolder.GetString2(45985) & CStr(node.Tag(EnumLookup.GetInt(333780)))
                cmd.CommandType = CType(EnumLookup.GetInt(333784), CommandType)
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(333788))
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(333792) And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                cmd.CommandText = ManifestDataHolder.GetString2(46176) & CStr(node.Tag(EnumLookup.GetInt(333816)))
                cmd.CommandType = CType(EnumLookup.GetInt(333820), CommandType)
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(333824))
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(333828) And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                ' The three tables are emptied before they are refilled, so the reload starts from
                ' empty tables. The leaf path fills the second and third tables with different
                ' query texts from the subtree path.
                TagData.Tables(ManifestDataHolder.GetString2(44861)).Rows.Clear()
                TagData.Tables(ManifestDataHolder.GetString2(45037)).Rows.Clear()
                TagData.Tables(ManifestDataHolder.GetString2(45131)).Rows.Clear()

                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(333844))
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(44800), AppSettings.ConnectionStatus, TagData, ManifestDataHolder.GetString2(44861))
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(333848))
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(295774), AppSettings.ConnectionStatus, TagData, ManifestDataHolder.GetString2(45037))
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(333852))
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(295827), AppSettings.ConnectionStatus, TagData, ManifestDataHolder.GetString2(45131))

                conn.Close()
                ' A blank or non-numeric Tag value gives 0 through Val.
                rid = CInt(Val(node.Tag(EnumLookup.GetInt(333864))))
                ' When the id equals the looked-up sentinel value, no amounts are written for the
                ' node.
                If rid <> EnumLookup.GetInt(333868) Then
                    WriteNodeAmounts(rid, Nothing)
                End If
            Catch ex As Exception
            End Try
        Else
            Try
                ' The filter starts with a prefix and the node's own id. BuildTree then appends
                ' each descendant's id, and the closing text is added afterwards. For node 5 with
                ' child 7 and grandchild 9, the filter reads prefix, 5, separator, 7, separator,
                ' 9, suffix.
                Dim calFilter As String = ManifestDataHolder.GetString2(80682) & CStr(node.Tag(EnumLookup.GetInt(333880)))
                ' BuildTree also rebuilds the child nodes under this node, so the tree rows
                ' already exist before the commands below run.
                BuildTree(CInt(Val(node.Tag(EnumLookup.GetInt(333892)))), calFilter, node)
                calFilter = calFilter & ManifestDataHolder.GetString2(43345)
                Dim OleDbCmd As OleDbCommand = New OleDbCommand("", Connection)
                Dim hp As Integer

                If HasScheduleLink(node) Then
                    Dim tbl_PrevChild As DataTable = TagData.Tables(EnumLookup.GetInt(333896))
                    Dim prevCalId As Integer = CInt(Val(CStr(tbl_PrevChild.Select(ManifestDataHolder.GetString2(46450) & CStr(node.Tag(EnumLookup.GetInt(333908))))(EnumLookup.GetInt(333912))(ManifestDataHolder.GetString2(446139)))))
                    OleDbCmd.CommandText = ManifestDataHolder.GetString2(450992) & prevCalId.ToString()
                    OleDbCmd.CommandType = CType(EnumLookup.GetInt(333916), CommandType)
                    _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(333920))
                    If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, OleDbCmd.CommandText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(333924) And Trim(AppSettings.ConnectionStatus) = "") Then
                        MessageBox.Show(AppSettings.ConnectionStatus)
                    End If

                    ' The node's cell is filled from ReadNoteKey before the next command is built,
                    ' because that command reads the same cell back as part of its text.
                    node.Cells(EnumLookup.GetInt(333940)).Value = ReadNoteKey(CInt(Val(node.Tag(EnumLookup.GetInt(333952)))))
                    OleDbCmd.CommandText = ManifestDataHolder.GetString2(451205) & CStr(node.Cells(EnumLookup.GetInt(333956)).Value) & ManifestDataHolder.GetString2(447724) & Val(node.Tag(EnumLookup.GetInt(333968))).ToString()
                    OleDbCmd.CommandType = CType(EnumLookup.GetInt(333972), CommandType)
                    _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(333976))
                    If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, OleDbCmd.CommandText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(333980) And Trim(AppSettings.ConnectionStatus) = "") Then
                        MessageBox.Show(AppSettings.ConnectionStatus)
                    End If

                    ' The linked root node has its cell cleared, and then both that root and this
                    ' node are restyled with the same font and colour.
                    Dim root As AdvancedDataGridView.TreeGridNode = GetNode(prevCalId, Nothing)
                    root.Cells(EnumLookup.GetInt(333996)).Value = ""
                    root.Cells(EnumLookup.GetInt(334000)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(334004), CType(EnumLookup.GetInt(334008), FontStyle))
                    ChildNodeAdder.AddNode(root.Cells(EnumLookup.GetInt(334012)).Style, ForeColorProvider.GetColor())
                    node.Cells(EnumLookup.GetInt(334016)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(334020), CType(EnumLookup.GetInt(334024), FontStyle))
                    ChildNodeAdder.AddNode(node.Cells(EnumLookup.GetInt(334028)).Style, ForeColorProvider.GetColor())
                End If
                ' These three commands use the finished filter, so each applies to the whole
                ' subtree rather than to the single node.
                OleDbCmd.CommandText = ManifestDataHolder.GetString2(451290) & calFilter
                OleDbCmd.CommandType = CType(EnumLookup.GetInt(334032), CommandType)
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(334036))
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, OleDbCmd.CommandText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(334040) And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                OleDbCmd.CommandText = ManifestDataHolder.GetString2(451424) & calFilter
                OleDbCmd.CommandType = CType(EnumLookup.GetInt(334056), CommandType)
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(334060))
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, OleDbCmd.CommandText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(334064) And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                OleDbCmd.CommandText = ManifestDataHolder.GetString2(451507) & calFilter
                OleDbCmd.CommandType = CType(EnumLookup.GetInt(334080), CommandType)
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(334084))
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, OleDbCmd.CommandText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(334088) And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                TagData.Tables(ManifestDataHolder.GetString2(44861)).Rows.Clear()
                TagData.Tables(ManifestDataHolder.GetString2(45037)).Rows.Clear()
                TagData.Tables(ManifestDataHolder.GetString2(45131)).Rows.Clear()
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(334104))
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(44800), AppSettings.ConnectionStatus, TagData, ManifestDataHolder.GetString2(44861))
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(334108))
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(44984), AppSettings.ConnectionStatus, TagData, ManifestDataHolder.GetString2(45037))
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.Password, EnumLookup.GetInt(334112))
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(45062), AppSettings.ConnectionStatus, TagData, ManifestDataHolder.GetString2(45131))
                Dim ownerNode As AdvancedDataGridView.TreeGridNode = GetNode(CInt(Val(node.Tag(EnumLookup.GetInt(334124)))), Nothing)
                ' The amount write-back works as in the leaf path: a Tag value equal to the
                ' sentinel skips WriteNodeAmounts.
                hp = CInt(Val(node.Tag(EnumLookup.GetInt(334136))))
                If hp <> EnumLookup.GetInt(334140) Then
                    WriteNodeAmounts(hp, Nothing)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Walks the child rows recursively, depth first, from parentId. For each child it adds the
    ''' child's id to idList, creates or finds its tree node under parentNode, clears three cells
    ''' and replays the notes stored in the node's Tag. The recursion on a branch ends when no row
    ''' in the table names the current id as its parent.
    ''' </summary>
    Private Sub BuildTree(ByVal parentId As Integer, ByRef idList As String, Optional parentNode As AdvancedDataGridView.TreeGridNode = Nothing)

        ' Children are visited in the order in which Select returns the matching rows.
        For Each h As DataRow In TagData.Tables(EnumLookup.GetInt(334144)).Select(ManifestDataHolder.GetString2(46501) & parentId.ToString())
            ' idList is passed ByRef, so every level of the recursion appends to the same string,
            ' in pre-order, with a separator before each id.
            idList = idList & ManifestDataHolder.GetString2(4555) & h(ManifestDataHolder.GetString2(96981))
            ' The id goes through Val and CInt, so a non-numeric value gives 0 and is passed to
            ' GetNode as id 0.
            Dim childNode As AdvancedDataGridView.TreeGridNode = GetNode(CInt(Val(h(ManifestDataHolder.GetString2(96981)))), parentNode)
            childNode.Cells(EnumLookup.GetInt(334152)).Value = ""
            childNode.Cells(EnumLookup.GetInt(334156)).Value = ""
            childNode.Cells(EnumLookup.GetInt(334160)).Value = ""
            ' Each row's note text is passed to WriteNoteRow. A null value makes CStr throw, and
            ' only that row is skipped.
            For Each q As DataRow In CType(childNode.Tag(EnumLookup.GetInt(334172)), DataTable).Rows
                Try
                    Dim r As String = CStr(q(ManifestDataHolder.GetString2(297277)))
                    WriteNoteRow(r)
                Catch ex As Exception
                End Try
            Next
            ' The second note table in the Tag is replayed the same way, after the first one.
            For Each q As DataRow In CType(childNode.Tag(EnumLookup.GetInt(334184)), DataTable).Rows
                Try
                    Dim r As String = CStr(q(ManifestDataHolder.GetString2(297277)))
                    WriteNoteRow(r)
                Catch ex As Exception
                End Try
            Next
            ' Passing childNode as the parent makes the grandchildren attach under this child
            ' rather than under the original node.
            BuildTree(CInt(Val(h(ManifestDataHolder.GetString2(96981)))), idList, childNode)
        Next
    End Sub
    ''' <summary>
    ''' The event handler reprocesses the notes for the calendar tree's current node, with an empty
    ''' text as the second argument.
    ''' </summary>
    Private Sub ReloadTree(ByVal sender As Object, ByVal e As System.EventArgs)
        ProcessNodeNotes(CalendarTree.CurrentNode, "")
    End Sub
End Class
