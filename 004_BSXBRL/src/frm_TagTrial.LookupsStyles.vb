' Partial form class that reads filter values from the "SpringFiling" table of MainDataSet, finds
' rows in the taxonomy and tally tree grids, sets row fonts, and writes pending tag and value
' edits to the database. The lookup functions run DataTable.Select and return the FilterValue of
' the first matching row, or fall back to an empty string or zero when nothing matches or Select
' throws. The node finders read a semicolon-separated index path stored under a cell code and walk
' it from its last entry to its first, starting at the grid's root nodes. Each finder then checks
' the found node against the request before returning it. SaveTagChanges opens the connection,
' sends the rows buffered in AuxTable, _tallyTable and _tallyTable2, clears those tables, commits,
' and finally calls RecalculateBalances.
Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both arguments go into the Select expression as quoted literals. An argument containing a
    ''' single quote therefore makes Select throw, and the Catch turns that into an empty string.
    ''' There is no declared return type, so the result is an Object.
    ''' </summary>
    Private Function LookupTaxonomyValue(ByVal elementID As String, ByVal filter As String)
        Try
            Dim springFilerdRows() As DataRow = MainDataSet.Tables("SpringFiling").Select("SpringFilterValue='" & elementID & "' AND FilterName ='" & filter & "'")
            If (springFilerdRows.Length > 0) Then
                Return springFilerdRows(0).Item("FilterValue")
            Else
                ' An empty string, not zero, means no match here; LookupValue and
                ' LookupSingleValue return 0 instead.
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as LookupTaxonomyValue and has the same empty-string fallback for no
    ''' match or an exception.
    ''' </summary>
    Private Function LookupDetailValue(ByVal elementID As String, ByVal filter As String)
        Try
            Dim springFilerdRows() As DataRow = MainDataSet.Tables("SpringFiling").Select("SpringFilterValue='" & elementID & "' AND FilterName ='" & filter & "'")
            If (springFilerdRows.Length > 0) Then
                Return springFilerdRows(0).Item("FilterValue")
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Filters on FilterValue itself, with lid as an unquoted numeric literal. A match therefore
    ''' returns a FilterValue equal to lid: for lid 42 the result is the first row's FilterValue 42,
    ''' and with no such row it is "".
    ''' </summary>
    Private Function ReadCellValue(ByVal lid As Integer)
        Try
            Dim springFilerdRows() As DataRow = MainDataSet.Tables("SpringFiling").Select("FilterValue=" & lid)
            If (springFilerdRows.Length > 0) Then
                Return springFilerdRows(0).Item("FilterValue")
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Picks one of three queries. A non-empty element replaces elementID in the match, and
    ''' elementID is then ignored. Otherwise a non-empty filterid adds a FilterID condition; for
    ''' example ("A","B",,"7") selects SpringFilterValue='A' AND FilterName='B' AND FilterID='7'. No
    ''' match and any exception both give 0.
    ''' </summary>
    Private Function LookupValue(ByVal elementID As String, ByVal filter As String, Optional ByVal element As String = "", Optional ByVal filterid As String = "")
        Try
            If Not element = "" Then
                Dim springFilerdRows() As DataRow = MainDataSet.Tables("SpringFiling").Select("SpringFilterValue='" & ToStr(element) & "' AND FilterName ='" & ToStr(filter) & "'")
                If (springFilerdRows.Length > 0) Then
                    Return springFilerdRows(0).Item("FilterValue")
                Else
                    Return 0
                End If
            ElseIf Not filterid = "" Then
                Dim springFilerdRows() As DataRow = MainDataSet.Tables("SpringFiling").Select("SpringFilterValue='" & ToStr(elementID) & "' AND FilterName ='" & ToStr(filter) & "' AND FilterID='" & ToStr(filterid) & "'")
                If (springFilerdRows.Length > 0) Then
                    Return springFilerdRows(0).Item("FilterValue")
                Else
                    Return 0
                End If
            Else
                ' With neither optional argument given, the match uses elementID and filter only,
                ' and the first row's FilterValue is the result.
                Dim springFilerd() As DataRow = MainDataSet.Tables("SpringFiling").Select("SpringFilterValue='" & ToStr(elementID) & "' AND FilterName ='" & ToStr(filter) & "'")
                If (springFilerd.Length > 0) Then
                    If (springFilerd.Length > 0) Then
                        Dim springFilerdName() As DataRow = MainDataSet.Tables("SpringFiling").Select("SpringFilterValue='" & ToStr(elementID) & "' AND FilterName ='" & ToStr(filter) & "'")
                        If (springFilerdName.Length > 0) Then
                            Return springFilerdName(0).Item("FilterValue")
                        Else
                            Return springFilerd(0).Item("FilterValue")
                        End If
                    Else
                        Return springFilerd(0).Item("FilterValue")
                    End If
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same query as LookupTaxonomyValue, but the fallback is 0, so callers get a numeric default.
    ''' </summary>
    Private Function LookupSingleValue(ByVal elementID As String, ByVal filter As String)
        Try
            Dim springFilerdRows() As DataRow = MainDataSet.Tables("SpringFiling").Select("SpringFilterValue='" & elementID & "' AND FilterName ='" & filter & "'")
            If (springFilerdRows.Length > 0) Then
                Return springFilerdRows(0).Item("FilterValue")
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The cell code is trimmed before the _nodeIndexPaths lookup. A missing entry reaches npath as
    ''' Nothing and ends the search at once.
    ''' </summary>
    Private Function FindTaxonomyNode(ByVal level As Double, ByVal cell_code As String) As AdvancedDataGridView.TreeGridNode
        Dim npath As String = CStr(_nodeIndexPaths.Item(Trim(cell_code)))
        If npath Is Nothing Then
            Return Nothing
        End If
        ' Entries are stored leaf-first. For the path "2;0;" the split gives "2","0","". Walking
        ' backwards skips the empty entry, takes tgv_Taxonomy.Nodes(0) from the "0", then its
        ' child at index 2.
        Dim nname As String() = npath.Split(";")
        Dim pnode As AdvancedDataGridView.TreeGridNode = Nothing
        Try
        ' A non-numeric entry or an index outside a node collection throws inside this Try, and
        ' the Catch returns Nothing.
        For ik As Integer = nname.Length - 1 To 0 Step -1
            If Not CStr(Clean(nname(ik))) = "" Then
                If Not pnode Is Nothing Then
                    pnode = pnode.Nodes(CInt(CDbl(nname(ik))))
                Else
                    pnode = tgv_Taxonomy.Nodes(CInt(CDbl(nname(ik))))
                End If
            End If
        Next
        Catch ex As Exception
            Return Nothing
        End Try
        If pnode Is Nothing Then
            Return Nothing
        End If
        ' The node is returned only when its first cell, read as a number, equals level. A path
        ' that leads to a node of another level gives Nothing.
        If CDbl(pnode.GetValue(0)) = level Then
            Return pnode
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Same path walk as FindTaxonomyNode, except the key is used untrimmed and the node is checked
    ''' by comparing its third cell (index 2) with cell_code.
    ''' </summary>
    Private Function FindTaxonomyNodeByKey(ByVal cell_code As String) As AdvancedDataGridView.TreeGridNode
        Dim npath As String = CStr(_nodeIndexPaths.Item(cell_code))
        If npath Is Nothing Then
            Return Nothing
        End If
        Dim nname As String() = npath.Split(";")
        Dim pnode As AdvancedDataGridView.TreeGridNode = Nothing
        Try
            For ik As Integer = nname.Length - 1 To 0 Step -1
                If Not CStr(Clean(nname(ik))) = "" Then
                    If Not pnode Is Nothing Then
                        pnode = pnode.Nodes(CInt(CDbl(nname(ik))))
                    Else
                        pnode = tgv_Taxonomy.Nodes(CInt(CDbl(nname(ik))))
                    End If
                End If
            Next
        Catch ex As Exception
            Return Nothing
        End Try
        If pnode Is Nothing Then
            Return Nothing
        End If
        If pnode.GetValue(2) = cell_code Then
            Return pnode
        Else
            Return Nothing
        End If
    End Function

    Private Function FindTallyNode(ByVal cell_code As String) As AdvancedDataGridView.TreeGridNode
        ' ht_TallyNodePath is consulted first. ht_TallyNodePath_New is used only when the first
        ' table yields Nothing.
        Dim npath As String = CStr(ht_TallyNodePath.Item(cell_code))
        If npath Is Nothing Then
            npath = CStr(ht_TallyNodePath_New.Item(cell_code))
        End If
        If Not npath Is Nothing Then
            Dim nname As String() = npath.Split(";")
            Dim pnode As AdvancedDataGridView.TreeGridNode = Nothing
            ' Unlike the taxonomy finders this walk has no Try, so a bad entry or index throws to
            ' the caller.
            For ik As Integer = nname.Length - 1 To 0 Step -1
                If Not CStr(Clean(nname(ik))) = "" Then
                    If Not pnode Is Nothing Then
                        pnode = pnode.Nodes(CInt(CDbl(nname(ik))))
                    Else
                        pnode = tgv_Tally.Nodes(CInt(CDbl(nname(ik))))
                    End If
                End If
            Next
            ' The node is accepted only when its third cell holds the requested cell code.
            If pnode.Cells(2).Value = cell_code Then
                Return pnode
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Created once for the type and shared by every row styled with it. Headers are bold,
    ''' subtotals regular and totals underlined.
    ''' </summary>
    Private Shared ReadOnly _headerFont As New Font("Segoe UI", 10, FontStyle.Bold)
    Private Shared ReadOnly _subtotalFont As New Font("Segoe UI", 10, FontStyle.Regular)
    Private Shared ReadOnly _totalFont As New Font("Segoe UI", 10, FontStyle.Underline)

    ''' <summary>
    ''' Style failures are swallowed so a bad row never stops the caller. Each call assigns a shared 10
    ''' pt Segoe UI font.
    ''' </summary>
    Private Sub ApplyHeaderStyle(ByVal pnode As AdvancedDataGridView.TreeGridNode)
        Try
            pnode.DefaultCellStyle.Font = _headerFont
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ApplySubtotalStyle(ByVal pnode As AdvancedDataGridView.TreeGridNode)
        Try
            pnode.DefaultCellStyle.Font = _subtotalFont
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ApplyTotalStyle(ByVal pnode As AdvancedDataGridView.TreeGridNode)
        Try
            pnode.DefaultCellStyle.Font = _totalFont
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Prefixes fieldName to value, or to each comma-separated token of value in turn. A value with
    ''' no comma gets a closing single quote: ("5","id=") gives "id=5'".
    ''' </summary>
    Private Function JoinWithSeparator(ByVal value As String, ByVal fieldName As String) As String
        Dim strReturn As String
        If Not value.Contains(",") Then
            strReturn = fieldName & "" & value & "'"
        Else
            strReturn = ""
            Dim getToken() As String = value.Split(","c)
            Dim ii As Integer = 0
            For Each line As String In getToken
                If ii = 0 Then
                    strReturn = strReturn & fieldName & "" & line & ""
                Else
                    strReturn = strReturn & fieldName & "" & line & ""
                End If
                ii += 1
            Next
            ' Removes the last character of the joined text. If fieldName and every token are
            ' empty, the string is empty and Substring throws.
            strReturn = strReturn.Substring(0, strReturn.Length - 1)
        End If
        Return strReturn
    End Function

    ''' <summary>
    ''' A statement that reports failure shows ConnectionStatus in a message box and the loop
    ''' carries on. An exception instead aborts the rest of the method, skips the clearing and the
    ''' commit, and shows the exception message.
    ''' </summary>
    Private Sub SaveTagChanges()
        Dim cmd As OleDbCommand = Nothing

        Try
            cmd = GetSqlCommand()
            ' Opens Connection before any ExecuteNonQueryNew call, since every statement below
            ' runs on it.
            _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, SysDB, 3)
            If Not AuxTable.Rows.Count = 0 Then
                For Each rwr As DataRow In AuxTable.Rows
                    ' A non-empty l_id limits the update to one record. A non-empty tagref writes
                    ' tagRef; otherwise contextid is written into data_value. For example, l_id 12
                    ' with an empty tagref and contextid "c3" sets data_value to "c3" where l_id =
                    ' 12.
                    If Not CStr(Clean(rwr("l_id"))) = "" Then
                        If Not CStr(Clean(rwr("tagref"))) = "" Then
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("tagref", ToStr(rwr("tagref")))
                            cmd.Parameters.AddWithValue("l_id", rwr("l_id"))
                            cmd.CommandText = "Update tbl_ElementValue_ SET  tagRef=@tagref WHERE   l_id =@l_id"
                            ' A statement counts as successful only when it returns RET_SUCCESS
                            ' and ConnectionStatus stays empty.
                            If Not (_remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, getParameter(cmd)) = RET_SUCCESS And ConnectionStatus = "") Then
                                Dim mdl_Save As DialogResult = MessageBox.Show(ConnectionStatus)
                            End If
                        Else
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("data_value", ToStr(rwr("contextid")))
                            cmd.Parameters.AddWithValue("l_id", rwr("l_id"))
                            cmd.CommandText = "Update tbl_ElementValue_ SET   data_value=@data_value WHERE   l_id =@l_id"
                            If Not (_remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, getParameter(cmd)) = RET_SUCCESS And ConnectionStatus = "") Then
                                Dim mdl_Save As DialogResult = MessageBox.Show(ConnectionStatus)
                            End If
                        End If
                    Else
                        ' Without an l_id these statements have no WHERE clause, so they apply to
                        ' every record in tbl_ElementValue_.
                        If Not CStr(Clean(rwr("tagref"))) = "" Then
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("tagref", ToStr(rwr("tagref")))
                            cmd.CommandText = "Update tbl_ElementValue_ SET  tagRef=@tagref"
                            If Not (_remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, getParameter(cmd)) = RET_SUCCESS And ConnectionStatus = "") Then
                                Dim mdl_Save As DialogResult = MessageBox.Show(ConnectionStatus)
                            End If
                        Else
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("data_value", ToStr(rwr("contextid")))
                            cmd.CommandText = "Update tbl_ElementValue_ SET   data_value=@data_value"
                            If Not (_remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, getParameter(cmd)) = RET_SUCCESS And ConnectionStatus = "") Then
                                Dim mdl_Save As DialogResult = MessageBox.Show(ConnectionStatus)
                            End If
                        End If
                    End If
                Next
            End If
            If Not _tallyTable.Rows.Count = 0 Then
                cmd.Parameters.Clear()
                ' The parameters are created once and only their values change for each row.
                Dim itemTagRef As OleDbParameter = cmd.Parameters.Add("cell_position", OleDbType.Char)

                Dim contextid As OleDbParameter = cmd.Parameters.AddWithValue("unitmeasure", OleDbType.Char)
                Dim unitid As OleDbParameter = cmd.Parameters.Add("cell_format", OleDbType.Char)
                Dim tagref_id As OleDbParameter = cmd.Parameters.Add("cell_value", OleDbType.Char)
                Dim l_id As OleDbParameter = cmd.Parameters.Add("cell_header", OleDbType.Char)
                Dim lastmodifiedtime As OleDbParameter = cmd.Parameters.Add("lastmodifiedtime", OleDbType.Char)

                For Each rwr As DataRow In _tallyTable.Rows
                    ' The statement uses @cell_position and @cell_header, so tagref becomes the
                    ' new contextid and lid selects the record. CDbl throws on a non-numeric lid
                    ' or l_id, which ends the whole save.
                    cmd.Parameters("cell_position").Value = rwr("tagref")
                    cmd.Parameters("unitmeasure").Value = rwr("contextid")
                    cmd.Parameters("cell_format").Value = rwr("l_id")
                    cmd.Parameters("cell_value").Value = rwr("data_value")
                    cmd.Parameters("cell_header").Value = CDbl(rwr("lid"))
                    cmd.Parameters("lastmodifiedtime").Value = CDbl(rwr("l_id"))
                    cmd.CommandText = "Update <tbl_UniqueCntxt> SET contextid=@cell_position " _
                                & "WHERE l_id=@cell_header"
                    ' This pass checks only the return code, not ConnectionStatus.
                    If Not _remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, getParameter(cmd)) = RET_SUCCESS Then
                        Dim mdl_Save As DialogResult = MessageBox.Show(ConnectionStatus)
                    End If
                Next
            End If
            If Not _tallyTable2.Rows.Count = 0 Then
                For Each rwr As DataRow In _tallyTable2.Rows
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("tagref", ToStr(rwr("tagref")))
                    cmd.Parameters.AddWithValue("data_value", ToStr(rwr("l_id")))
                    ' Each _tallyTable2 row becomes a new record, with its l_id stored as
                    ' data_value.
                    cmd.CommandText = "Insert Into tbl_ElementValue_ (tagRef,data_value) VALUES(@tagref,@data_value)"
                    If Not (_remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, getParameter(cmd)) = RET_SUCCESS And ConnectionStatus = "") Then
                        Dim mdl_Save As DialogResult = MessageBox.Show(ConnectionStatus)
                    End If
                Next
            End If

            ' The buffers are cleared only after all three passes finish without throwing, so an
            ' exception leaves every pending row in place.
            AuxTable.Rows.Clear()
            _tallyTable.Rows.Clear()
            _tallyTable2.Rows.Clear()
            Dim dotConn As OleDbConnection = Nothing
            closeWithCommit(dotConn)

            ' Runs last, and only when the commit was reached without an exception.
            RecalculateBalances()
        Catch ex As Exception
            Dim mdl_Save As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
