' Lets the user pick a node in the tgv_taxonomy tree, list the rows stored for that node's id in
' CalendarGrid, add more nodes to the grid, and save or delete them through _remoteServer.
' OnNodeSelected sets _selectedNode and _voucherId, and LoadRowsIntoGrid, ValidateSelection and
' SaveCalculations all read those fields, so they depend on it having run. SaveCalculations and
' DeleteCalendar write with ExecuteNonQueryNew and then call ReloadDataSet, so _voucherDataSet
' matches the store again. ApplyFilter and LoadRowsForId fill _lookupTable with a filtered copy of
' source rows for RebuildTaxonomyFromTable, while SelectNodeByPath and ExpandNodeRecursively move
' around the tree.
Imports App

Partial Public Class Frm_CustomCalNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides whether the current tree node may be added to CalendarGrid. It stops at the first
    ''' grid row whose key cell equals the node's key cell, then shows a message and returns the
    ''' lookup's rejection value. Both checks sit inside the row loop, so with an empty grid neither
    ''' runs and the initial value is returned. If no row matches, the result is whatever the final
    ''' iteration assigned.
    ''' </summary>
    Private Function ValidateSelection() As Boolean
        Dim isValid As Boolean = CBool(EnumLookup.GetInt(439032))
        For Each rw As DataGridViewRow In CalendarGrid.Rows

            If NodeAccessor.GetCells(tgv_taxonomy.CurrentNode)(EnumLookup.GetInt(439044)) = NodeAccessor.GetCells(rw)(EnumLookup.GetInt(439056)) Then
                Dim ans As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(536997), CType(EnumLookup.GetInt(439064), MsgBoxStyle))
                isValid = CBool(EnumLookup.GetInt(439068))
                Exit For
            End If
            ' This check does not depend on rw, but it can only run when the grid has at least one
            ' row. It compares against _selectedNode, the node chosen in OnNodeSelected.
            If NodeAccessor.GetCells(tgv_taxonomy.CurrentNode)(EnumLookup.GetInt(439080)) = NodeAccessor.GetCells(_selectedNode)(EnumLookup.GetInt(439092)) Then
                Dim ans As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(537050), CType(EnumLookup.GetInt(439100), MsgBoxStyle))
                isValid = CBool(EnumLookup.GetInt(439104))
                Exit For
            End If
            isValid = CBool(EnumLookup.GetInt(439108))
        Next
        Return isValid


    End Function
    ''' <summary>
    ''' Rebuilds CalendarGrid from the rows of the voucher table whose filter embeds _voucherId. The
    ''' grid is cleared first, so stale rows from an earlier node never remain. The Select runs
    ''' twice: once to test the count and once to fetch the rows.
    ''' </summary>
    Private Sub LoadRowsIntoGrid()
        CalendarGrid.Rows.Clear()
        If _voucherDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(12669) & SessionState.ToStr(_voucherId) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(439112) Then
            Dim rows As DataRow() = _voucherDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(12669) & SessionState.ToStr(_voucherId) & ManifestDataHolder.GetString2(12688))
            For Each dr As DataRow In rows
                Dim int_AddRow As Integer = CalendarGrid.Rows.Add()
                ' Rows.Add has just appended a row, so indexing back from Rows.Count takes that
                ' new row rather than using int_AddRow.
                Dim rw As DataGridViewRow = CalendarGrid.Rows(CalendarGrid.Rows.Count - EnumLookup.GetInt(439120))
                rw.Cells(EnumLookup.GetInt(439124)).Value = dr.Item(ManifestDataHolder.GetString2(128651))
                ' The stored value is compared with a lookup constant, and one of two boolean
                ' values is written to the flag cell. SaveCalculations later reads this cell to
                ' choose a parameter value.
                If dr.Item(ManifestDataHolder.GetString2(219702)) = EnumLookup.GetInt(439128) Then
                    rw.Cells(EnumLookup.GetInt(439136)).Value = CBool(EnumLookup.GetInt(439140))
                Else
                    rw.Cells(EnumLookup.GetInt(439144)).Value = CBool(EnumLookup.GetInt(439148))
                End If
                ' The tag gets a fresh style object, so rows never share one instance.
                NodeTagSetter.SetTag(rw, ListFactory.CreateStyle())
                Dim rowCells As Object = NodeAccessor.GetCells(rw)
                Dim memberName As String = ManifestDataHolder.GetString2(32923)
                Dim callArgs As Object() = New Object(EnumLookup.GetInt(439152) - 1) {}
                callArgs(EnumLookup.GetInt(439156)) = dr.Item(ManifestDataHolder.GetString2(440614))
                Dim copyBack As Boolean() = New Boolean(EnumLookup.GetInt(439160) - 1) {}
                copyBack(EnumLookup.GetInt(439164)) = CBool(EnumLookup.GetInt(439168))
                ' Calls the member named by memberName late-bound on the row's cells, passing one
                ' argument taken from the data row. Where copyBack reports that the argument was
                ' written back, the new value goes into the same DataRow column, keeping the two
                ' in step.
                Dim result As Object = MemberInvoker.CallMember(rowCells, Nothing, memberName, callArgs, Nothing, Nothing, copyBack, CBool(EnumLookup.GetInt(439172)))
                If copyBack(EnumLookup.GetInt(439176)) Then
                    dr.Item(ManifestDataHolder.GetString2(440614)) = callArgs(EnumLookup.GetInt(439180))
                End If

            Next
        End If
    End Sub
    ''' <summary>
    ''' Expands the whole subtree under the current node when the modifier key is held down together
    ''' with the configured key code. It does nothing when no node is current.
    ''' </summary>
    Private Sub OnTaxonomyKeyDown(sender As Object, e As KeyEventArgs) Handles tgv_taxonomy.KeyDown
        If ControlKeyChecker.IsModifierPressed(e) And CInt(e.KeyCode) = EnumLookup.GetInt(439188) Then
            If tgv_taxonomy.CurrentNode IsNot Nothing Then
                Me.ExpandNodeRecursively(tgv_taxonomy.CurrentNode)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Depth-first: each node is expanded before its children are visited, so the recursion depth
    ''' equals the subtree depth. The return value of Expand is not used.
    ''' </summary>
    Private Sub ExpandNodeRecursively(ByVal nd As AdvancedDataGridView.TreeGridNode)
        Dim bool_value As Boolean
        bool_value = nd.Expand()
        For Each snode As AdvancedDataGridView.TreeGridNode In nd.Nodes
            ExpandNodeRecursively(snode)
        Next
    End Sub
    ''' <summary>
    ''' Adds the current tree node to CalendarGrid once ValidateSelection passes. The new row gets
    ''' the node's display cell and a late-bound member call on the row's cells. Any value written
    ''' back lands in the node's cell, not the row's. Any exception is discarded without a message,
    ''' so a failure leaves at most a partly filled row.
    ''' </summary>
    Private Sub TaxonomyMouseDown(sender As Object, e As MouseEventArgs) Handles DefineCalculationToolStripMenuItem.MouseDown
        Try
            If ValidateSelection() Then
                Dim int_AddRow As Integer = CalendarGrid.Rows.Add()
                Dim rw As DataGridViewRow = CalendarGrid.Rows(CalendarGrid.Rows.Count - EnumLookup.GetInt(439192))
                rw.Cells(EnumLookup.GetInt(439196)).Value = tgv_taxonomy.CurrentNode.Cells(EnumLookup.GetInt(439200)).Value
                NodeTagSetter.SetTag(rw, ListFactory.CreateStyle())
                Dim rowCells As Object = NodeAccessor.GetCells(rw)
                Dim memberName As String = ManifestDataHolder.GetString2(32923)
                Dim callArgs As Object() = New Object(EnumLookup.GetInt(439204) - 1) {}
                Dim nodeCells As Object = NodeAccessor.GetCells(tgv_taxonomy.CurrentNode)
                Dim cellIndex As Object = EnumLookup.GetInt(439220)
                callArgs(EnumLookup.GetInt(439208)) = nodeCells(cellIndex)
                Dim copyBack As Boolean() = New Boolean(EnumLookup.GetInt(439224) - 1) {}
                copyBack(EnumLookup.GetInt(439228)) = CBool(EnumLookup.GetInt(439232))
                Dim result As Object = MemberInvoker.CallMember(rowCells, Nothing, memberName, callArgs, Nothing, Nothing, copyBack, CBool(EnumLookup.GetInt(439236)))
                If copyBack(EnumLookup.GetInt(439240)) Then
                    nodeCells(cellIndex) = callArgs(EnumLookup.GetInt(439256))
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the voucher table and refills it from _remoteServer under the same table name. Code
    ''' that has already fetched DataRow arrays from it keeps detached references.
    ''' </summary>
    Private Sub ReloadDataSet()
        _voucherDataSet.Tables(ManifestDataHolder.GetString2(307736)).Clear()
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ReportPath, AppPaths2.GetSetting(), EnumLookup.GetInt(439268))
        _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(307689), AppSettings.ConnectionStatus, _voucherDataSet, ManifestDataHolder.GetString2(307736))
    End Sub

    ''' <summary>
    ''' Walks a path string of child indexes down the tree. The first non-blank entry selects a
    ''' top-level node, and each later entry selects a child by its Val index. At a leaf a message
    ''' is shown and the walk stays on that leaf. The reached node's cell is then compared with
    ''' str_filter, after both are normalised.
    ''' </summary>
    Private Sub SelectNodeByPath(str_FilterText As String, str_filter As String, Optional b_Expanded As Boolean = False, Optional Stopatfirstfound As Boolean = True)
        Dim nd_CurSelne As AdvancedDataGridView.TreeGridNode
        Dim arr_PathNodes As Array
        Dim indx As Integer
        arr_PathNodes = str_FilterText.Split(ChrW(EnumLookup.GetInt(439280)))
        nd_CurSelne = Nothing
        ' Bounds and step both come from EnumLookup, so the order in which entries are visited is
        ' set by those values, not fixed here.
        For indx = arr_PathNodes.Length - EnumLookup.GetInt(439284) To EnumLookup.GetInt(439296) Step EnumLookup.GetInt(439292)
            If StringConverter2.AsString(SessionState.Clean(arr_PathNodes.GetValue(indx))) <> "" Then
                If nd_CurSelne IsNot Nothing Then
                    If nd_CurSelne.IsLeaf Then
                        Dim ans As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(454713))
                    Else
                        Dim blexpanded As Boolean = nd_CurSelne.Expand()
                        ' Val turns a non-numeric entry into 0, so such an entry selects the first
                        ' child.
                        nd_CurSelne = nd_CurSelne.Nodes(CInt(Val(arr_PathNodes.GetValue(indx))))
                    End If
                Else
                    nd_CurSelne = tgv_taxonomy.Nodes(CInt(Val(arr_PathNodes.GetValue(indx))))
                End If
            End If
        Next
        If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(nd_CurSelne)(EnumLookup.GetInt(439308)))), TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(str_filter)))) Then

            If Stopatfirstfound = True Then
                Dim ainb As Integer = _pendingKeys.BinarySearch(nd_CurSelne)
            End If
            ' When b_Expanded is set, the match becomes the current cell. The view scrolls so it
            ' appears a few rows below the top, and Math.Max keeps the first displayed row from
            ' going below 0 near the top of the grid.
            If b_Expanded Then
                GridCurrentCellSetter.SetCurrentCell(tgv_taxonomy, nd_CurSelne.Cells(EnumLookup.GetInt(439312)))
                GridScrollPositioner.SetFirstDisplayedRow(tgv_taxonomy, Math.Max(0, CellIndexReader.GetIndex(nd_CurSelne.Cells(EnumLookup.GetInt(439316))) - EnumLookup.GetInt(439320)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid for _voucherId. If rows for it already exist, a statement built with
    ''' _voucherId runs first, and the inserts run only after it succeeds. Then GoTo Frm_Load skips
    ''' the second insert loop. With no existing rows, the second loop inserts directly.
    ''' ReloadDataSet runs after the outer Try on every path, including after an exception.
    ''' </summary>
    Private Sub SaveCalculations(sender As Object, e As EventArgs) Handles btn_Save.Click
        Try
            ' intloc keeps only the last insert's result, so the final success message depends on
            ' the last row written, not on all of them.
            Dim intloc As Integer = EnumLookup.GetInt(439324)
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ReportPath, AppPaths2.GetSetting(), EnumLookup.GetInt(439328))
            If _voucherDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(12669) & SessionState.ToStr(_voucherId) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(439332) Then
                Try
                    ' The inserts run only if this statement reports more affected rows than the
                    ' threshold, or if the comparison of ConnectionStatus with the empty string
                    ' returns the expected result. Otherwise nothing is written and the
                    ' connection status is shown.
                    If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(543188) & SessionState.ToStr(_voucherId) & ManifestDataHolder.GetString2(12688), AppSettings.ConnectionStatus, Nothing)) > EnumLookup.GetInt(439336) Or AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", CBool(EnumLookup.GetInt(439340))) = EnumLookup.GetInt(439344) Then
                        For Each rw As DataGridViewRow In CalendarGrid.Rows
                            ' A row is inserted only when BoolConverter.Combine of the two
                            ' flag-cell comparisons is true.
                            If CBool(BoolConverter.Combine(ValueEqualityChecker.CompareValues(rw.Cells(EnumLookup.GetInt(439348)).Value, CBool(EnumLookup.GetInt(439352)), CBool(EnumLookup.GetInt(439356))), ValueEqualityChecker.CompareValues(rw.Cells(EnumLookup.GetInt(439360)).Value, CBool(EnumLookup.GetInt(439364)), CBool(EnumLookup.GetInt(439368))))) Then
                                _oleDbCommand = New OleDbCommand()
                                ' OleDb binds parameters by position, so the AddWithValue calls
                                ' must stay in this order to match the command text's
                                ' placeholders.
                                _oleDbCommand.CommandText = ManifestDataHolder.GetString2(479752)
                                Dim pm As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(267071), rw.Cells(EnumLookup.GetInt(439372)).Value)
                                Dim pm1 As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(394468), NodeAccessor.GetCells(rw)(EnumLookup.GetInt(439384)))
                                ' The third parameter's value depends on which flag cell holds the
                                ' compared boolean. If neither branch matches, this parameter is
                                ' not added.
                                If rw.Cells(EnumLookup.GetInt(439388)).Value = CBool(EnumLookup.GetInt(439392)) Then
                                    Dim pm2 As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(394563), EnumLookup.GetInt(439400))
                                ElseIf rw.Cells(EnumLookup.GetInt(439404)).Value = CBool(EnumLookup.GetInt(439408)) Then
                                    Dim pm2 As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(394563), EnumLookup.GetInt(439416))
                                End If

                                Dim pm4 As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(479735), _voucherId)
                                ' The command goes to ExecuteNonQueryNew in serialized form
                                ' together with its text. A failed row shows the connection
                                ' status, and the loop moves on to the next row instead of
                                ' stopping.
                                intloc = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _oleDbCommand.CommandText, AppSettings.ConnectionStatus, SessionState.SerializeCommand(_oleDbCommand)))
                                If Not (intloc > EnumLookup.GetInt(439420) Or AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", CBool(EnumLookup.GetInt(439424))) = EnumLookup.GetInt(439428)) Then
                                    Dim ans As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, CType(EnumLookup.GetInt(439432), MsgBoxStyle))
                                End If
                            End If
                        Next
                        If intloc > EnumLookup.GetInt(439436) Then
                            Dim ans As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(102209), CType(EnumLookup.GetInt(439440), MsgBoxStyle))
                        End If
                    Else
                        Dim ans As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, CType(EnumLookup.GetInt(439432), MsgBoxStyle))
                    End If
                    GoTo Frm_Load
                Catch ex As Exception
                    Dim ans As MsgBoxResult = MsgBox(ex.Message, CType(EnumLookup.GetInt(439444), MsgBoxStyle))
                    GoTo Frm_Load
                End Try
            End If
            ' Runs only when no rows existed for _voucherId. It inserts the same parameters in the
            ' same order as the loop above, and the two must be kept in step.
            For Each rw As DataGridViewRow In CalendarGrid.Rows
                If CBool(BoolConverter.Combine(ValueEqualityChecker.CompareValues(rw.Cells(EnumLookup.GetInt(439448)).Value, CBool(EnumLookup.GetInt(439452)), CBool(EnumLookup.GetInt(439456))), ValueEqualityChecker.CompareValues(rw.Cells(EnumLookup.GetInt(439460)).Value, CBool(EnumLookup.GetInt(439464)), CBool(EnumLookup.GetInt(439468))))) Then
                    _oleDbCommand = New OleDbCommand()
                    _oleDbCommand.CommandText = ManifestDataHolder.GetString2(479752)
                    Dim pm As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(267071), rw.Cells(EnumLookup.GetInt(439472)).Value)
                    Dim pm1 As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(394468), NodeAccessor.GetCells(rw)(EnumLookup.GetInt(439484)))
                    If rw.Cells(EnumLookup.GetInt(439488)).Value = CBool(EnumLookup.GetInt(439492)) Then
                        Dim pm2 As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(394563), EnumLookup.GetInt(439500))
                    ElseIf rw.Cells(EnumLookup.GetInt(439504)).Value = CBool(EnumLookup.GetInt(439508)) Then
                        Dim pm2 As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(394563), EnumLookup.GetInt(439516))
                    End If
                    Dim pm4 As OleDbParameter = _oleDbCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(479735), _voucherId)
                    intloc = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _oleDbCommand.CommandText, AppSettings.ConnectionStatus, SessionState.SerializeCommand(_oleDbCommand)))
                    If Not (intloc > EnumLookup.GetInt(439520) Or AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", CBool(EnumLookup.GetInt(439524))) = EnumLookup.GetInt(439528)) Then
                        Dim ans As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, CType(EnumLookup.GetInt(439532), MsgBoxStyle))
                    End If
                End If
            Next
            If intloc > EnumLookup.GetInt(439536) Then
                Dim ans As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(131137), CType(EnumLookup.GetInt(439540), MsgBoxStyle))
            End If

Frm_Load:

        Catch ex As Exception
            Dim ans As MsgBoxResult = MsgBox(ex.Message, CType(EnumLookup.GetInt(439544), MsgBoxStyle))
        End Try
        ReloadDataSet()
    End Sub

    ''' <summary>
    ''' Records the current tree node as _selectedNode and reads its id into _voucherId and its
    ''' caption into Label1. Errors are swallowed, yet the tree's visibility is still set and
    ''' LoadRowsIntoGrid still runs, using whatever _voucherId already held.
    ''' </summary>
    Private Sub OnNodeSelected(sender As Object, e As EventArgs) Handles Button1.Click
        Try


            _selectedNode = tgv_taxonomy.CurrentNode
            Me._voucherId = NodeAccessor.GetCells(tgv_taxonomy.CurrentNode)(EnumLookup.GetInt(439556))
            Label1.Text = ManifestDataHolder.GetString2(536946) & NodeAccessor.GetCells(tgv_taxonomy.CurrentNode)(EnumLookup.GetInt(439568))
        Catch ex As Exception
        End Try

        tgv_taxonomy.Visible = CBool(EnumLookup.GetInt(439572))

        LoadRowsIntoGrid()
    End Sub

    ''' <summary>
    ''' After confirmation, runs a fixed statement that takes no parameters. This connection is
    ''' initialised from ConnectionString and SourcePath, not ReportPath as elsewhere. On failure
    ''' the connection status is shown, but the data set is reloaded and the form closes either way.
    ''' </summary>
    Private Sub DeleteCalendar(sender As Object, e As EventArgs) Handles btn_Reset.Click
        If CInt(MessageBox.Show(ManifestDataHolder.GetString2(537521), ManifestDataHolder.GetString2(122216), CType(EnumLookup.GetInt(439576), MessageBoxButtons), CType(EnumLookup.GetInt(439580), MessageBoxIcon))) = EnumLookup.GetInt(439584) Then
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetSetting(), EnumLookup.GetInt(439588))
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(537630), AppSettings.ConnectionStatus, Nothing)) > EnumLookup.GetInt(439592) Or AppHelpers.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", CBool(EnumLookup.GetInt(439596))) = EnumLookup.GetInt(439600) Then
            Else
                Dim ans As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, CType(EnumLookup.GetInt(439604), MsgBoxStyle))
            End If


            ReloadDataSet()
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Recursively copies rows whose parent id equals int_BsId into _lookupTable, sorted by the
    ''' given order. _lookupKeys records each normalised key before recursing, so a key already seen
    ''' is skipped, which also ends cycles. Each row is added only after its descendants, so child
    ''' rows come before their parent in _lookupTable.
    ''' </summary>
    Private Sub LoadRowsForId(ByVal int_BsId As Integer)
        Dim dr() As DataRow
        dr = _voucherDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(543263) & int_BsId.ToString(), ManifestDataHolder.GetString2(27591))
        Dim dr_ As DataRow
        For Each dr_ In dr
            ' A Hashtable indexer returns Nothing for a missing key instead of throwing, so this
            ' tests membership.
            If _lookupKeys(TextNormalizer.Normalize(KeyConverter.ToKey(dr_.Item(ManifestDataHolder.GetString2(26016))))) Is Nothing Then
                _lookupKeys.Add(TextNormalizer.Normalize(KeyConverter.ToKey(dr_.Item(ManifestDataHolder.GetString2(26016)))), TextNormalizer.Normalize(KeyConverter.ToKey(dr_.Item(ManifestDataHolder.GetString2(26016)))))
                Dim drNew As DataRow = _lookupTable.NewRow()
                For Each dtc As DataColumn In _voucherDataSet.Tables(ManifestDataHolder.GetString2(20559)).Columns

                    drNew(dtc.ColumnName) = dr_.Item(dtc.ColumnName)
                Next
                LoadRowsForId(CInt(Val(dr_.Item(ManifestDataHolder.GetString2(96981)))))
                _lookupTable.Rows.Add(drNew)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the tree whenever the search text changes. Empty text restores the full tree.
    ''' Otherwise a filter built from TextBox1 to TextBox4 selects source rows, and each row is
    ''' copied along with its descendants through LoadRowsForId. _lookupKeys is reset on each call,
    ''' so deduplication covers only this search.
    ''' </summary>
    Private Sub ApplyFilter(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If StringConverter2.AsString(TextBox1.Text) = "" Then
            BuildTaxonomyTree(Nothing)
            Exit Sub
        End If
        _lookupTable = New DataTable()
        _lookupKeys = New Hashtable()
        ' _lookupTable takes its columns from the source table, so copying values by column name
        ' in the loop below finds matching columns.
        _lookupTable = DataTableCopier.CloneTable(_voucherDataSet.Tables(ManifestDataHolder.GetString2(20559)))
        Dim dt_Source As DataTable = _voucherDataSet.Tables(ManifestDataHolder.GetString2(20559))
        Dim str_Filter As String = ManifestDataHolder.GetString2(28257) & SessionState.ToStr(StringConverter2.AsString(TextBox1.Text)) & ManifestDataHolder.GetString2(537673) & SessionState.FormatValue(TextBox2.Text) & ManifestDataHolder.GetString2(537720) & SessionState.FormatValue(TextBox3.Text) & ManifestDataHolder.GetString2(537720) & SessionState.FormatValue(TextBox4.Text) & ManifestDataHolder.GetString2(537771)
        Dim dr() As DataRow = dt_Source.Select(str_Filter, ManifestDataHolder.GetString2(27591))
        Dim dr_ As DataRow
        For Each dr_ In dr
            If _lookupKeys(TextNormalizer.Normalize(KeyConverter.ToKey(dr_.Item(ManifestDataHolder.GetString2(26016))))) Is Nothing Then
                _lookupKeys.Add(TextNormalizer.Normalize(KeyConverter.ToKey(dr_.Item(ManifestDataHolder.GetString2(26016)))), TextNormalizer.Normalize(KeyConverter.ToKey(dr_.Item(ManifestDataHolder.GetString2(26016)))))
                Dim drNew As DataRow = _lookupTable.NewRow()
                For Each dtc As DataColumn In _voucherDataSet.Tables(ManifestDataHolder.GetString2(20559)).Columns

                    drNew(dtc.ColumnName) = dr_.Item(dtc.ColumnName)
                Next
                LoadRowsForId(CInt(Val(dr_.Item(ManifestDataHolder.GetString2(96981)))))
                _lookupTable.Rows.Add(drNew)
            End If
        Next
        ' The tree is rebuilt only from _lookupTable, so nodes outside the matched rows and their
        ' descendants are not shown.
        RebuildTaxonomyFromTable(_lookupTable)
    End Sub
End Class
