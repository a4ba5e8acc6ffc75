' Loads tag data for the taxonomy tree from a remote server, copies matching tags into the tree's
' cells, and keeps side tables and pop-up forms in step with those choices. LoadTagDataSet derives
' a connection, fills _dataSet with one or two tag tables depending on the radio buttons, asks the
' user how to apply them, and passes the answer to UpdateChildNodes. UpdateChildNodes walks the
' nodes depth-first and appends one _rowSource row per tag it writes, before ApplyPendingRows
' runs. BuildTableFromHashtable turns a Hashtable into _convertedTable, which CreateDataView sorts
' for the mandatory-element form opened by ShowMandatoryForm, and RemoveMatchingEntry rewrites one
' row of that table and restyles the matching entry in that form's list. Secondary windows are
' kept single-instance through App.FormRegistry and recreated only when missing or disposed.
Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its signature matches the parameterless Subs of this form, such as LoadTagDataSet and
    ''' ApplyPendingRows.
    ''' </summary>
    Public Delegate Sub DoProcess()

    ''' <summary>
    ''' Entry point for tag loading, reached from ReloadTagData. Every failure inside is caught here
    ''' and reported through ShowError with the formatted exception text, so callers see no
    ''' exception from this method.
    ''' </summary>
    Private Sub LoadTagDataSet()
        Try
            ' conn starts empty and the same variable is handed to InitialiseConn and then to
            ' every GetDataSet call in this method.
            Dim conn As String = ""
            Dim sheetTags As String = ""
            Dim sheetCode As String = ""
            _dataSet = Nothing
            ' The connection string is derived from the configured ConnectionString by passing the
            ' fragment built around AppSettings.Original as the text to replace and the same
            ' fragment built around AppSettings.Current as its replacement, so the rest of the
            ' configured string is kept as it is.
            Dim connString As String = App.StringReplacer.Replace(App.AppSettings.ConnectionString, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(80682), App.AppSettings.Original, App.ManifestDataHolder.GetString2(43345)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(80682), App.AppSettings.Current, App.ManifestDataHolder.GetString2(43345)))
            ' The company id is wrapped into the derived connection string here, so every query
            ' below runs against that company-specific connection.
            _remoteServer.InitialiseConn(conn, App.FilterBuilder3.BuildFilter(connString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(378748))
            ' The sheet code used to pick the tag row depends only on ReportKind: one manifest
            ' string when ReportKind matches the compared value, another for every other kind.
            If App.StringComparer.CompareString(App.AppSettings.ReportKind, App.ManifestDataHolder.GetString2(21567), App.ManifestKeyHolder.GetInt(378752) <> 0) = 0 Then
                sheetCode = App.ManifestDataHolder.GetString2(471920)
            Else
                sheetCode = App.ManifestDataHolder.GetString2(472482)
            End If
            ' _dataSet was set to Nothing just above, so the table count check that follows sees
            ' only what this query returns for the Current setting.
            _remoteServer.GetDataSet(conn, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(473026), App.AppSettings.Current), App.AppSettings.ConnectionStatus, _dataSet, App.ManifestDataHolder.GetString2(19943))

            ' When the table count is not above the configured minimum, the else branch only shows
            ' a message and repaints GroupBox2; no tree node and no _rowSource row is touched.
            If App.TableCounter.GetCount(App.DataSetAccessor.GetTables(_dataSet)) > App.ManifestKeyHolder.GetInt(378756) Then
                Dim rows = App.RowSelector2.Select(App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(378760)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.Clean(sheetCode), App.ManifestDataHolder.GetString2(12688)))

                ' Only the last matching row counts: each pass overwrites sheetTags, so with three
                ' matches the third row's value is kept, and with no match sheetTags stays empty.
                For Each dr As DataRow In rows
                    sheetTags = App.TextConverter.Normalize(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                Next

                ' The radio buttons decide what the tree walk receives. Whether clears sheetTags,
                ' which UpdateChildNodes treats as its empty-KK case; Others discards the first
                ' result and reloads the same table name from a second query; Both keeps the first
                ' table and adds the second query's result under another table name, so _dataSet
                ' then holds one table more.
                If App.CheckedReader.IsChecked(RadioWhetherTags) Then
                    sheetTags = ""
                ElseIf App.CheckedReader.IsChecked(RadioOthersTags) Then
                    _dataSet = Nothing
                    _remoteServer.GetDataSet(conn, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(473180), App.AppSettings.Current), App.AppSettings.ConnectionStatus, _dataSet, App.ManifestDataHolder.GetString2(19943))
                ElseIf App.CheckedReader.IsChecked(RadioBothTags) Then
                    _remoteServer.GetDataSet(conn, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(473180), App.AppSettings.Current), App.AppSettings.ConnectionStatus, _dataSet, App.ManifestDataHolder.GetString2(474732))
                Else
                    ' With no option checked the method leaves before asking the user, so nothing
                    ' is written to the tree.
                    Exit Sub
                End If

                ' The dialog result is passed on as an integer and becomes XX in UpdateChildNodes,
                ' where it chooses between filling only blank cells and overwriting them.
                Dim answer As DialogResult = App.MessageBoxPresenter.Show(App.ManifestDataHolder.GetString2(367384), App.ManifestDataHolder.GetString2(99458), CType(App.ManifestKeyHolder.GetInt(378772), MessageBoxButtons), CType(App.ManifestKeyHolder.GetInt(378776), MessageBoxIcon))
                ' The tree walk runs only when the table looked up by the first query's table name
                ' has more rows than the configured minimum and the user picked one of the two
                ' accepted answers; any other answer leaves the tree and _rowSource unchanged.
                If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19943)))) > App.ManifestKeyHolder.GetInt(378780) AndAlso (CInt(answer) = App.ManifestKeyHolder.GetInt(378784) Or CInt(answer) = App.ManifestKeyHolder.GetInt(378788)) Then
                    ' Starts at one configured top-level node; ApplyPendingRows is called only
                    ' after the whole subtree has been walked, so every row appended to _rowSource
                    ' is already in place when it runs.
                    UpdateChildNodes(Me.tgv_Taxonomy.Nodes.Item(App.ManifestKeyHolder.GetInt(378792)), CInt(answer), sheetTags)
                    ApplyPendingRows()
                End If
            Else
                Dim reply As DialogResult = App.MessageBoxPresenter.Show(App.ManifestDataHolder.GetString2(469646), App.ManifestDataHolder.GetString2(99458), CType(App.ManifestKeyHolder.GetInt(378796), MessageBoxButtons), CType(App.ManifestKeyHolder.GetInt(378800), MessageBoxIcon))
                App.ControlRepaintHelper.Apply(GroupBox2)
            End If
        Catch ex As Exception
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(474743), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Walks sender's children depth-first, calling itself on each child after handling it, so
    ''' every descendant of the starting node is visited once. XX is the dialog answer from
    ''' LoadTagDataSet and KK the sheet's tag value. An exception at any level is reported and ends
    ''' that level's loop, while the callers above carry on with their next siblings.
    ''' </summary>
    Private Sub UpdateChildNodes(ByVal sender As AdvancedDataGridView.TreeGridNode, ByVal XX As Integer, ByVal KK As String)
        Dim filter As String
        Try
            filter = ""
            For Each Row As AdvancedDataGridView.TreeGridNode In sender.Nodes
                ' The node's key is read through a late-bound indexed get on its Cells, with an
                ' argument array whose size and single set entry come from the manifest; the
                ' filter is rebuilt from it for every child before either block below uses it.
                Dim keyArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(378804) - 1) {}
                keyArgs(App.ManifestKeyHolder.GetInt(378808)) = App.ManifestKeyHolder.GetInt(378812)
                filter = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(Row), keyArgs, Nothing)), App.ManifestDataHolder.GetString2(12688))

                Dim drow As DataRow
                ' Single-table path: runs when _dataSet holds the table count this branch expects,
                ' and reads only the table named like LoadTagDataSet's first query.
                If App.TableCounter.GetCount(App.DataSetAccessor.GetTables(_dataSet)) = App.ManifestKeyHolder.GetInt(378816) Then
                    Dim drw As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19943)), filter)
                    For Each dr As DataRow In drw
                        ' KK chooses the tag kind: when it matches the normalized manifest key,
                        ' written rows are stamped with AppSettings.Original; when it is empty,
                        ' with AppSettings.Current; any other KK adds nothing on this path.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(KK), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(98544)), App.ManifestKeyHolder.GetInt(378824) <> 0) = 0 Then
                            ' Two write modes keyed on XX: the first fires only while the target
                            ' cell is empty, the ElseIf overwrites whatever is there. In the
                            ' empty-only mode, once the first matching row has filled the cell,
                            ' later matches fail the emptiness test and reach the ElseIf, so they
                            ' are written only if XX also equals that second value.
                            If App.BoolConverter2.ToBoolean(App.BoolPairOperator.AndValues(XX = App.ManifestKeyHolder.GetInt(378828), App.ValueEqualityChecker.CompareEqual(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(378832))), "", App.ManifestKeyHolder.GetInt(378836) <> 0))) Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(378840)), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                ' Each write to the node is paired with a new _rowSource row
                                ' holding the node's key, the tag and the kind; with two matching
                                ' tag rows in overwrite mode the cell ends with the second tag and
                                ' _rowSource gains two rows.
                                drow = App.DataRowFactory.NewRow(_rowSource)
                                Dim cellArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(378844) - 1) {}
                                cellArgs(App.ManifestKeyHolder.GetInt(378848)) = App.ManifestKeyHolder.GetInt(378852)
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(135666), App.SessionState.ToStr(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(Row), cellArgs, Nothing)))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(19943), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.Original)
                                App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_rowSource), drow)
                            ElseIf XX = App.ManifestKeyHolder.GetInt(378856) Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(378860)), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                drow = App.DataRowFactory.NewRow(_rowSource)
                                Dim cellArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(378864) - 1) {}
                                cellArgs(App.ManifestKeyHolder.GetInt(378868)) = App.ManifestKeyHolder.GetInt(378872)
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(135666), App.SessionState.ToStr(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(Row), cellArgs, Nothing)))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(19943), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.Original)
                                App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_rowSource), drow)
                            End If
                        ElseIf App.StringComparer.CompareString(KK, "", App.ManifestKeyHolder.GetInt(378876) <> 0) = 0 Then
                            ' Same two modes as in the branch above, for the empty-KK case; the
                            ' only difference is that the rows are stamped with
                            ' AppSettings.Current.
                            If App.BoolConverter2.ToBoolean(App.BoolPairOperator.AndValues(XX = App.ManifestKeyHolder.GetInt(378880), App.ValueEqualityChecker.CompareEqual(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(378884))), "", App.ManifestKeyHolder.GetInt(378888) <> 0))) Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(378892)), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                drow = App.DataRowFactory.NewRow(_rowSource)
                                Dim cellArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(378896) - 1) {}
                                cellArgs(App.ManifestKeyHolder.GetInt(378900)) = App.ManifestKeyHolder.GetInt(378904)
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(135666), App.SessionState.ToStr(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(Row), cellArgs, Nothing)))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(19943), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.Current)
                                App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_rowSource), drow)
                            ElseIf XX = App.ManifestKeyHolder.GetInt(378908) Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(378912)), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                drow = App.DataRowFactory.NewRow(_rowSource)
                                Dim cellArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(378916) - 1) {}
                                cellArgs(App.ManifestKeyHolder.GetInt(378920)) = App.ManifestKeyHolder.GetInt(378924)
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(135666), App.SessionState.ToStr(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(Row), cellArgs, Nothing)))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(19943), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.Current)
                                App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_rowSource), drow)
                            End If
                        End If
                    Next
                End If

                ' Two-table path: runs for a second expected table count and reads both the table
                ' named by the Both query and the first table.
                If App.TableCounter.GetCount(App.DataSetAccessor.GetTables(_dataSet)) = App.ManifestKeyHolder.GetInt(378932) Then
                    Dim drw As DataRow()
                    ' Rows from the second table are used only when KK matches the manifest key,
                    ' and they are stamped Original.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(KK), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(98544)), App.ManifestKeyHolder.GetInt(378936) <> 0) = 0 Then
                        drw = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(474732)), filter)
                        For Each dr As DataRow In drw
                            If App.BoolConverter2.ToBoolean(App.BoolPairOperator.AndValues(XX = App.ManifestKeyHolder.GetInt(378944), App.ValueEqualityChecker.CompareEqual(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(378948))), "", App.ManifestKeyHolder.GetInt(378952) <> 0))) Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(378956)), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                drow = App.DataRowFactory.NewRow(_rowSource)
                                Dim cellArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(378960) - 1) {}
                                cellArgs(App.ManifestKeyHolder.GetInt(378964)) = App.ManifestKeyHolder.GetInt(378968)
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(135666), App.SessionState.ToStr(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(Row), cellArgs, Nothing)))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(19943), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.Original)
                                App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_rowSource), drow)
                            ElseIf XX = App.ManifestKeyHolder.GetInt(378972) Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(378976)), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                drow = App.DataRowFactory.NewRow(_rowSource)
                                Dim cellArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(378980) - 1) {}
                                cellArgs(App.ManifestKeyHolder.GetInt(378984)) = App.ManifestKeyHolder.GetInt(378988)
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(135666), App.SessionState.ToStr(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(Row), cellArgs, Nothing)))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(19943), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.Original)
                                App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_rowSource), drow)
                            End If
                        Next
                    End If

                    ' Rows from the first table are applied whatever KK is and stamped Current,
                    ' after any second-table rows. So in overwrite mode a key present in both
                    ' tables ends with the first table's tag in the cell, while in empty-only mode
                    ' the second-table write fills the cell first and the first table's emptiness
                    ' test then fails.
                    Dim drx As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19943)), filter)
                    For Each dr As DataRow In drx
                        If App.BoolConverter2.ToBoolean(App.BoolPairOperator.AndValues(XX = App.ManifestKeyHolder.GetInt(379000), App.ValueEqualityChecker.CompareEqual(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(379004))), "", App.ManifestKeyHolder.GetInt(379008) <> 0))) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(379012)), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                            drow = App.DataRowFactory.NewRow(_rowSource)
                            Dim cellArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(379016) - 1) {}
                            cellArgs(App.ManifestKeyHolder.GetInt(379020)) = App.ManifestKeyHolder.GetInt(379024)
                            App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(135666), App.SessionState.ToStr(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(Row), cellArgs, Nothing)))
                            App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(19943), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                            App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.Current)
                            App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_rowSource), drow)
                        ElseIf XX = App.ManifestKeyHolder.GetInt(379028) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Row.Cells, App.ManifestKeyHolder.GetInt(379032)), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                            drow = App.DataRowFactory.NewRow(_rowSource)
                            Dim cellArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(379036) - 1) {}
                            cellArgs(App.ManifestKeyHolder.GetInt(379040)) = App.ManifestKeyHolder.GetInt(379044)
                            App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(135666), App.SessionState.ToStr(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(Row), cellArgs, Nothing)))
                            App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(19943), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(19943))))
                            App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.Current)
                            App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_rowSource), drow)
                        End If
                    Next
                End If
                ' Recursion follows both blocks, so a node is updated before its children; a
                ' leaf's empty Nodes collection ends the chain.
                UpdateChildNodes(Row, XX, KK)
            Next Row
        Catch ex As Exception
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(474802), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes and focuses GroupBox2, then sets each of the three tag radio buttons from its own
    ''' manifest flag, resetting the choice that LoadTagDataSet reads.
    ''' </summary>
    Private Sub RefreshTagOptions(ByVal sender As System.Object, ByVal e As System.EventArgs)
        App.ControlRefresher2.Refresh(GroupBox2)
        Dim focused As Boolean = App.ControlFocuser.FocusControl(GroupBox2)
        App.SelectionSetter.SetChecked(RadioOthersTags, App.ManifestKeyHolder.GetInt(379052) <> 0)
        App.SelectionSetter.SetChecked(RadioWhetherTags, App.ManifestKeyHolder.GetInt(379056) <> 0)
        App.SelectionSetter.SetChecked(RadioBothTags, App.ManifestKeyHolder.GetInt(379060) <> 0)
    End Sub

    ''' <summary>
    ''' Keeps one Frm_worddoc: a new instance is built when none is registered or the registered one
    ''' is disposed, configured through sendoption and run through DialogRunner; an instance that is
    ''' still open is only focused.
    ''' </summary>
    Private Sub OpenWordDocument(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_listsofdoc.Click
        Try
            If App.FormRegistry.WorddocForm Is Nothing Then
                App.FormRegistry.WorddocForm = New Frm_worddoc()
                App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(379064), App.ManifestKeyHolder.GetInt(379068))
                Dim shown As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
            ElseIf App.FormOpenChecker.IsDisposed(App.FormRegistry.WorddocForm) Then
                App.FormRegistry.WorddocForm = New Frm_worddoc()
                App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(379072), App.ManifestKeyHolder.GetInt(379076))
                Dim reshown As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
            Else
                Dim focused As Boolean = App.ControlFocuser.FocusControl(App.FormRegistry.WorddocForm)

            End If
        Catch ex As Exception
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(474847), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same GroupBox2 repaint helper that the no-data branch of LoadTagDataSet uses.
    ''' </summary>
    Private Sub ShowTagOptions(ByVal sender As System.Object, ByVal e As System.EventArgs)
        App.ControlRepaintHelper.Apply(GroupBox2)
    End Sub

    ''' <summary>
    ''' LoadTagDataSet reports its own errors through ShowError; this outer handler ignores anything
    ''' else, so a failed reload never reaches the event source.
    ''' </summary>
    Private Sub ReloadTagData(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.LoadTagDataSet()
        Catch EX As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides GroupBox3 by a manifest flag and passes the item collection of
    ''' Lst_LinkTbLists to SelectionClearer.
    ''' </summary>
    Private Sub OnLinkOptionsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        App.VisibilitySetter.SetVisible(GroupBox3, App.ManifestKeyHolder.GetInt(379080) <> 0)
        App.SelectionClearer.Clear(App.ControlAccess.GetItems(Lst_LinkTbLists))
    End Sub

    ''' <summary>
    ''' Takes a configured selected item and sub-item of Lst_LinkTbLists, normalizes its text and
    ''' converts it to an integer for OpenReportForm; any exception along that chain is ignored and
    ''' nothing is opened.
    ''' </summary>
    Private Sub OpenSelectedLink(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            OpenReportForm(App.CodeConverter.ToInteger(App.TextConverter.Normalize(App.StringConverter3.ToText(App.CellAccess.GetSubItem(App.ItemAccess.GetSubItems(App.SelectedItemReader.GetItem(App.ListViewSelectionReader.GetSelectedItems(Lst_LinkTbLists), App.ManifestKeyHolder.GetInt(379084))), App.ManifestKeyHolder.GetInt(379088))))))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets the grid cursor: the TreeCursorProvider cursor only over the configured column, on rows
    ''' that pass the row-index test and whose cleaned cell value equals a manifest string; every
    ''' other cell gets the default cursor.
    ''' </summary>
    Private Sub OnTaxonomyCellClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' The row test turns index-below-the-bound into 1 or 0 and compares that with a configured
        ' value, so the same line can require either side of the bound. And evaluates both
        ' operands, but the node lookup on the next line is reached only after both have passed.
        If App.CellEventHelper.GetColumnIndex(e) = App.ManifestKeyHolder.GetInt(379092) And If(App.EventRowIndexReader.GetRowIndex(e) < App.ManifestKeyHolder.GetInt(379096), 1, 0) = App.ManifestKeyHolder.GetInt(379100) Then
            If App.StringComparer.CompareString(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(App.EventRowIndexReader.GetRowIndex(e)).Cells, App.ManifestKeyHolder.GetInt(379104)))), App.ManifestDataHolder.GetString2(468620), App.ManifestKeyHolder.GetInt(379108) <> 0) = 0 Then
                App.ControlCursorSetter.SetCursor(tgv_Taxonomy, App.TreeCursorProvider.GetCursor())
            Else
                App.ControlCursorSetter.SetCursor(tgv_Taxonomy, App.DefaultProvider.GetCursor())
            End If
        Else
            App.ControlCursorSetter.SetCursor(tgv_Taxonomy, App.DefaultProvider.GetCursor())
        End If
    End Sub

    ''' <summary>
    ''' Runs only when the taxonomy has more nodes than the configured minimum, and every exception
    ''' in the handler is ignored.
    ''' </summary>
    Private Sub OnTaxonomyMouseUp(ByVal sender As System.Object, ByVal e As MouseEventArgs)
        Try
            If tgv_Taxonomy.Nodes.Count > App.ManifestKeyHolder.GetInt(379112) Then
                Dim Frm_Tags As New Frm_NewSelectNodeNew()
                ' The WebTextBox1 text is read and handed over through SendOption, together with
                ' ResultTable, before that box is cleared below.
                Frm_Tags.SendOption(App.AppSettings.ExportData, App.SessionState.Clean(App.TextBoxReader.GetText(WebTextBox1)), ResultTable)
                App.ControlLocationSetter.SetLocation(Frm_Tags, New System.Drawing.Point(App.PointX.GetPoint(App.ControlLocationReader.GetLocation(WordEditor))))
                App.ControlTextWriter.SetText(Frm_Tags.txt_Search, "")
                App.ControlTextWriter.SetText(WebTextBox1, "")
                Dim result As DialogResult = App.DialogRunner.Run(Frm_Tags)
                ' After the dialog closes the auto-save flag is reset from the manifest, the node
                ' path is looked up in NodePaths by TemplateName and selected, and only then are
                ' TemplateName and OutputFile cleared, since both the lookup and the selection
                ' need the template name.
                If App.AppSettings.IsAutoSave Then
                    App.AppSettings.IsAutoSave = App.ManifestKeyHolder.GetInt(379116) <> 0
                    Dim nodePath As String = App.StringConverter.ToText(App.HashLookup.GetValue(NodePaths, App.AppSettings.TemplateName))
                    Try
                        ' A failure to select the node is ignored so that the template settings
                        ' below are still cleared.
                        SelectNodeByPath(nodePath, App.AppSettings.TemplateName, App.ManifestKeyHolder.GetInt(379120) <> 0, App.ManifestKeyHolder.GetInt(379124) <> 0)
                    Catch EX As Exception
                    End Try

                    App.AppSettings.TemplateName = ""
                    App.AppSettings.OutputFile = ""

                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sorts by the same column name that BuildTableFromHashtable uses for entry values, so the
    ''' view is ordered by value whatever order the rows were added in.
    ''' </summary>
    Private Function CreateDataView(ByVal dtt As DataTable) As DataView
        Dim dtv As DataView = App.TableViewFactory.CreateView(dtt)
        App.ViewSortSetter.SetSort(dtv, App.ManifestDataHolder.GetString2(6338))
        Return dtv
    End Function

    ''' <summary>
    ''' Replaces the shared _convertedTable with a new two-column table, key then value, holding one
    ''' row per Hashtable entry; three entries give three rows. Hashtable order is unspecified, so
    ''' row order is arbitrary until CreateDataView sorts it, and the returned object is the same
    ''' table RemoveMatchingEntry and ShowMandatoryForm work on.
    ''' </summary>
    Private Function BuildTableFromHashtable(ByVal entries As Hashtable) As DataTable

        _convertedTable = App.DataTableFactory.CreateTable()
        App.DataColumnAdder.AddColumn(App.SchemaReader.GetColumns(_convertedTable), App.DataColumnFactory.CreateColumn(App.ManifestDataHolder.GetString2(272931)))
        App.DataColumnAdder.AddColumn(App.SchemaReader.GetColumns(_convertedTable), App.DataColumnFactory.CreateColumn(App.ManifestDataHolder.GetString2(6338)))

        Dim enumerator As IDictionaryEnumerator = App.EnumeratorProvider.GetEnumerator(entries)
        Do While App.EnumeratorMoveNext.MoveNext(enumerator)

            Dim entry As DictionaryEntry = CType(App.EnumeratorCurrent.GetCurrent(enumerator), DictionaryEntry)

            Dim drow As DataRow = App.DataRowFactory.NewRow(_convertedTable)
            App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(272931), App.DictionaryEntryReader.GetKey(entry))
            App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(6338), App.ReferenceValueReader.GetValue(entry))
            App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_convertedTable), drow)
        Loop
        Return _convertedTable
    End Function

    ''' <summary>
    ''' Finds the _convertedTable row whose cleaned key equals result plus a suffix chosen by
    ''' tagType, and replaces it with a new row carrying the key read from that row and result plus
    ''' another suffix; then, if the mandatory form is open, restyles its matching list entry. Needs
    ''' _convertedTable to have been set, as BuildTableFromHashtable does.
    ''' </summary>
    Private Sub RemoveMatchingEntry(ByVal result As String, ByVal tagType As Integer, ByVal RadioTagsChoice As String)
        Dim found As Integer = App.ManifestKeyHolder.GetInt(379128)  'for wether new row to be added or no
        Dim key As String = ""
        Dim text As String = ""
        Dim index As Integer = App.ManifestKeyHolder.GetInt(379132)
        ' When the table has no more rows than the configured minimum, nothing at all happens,
        ' including the list restyling below.
        If App.RowCounter.Count(App.RowCollectionProvider.GetRows(_convertedTable)) > App.ManifestKeyHolder.GetInt(379136) Then
            For index = App.ManifestKeyHolder.GetInt(379144) To App.RowCounter.Count(App.RowCollectionProvider.GetRows(_convertedTable)) - App.ManifestKeyHolder.GetInt(379140) Step App.ManifestKeyHolder.GetInt(379184)
                ' The key column is stripped of three manifest substrings before comparison, so
                ' the match ignores them.
                Dim rowKey As String = App.StringConverter2.AsString(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.KeyConverter.ToKey(App.ColumnReader.GetItem(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_convertedTable), index), App.ManifestKeyHolder.GetInt(379148))), App.ManifestDataHolder.GetString2(468471), ""), App.ManifestDataHolder.GetString2(468476), ""), App.ManifestDataHolder.GetString2(4308), ""))

                ' tagType is matched against the numeric value of AppSettings.Original and, below,
                ' of AppSettings.Current; each kind appends its own suffix to result, so one
                ' result string can match a different row per kind.
                If tagType = App.TextNumberParser.GetValue(App.AppSettings.Original) Then
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(rowKey), App.FilterBuilder.BuildFilter(App.TextNormalizer.Normalize(result), App.ManifestDataHolder.GetString2(474874)), App.ManifestKeyHolder.GetInt(379152) <> 0) = 0 Then
                        ' An empty RadioTagsChoice makes every match jump to nn and skip the row
                        ' without recording it, so with an empty choice no row is ever replaced.
                        If App.StringComparer.CompareString(RadioTagsChoice, "", App.ManifestKeyHolder.GetInt(379156) <> 0) = 0 Then
                            GoTo nn
                        Else
                            ' Exit For leaves index on the matched row, which the block after the
                            ' loop deletes.
                            found = App.ManifestKeyHolder.GetInt(379160)
                            key = App.StringConverter.ToText(App.ColumnReader.GetItem(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_convertedTable), index), App.ManifestKeyHolder.GetInt(379164)))
                            text = App.FilterBuilder.BuildFilter(App.TextConverter.Normalize(result), App.ManifestDataHolder.GetString2(474909))
                            Exit For
                        End If
                    End If
                End If

                If tagType = App.TextNumberParser.GetValue(App.AppSettings.Current) Then
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(rowKey), App.FilterBuilder.BuildFilter(App.TextNormalizer.Normalize(result), App.ManifestDataHolder.GetString2(474948)), App.ManifestKeyHolder.GetInt(379168) <> 0) = 0 Then
                        If App.StringComparer.CompareString(RadioTagsChoice, "", App.ManifestKeyHolder.GetInt(379172) <> 0) = 0 Then
                            GoTo nn
                        Else
                            found = App.ManifestKeyHolder.GetInt(379176)
                            key = App.StringConverter.ToText(App.ColumnReader.GetItem(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_convertedTable), index), App.ManifestKeyHolder.GetInt(379180)))
                            text = App.FilterBuilder.BuildFilter(App.TextNormalizer.Normalize(result), App.ManifestDataHolder.GetString2(474985))
                            Exit For
                        End If
                    End If
                End If
nn:
            Next
            ' found is an Integer used as a condition, so any nonzero value counts as a match.
            ' Delete followed by AcceptChanges removes the old row, and the replacement is
            ' appended at the end of the table rather than at the old position.
            If found Then
                App.RowDeleter.Delete(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_convertedTable), index))
                Dim drow As DataRow = App.DataRowFactory.NewRow(_convertedTable)
                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(272931), key)
                App.RowValueWriter.SetRowValue(drow, App.ManifestDataHolder.GetString2(6338), text)
                App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_convertedTable), drow)
                App.TableChangesAccepter.AcceptChanges(_convertedTable)
            End If
            ' This list update runs whether or not a row was replaced, but only when the mandatory
            ' form exists and is not disposed.
            If Not (App.FormRegistry.WhetherMandatoryForm Is Nothing) Then
                If Not App.FormOpenChecker.IsDisposed(App.FormRegistry.WhetherMandatoryForm) Then

                    For i As Integer = App.ManifestKeyHolder.GetInt(379192) To App.ListCounter2.Count(App.ControlAccess.GetItems(App.FormRegistry.WhetherMandatoryForm.Lst_Mandatory)) - App.ManifestKeyHolder.GetInt(379188) Step App.ManifestKeyHolder.GetInt(379224)
                        Dim mind As ListViewItem = App.ListItemIndexer.GetItem(App.ControlAccess.GetItems(App.FormRegistry.WhetherMandatoryForm.Lst_Mandatory), i)
                        ' Items with too few sub-items are skipped before any of their sub-items
                        ' is read.
                        If App.SubItemCounter.Count(App.ItemAccess.GetSubItems(App.ListItemIndexer.GetItem(App.ControlAccess.GetItems(App.FormRegistry.WhetherMandatoryForm.Lst_Mandatory), i))) > App.ManifestKeyHolder.GetInt(379196) Then
                            If tagType = App.TextNumberParser.GetValue(App.AppSettings.Original) Then
                                ' Uses the same suffix as the table search for this tagType; the
                                ' first matching item gets the default font on one sub-item and
                                ' the scan stops there.
                                If App.StringComparer.CompareString(
                                        App.StringConverter2.AsString(
                                            App.TextNormalizer.Normalize(App.StringConverter3.ToText(App.CellAccess.GetSubItem(App.ItemAccess.GetSubItems(App.ListItemIndexer.GetItem(App.ControlAccess.GetItems(App.FormRegistry.WhetherMandatoryForm.Lst_Mandatory), i)), App.ManifestKeyHolder.GetInt(379200))))), App.FilterBuilder.BuildFilter(App.TextNormalizer.Normalize(result), App.ManifestDataHolder.GetString2(474874)), App.ManifestKeyHolder.GetInt(379204) <> 0) = 0 Then
                                    App.Messages.ApplyStyle(App.CellAccess.GetSubItem(App.ItemAccess.GetSubItems(App.ListItemIndexer.GetItem(App.ControlAccess.GetItems(App.FormRegistry.WhetherMandatoryForm.Lst_Mandatory), i)), App.ManifestKeyHolder.GetInt(379208)), App.DefaultStyle.GetFont())
                                    Exit For
                                End If
                            End If


                            If tagType = App.TextNumberParser.GetValue(App.AppSettings.Current) Then
                                If App.StringComparer.CompareString(
                                        App.StringConverter2.AsString(
                                            App.TextNormalizer.Normalize(App.StringConverter3.ToText(App.CellAccess.GetSubItem(App.ItemAccess.GetSubItems(App.ListItemIndexer.GetItem(App.ControlAccess.GetItems(App.FormRegistry.WhetherMandatoryForm.Lst_Mandatory), i)), App.ManifestKeyHolder.GetInt(379212))))), App.FilterBuilder.BuildFilter(App.TextNormalizer.Normalize(result), App.ManifestDataHolder.GetString2(474948)), App.ManifestKeyHolder.GetInt(379216) <> 0) = 0 Then
                                    App.Messages.ApplyStyle(App.CellAccess.GetSubItem(App.ItemAccess.GetSubItems(App.ListItemIndexer.GetItem(App.ControlAccess.GetItems(App.FormRegistry.WhetherMandatoryForm.Lst_Mandatory), i)), App.ManifestKeyHolder.GetInt(379220)), App.DefaultStyle.GetFont())
                                    Exit For
                                End If

                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Single-instance open: an existing, undisposed mandatory form is only focused and the method
    ''' leaves without reloading its list; otherwise a new form is built, captioned, given a sorted
    ''' view of _convertedTable and shown.
    ''' </summary>
    Private Sub ShowMandatoryForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_mandatoryelement.Click
        If App.FormRegistry.WhetherMandatoryForm Is Nothing Then
            App.FormRegistry.WhetherMandatoryForm = New Frm_WhetherMandatory()
        ElseIf App.FormOpenChecker.IsDisposed(App.FormRegistry.WhetherMandatoryForm) Then
            App.FormRegistry.WhetherMandatoryForm = New Frm_WhetherMandatory()
        Else
            Dim focused As Boolean = App.ControlFocuser.FocusControl(App.FormRegistry.WhetherMandatoryForm)
            Exit Sub
        End If


        App.LabelTextSetter.SetText(App.FormRegistry.WhetherMandatoryForm.FormCaption1.CaptionLabel, App.ManifestDataHolder.GetString2(475026))

        Dim dvw As DataView = App.ViewFactory.Create()
        ' The view from CreateDataView replaces the one created just above, so the form receives
        ' _convertedTable's current rows ordered by value.
        dvw = CreateDataView(_convertedTable)
        App.FormRegistry.WhetherMandatoryForm.GetMandateList(dvw)
        App.FormShower.Show(App.FormRegistry.WhetherMandatoryForm)
    End Sub

End Class
