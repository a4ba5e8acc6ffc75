' Drives this form's startup and fills the cells of the tg_Taxonomy tree grid from tables held in
' ModelDataSet. HandleFormLoad runs LoadColumnIndexes, LoadReportSettings, GetData,
' BuildDataTables, SetDefaultDates and ValidateDateFields in that order, then clears the tree and
' starts bkw_FillTree, whose DoWork handler hands LoadTaxonomyTree to the UI thread.
' RebuildTaxonomyTree resets the shared _levelLookup, _nodePathsByKey, _expandOnLoad and
' _labelBuilder state and adds one root per selected row, numbering them with _rowCounter.
' FillNodeCells and FillNodeCellFromLookup turn a node's path or Tag into a DataTable.Select
' filter and copy or sum the matching values into the node's cells.
Imports AdvancedDataGridView

Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a Select filter by placing the integer between a looked-up prefix and suffix, then
    ''' returns one of two looked-up flags depending on whether the match count exceeds a looked-up
    ''' threshold; only the count matters, not the rows themselves.
    ''' </summary>
    Private Function HasMatchingRows(ByVal e As Integer) As Boolean
        If ModelDataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(26277)).Select(AppHelpers.ManifestDataHolder.GetString2(28053) & e.ToString() & AppHelpers.ManifestDataHolder.GetString2(616290)).Length > AppHelpers.EnumLookup.GetInt(591568) Then
            Return AppHelpers.EnumLookup.GetInt(591572) <> 0
        Else
            Return AppHelpers.EnumLookup.GetInt(591576) <> 0
        End If
    End Function

    ''' <summary>
    ''' Adjusts a numeric string by one of two routes chosen by LvlOfRounding; neither route catches
    ''' errors, so text that CDbl cannot parse throws to the caller.
    ''' </summary>
    Private Function ParseRoundedAmount(ByVal x As String) As Double
        If LvlOfRounding = AppHelpers.EnumLookup.GetInt(591580) Or LvlOfRounding = AppHelpers.EnumLookup.GetInt(591584) Then

            ' A string without the looked-up separator skips all adjustment and is returned as
            ' CDbl(x); Contains also guarantees that IndexOf below never returns -1.
            If x.Contains(AppHelpers.ManifestDataHolder.GetString2(3022)) Then
                ' Values at or above the first threshold get a constant added and values below it
                ' get one subtracted, but only when the text before the separator (x.Remove cuts
                ' from the separator to the end) reaches the second threshold.
                If CDbl(x) >= AppHelpers.EnumLookup.GetConstant(591588) Then
                    If CDbl(x.Remove(x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) >= AppHelpers.EnumLookup.GetConstant(591596) Then
                        Return CDbl(x.Substring(AppHelpers.EnumLookup.GetInt(591604), x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) + AppHelpers.EnumLookup.GetConstant(591608)
                    Else
                        Return CDbl(x.Substring(AppHelpers.EnumLookup.GetInt(591616), x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022))))
                    End If
                Else
                    If CDbl(x.Remove(x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) >= AppHelpers.EnumLookup.GetConstant(591620) Then
                        Return CDbl(x.Substring(AppHelpers.EnumLookup.GetInt(591628), x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) - AppHelpers.EnumLookup.GetConstant(591632)
                    Else
                        Return CDbl(x.Substring(AppHelpers.EnumLookup.GetInt(591640), x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022))))
                    End If
                End If
            Else
                Return CDbl(x)
            End If

        Else

            ' Because x is a String, the scaled Double is converted back to text here, so the
            ' separator test below runs on the product's formatted text, which follows the current
            ' culture's number format, not on the original input.
            x = CDbl(x) * AppHelpers.EnumLookup.GetConstant(591644)
            If x.Contains(AppHelpers.ManifestDataHolder.GetString2(3022)) Then
                ' Mirrors the first route on the scaled text, and every return divides by a
                ' constant to undo the scaling, including the plain return when the product's text
                ' has no separator.
                If CDbl(x) >= AppHelpers.EnumLookup.GetConstant(591652) Then
                    If CDbl(x.Remove(x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) >= AppHelpers.EnumLookup.GetConstant(591660) Then
                        Return (CDbl(x.Substring(AppHelpers.EnumLookup.GetInt(591668), x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) + AppHelpers.EnumLookup.GetConstant(591672)) / AppHelpers.EnumLookup.GetConstant(591680)
                    Else
                        Return CDbl(x.Substring(AppHelpers.EnumLookup.GetInt(591688), x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) / AppHelpers.EnumLookup.GetConstant(591692)
                    End If
                Else
                    If CDbl(x.Remove(x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) >= AppHelpers.EnumLookup.GetConstant(591700) Then
                        Return (CDbl(x.Substring(AppHelpers.EnumLookup.GetInt(591708), x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) - AppHelpers.EnumLookup.GetConstant(591712)) / AppHelpers.EnumLookup.GetConstant(591720)
                    Else
                        Return CDbl(x.Substring(AppHelpers.EnumLookup.GetInt(591728), x.IndexOf(AppHelpers.ManifestDataHolder.GetString2(3022)))) / AppHelpers.EnumLookup.GetConstant(591732)
                    End If
                End If
            Else
                Return CDbl(x) / AppHelpers.EnumLookup.GetConstant(591740)
            End If
        End If
    End Function

    ''' <summary>
    ''' Works in two modes, picked by whether the normalized key contains a looked-up marker: the
    ''' marked mode sums amounts into leaf nodes only, the other copies the first matching value
    ''' onto any node. Any exception is caught and dropped, leaving the cells in whatever state they
    ''' reached.
    ''' </summary>
    Private Sub FillNodeCells(ByVal node As TreeGridNode, ByVal key As String)
        Try
            If AppHelpers.TextNormalizer.Normalize(key).Contains(AppHelpers.ManifestDataHolder.GetString2(129509)) Then
                ' Nodes with children are not touched in the marked mode, so their cells keep
                ' earlier values.
                If Not node.HasChildren Then
                    Dim columnValue As String = BuildNodePath(node)
                    ' Split keeps empty segments, for instance from a leading or doubled
                    ' separator; the loop below skips them so no empty clause enters the filter.
                    Dim splittedColumns As String() = columnValue.Split(ChrW(AppHelpers.EnumLookup.GetInt(591756)))
                    Dim sortUsingTheseColumns As String = ""
                    For Each columnName In splittedColumns
                        If columnName <> "" Then
                            ' Each path segment is wrapped in a looked-up prefix and suffix around
                            ' SessionState.FormatValue and appended, so a three-segment path
                            ' yields three clauses in path order; the connector and period value
                            ' are added at the Select call.
                            sortUsingTheseColumns = String.Concat(sortUsingTheseColumns, AppHelpers.ManifestDataHolder.GetString2(32097), AppHelpers.SessionState.FormatValue(columnName), AppHelpers.ManifestDataHolder.GetString2(340478))
                        End If
                    Next
                    ' Both cells are cleared first because the loops below add onto the cell's
                    ' current value; without this a second call would double the totals.
                    node.Cells(AppHelpers.EnumLookup.GetInt(591772)).Value = ""
                    node.Cells(AppHelpers.EnumLookup.GetInt(591776)).Value = ""
                    For Each row As DataRow In ModelDataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(12130)).Select(String.Concat(sortUsingTheseColumns, AppHelpers.ManifestDataHolder.GetString2(616333), AppHelpers.AppSettings.Original))
                        ' Val returns 0 for "" and for text with no leading digits, so the first
                        ' row adds onto 0 and a non-numeric amount adds nothing; for example rows
                        ' holding "10" and "5.5" leave 15.5 in the cell.
                        node.Cells(AppHelpers.EnumLookup.GetInt(591784)).Value = Val(node.Cells(AppHelpers.EnumLookup.GetInt(591788)).Value) + Val(row(AppHelpers.ManifestDataHolder.GetString2(21383)))
                    Next
                    ' Same sum for the Current period; Original and Current rows fill separate
                    ' cells.
                    For Each row As DataRow In ModelDataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(12130)).Select(String.Concat(sortUsingTheseColumns, AppHelpers.ManifestDataHolder.GetString2(616333), AppHelpers.AppSettings.Current))
                        node.Cells(AppHelpers.EnumLookup.GetInt(591800)).Value = Val(node.Cells(AppHelpers.EnumLookup.GetInt(591804)).Value) + Val(row(AppHelpers.ManifestDataHolder.GetString2(21383)))
                    Next
                End If
            Else
                ' The unmarked mode builds the same path filter but reads another table and takes
                ' a value from the first matching row only, even when several rows match.
                Dim columnValue As String = BuildNodePath(node)
                Dim splittedColumns As String() = columnValue.Split(ChrW(AppHelpers.EnumLookup.GetInt(591820)))
                Dim sortUsingTheseColumns As String = ""
                Dim rws As DataRow()
                Dim rws1 As DataRow()
                For Each columnName In splittedColumns
                    If columnName <> "" Then
                        sortUsingTheseColumns = String.Concat(sortUsingTheseColumns, AppHelpers.ManifestDataHolder.GetString2(32097), AppHelpers.SessionState.FormatValue(columnName), AppHelpers.ManifestDataHolder.GetString2(340478))
                    End If
                Next
                node.Cells(AppHelpers.EnumLookup.GetInt(591836)).Value = ""
                node.Cells(AppHelpers.EnumLookup.GetInt(591840)).Value = ""
                rws = ModelDataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(19827)).Select(String.Concat(sortUsingTheseColumns, AppHelpers.ManifestDataHolder.GetString2(616333), AppHelpers.AppSettings.Original))
                ' When no row matches, the cell keeps the "" set above rather than an earlier
                ' value.
                If rws.Length > AppHelpers.EnumLookup.GetInt(591844) Then
                    node.Cells(AppHelpers.EnumLookup.GetInt(591848)).Value = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(rws(AppHelpers.EnumLookup.GetInt(591852))(AppHelpers.ManifestDataHolder.GetString2(19943))))
                End If
                rws1 = ModelDataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(19827)).Select(String.Concat(sortUsingTheseColumns, AppHelpers.ManifestDataHolder.GetString2(616333), AppHelpers.AppSettings.Current))
                If rws1.Length > AppHelpers.EnumLookup.GetInt(591856) Then
                    node.Cells(AppHelpers.EnumLookup.GetInt(591860)).Value = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(rws1(AppHelpers.EnumLookup.GetInt(591864))(AppHelpers.ManifestDataHolder.GetString2(19943))))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills one cell from the first row whose looked-up column matches an element of the node's
    ''' Tag; the node is passed ByRef but only its cell is changed.
    ''' </summary>
    Private Sub FillNodeCellFromLookup(ByRef node As TreeGridNode)
        Try
            Dim lsds As DataTable = ModelDataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(12650))
            Dim sorter As String = AppHelpers.ManifestDataHolder.GetString2(219394)
            ' node.Tag is indexed late-bound; if the Tag is Nothing or lacks that element the
            ' exception is caught below and the cell keeps its previous value.
            Dim rowslevel As DataRow() = lsds.Select(sorter & AppHelpers.SessionState.ToStr(node.Tag(AppHelpers.EnumLookup.GetInt(591876))) & AppHelpers.ManifestDataHolder.GetString2(12688))
            If rowslevel.Length > AppHelpers.EnumLookup.GetInt(591880) Then
                node.Cells(AppHelpers.EnumLookup.GetInt(591884)).Value = AppHelpers.SessionState.Clean(rowslevel(AppHelpers.EnumLookup.GetInt(591888))(AppHelpers.ManifestDataHolder.GetString2(219421)))
            Else
                ' No matching row clears the cell, so a stale value is not left behind.
                node.Cells(AppHelpers.EnumLookup.GetInt(591892)).Value = ""
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads three layout numbers from one row of a settings table into AffectedColumn, AffectedRow
    ''' and LabelCol. Val stops at the first character that cannot continue a number, so "12abc"
    ''' gives 12 and "" gives 0; CInt then rounds half to even, so "2.5" gives 2. There is no Try
    ''' here, so a table without that row throws to the caller.
    ''' </summary>
    Private Sub LoadReportPeriod()
        Dim ltdRow As DataRow = ModelDataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(32930)).Rows(AppHelpers.EnumLookup.GetInt(591896))
        AffectedColumn = CInt(Val(ltdRow(AppHelpers.ManifestDataHolder.GetString2(32947))))
        AffectedRow = CInt(Val(ltdRow(AppHelpers.ManifestDataHolder.GetString2(32964))))
        LabelCol = CInt(Val(ltdRow(AppHelpers.ManifestDataHolder.GetString2(32981))))
    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the form from inside its own FormClosing handler, passing a looked-up flag as
        ' the disposing argument.
        Dispose(AppHelpers.EnumLookup.GetInt(591900) <> 0)
    End Sub

    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shift+Ctrl+Alt with one key toggles txt_Prec; And evaluates every operand, which is
        ' harmless here because each is a plain Boolean property.
        If e.Shift And e.Control And e.Alt And CInt(e.KeyCode) = AppHelpers.EnumLookup.GetInt(591904) Then
            If Not txt_Prec.Visible Then
                txt_Prec.Visible = AppHelpers.EnumLookup.GetInt(591908) <> 0
            Else
                ' Hiding the box also empties it, so it is blank the next time it is shown.
                txt_Prec.Visible = AppHelpers.EnumLookup.GetInt(591912) <> 0
                txt_Prec.Text = ""
            End If
        ElseIf e.Control And CInt(e.KeyCode) = AppHelpers.EnumLookup.GetInt(591916) Then
            If tgv_Taxonomy.CurrentNode IsNot Nothing Then
                AppHelpers.TextActionHelper.ShowText(CStr(tgv_Taxonomy.CurrentNode.Tag(AppHelpers.EnumLookup.GetInt(591928))))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Startup order matters: column indexes, then report settings, then data, tables and dates,
    ''' each followed by a SessionState.ToStr call with a looked-up message and two numbers.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txt_Srn1.BackColor = AppHelpers.BlankColorProvider.GetValue()
        YearOfOperationCheckBox.Visible = AppHelpers.EnumLookup.GetInt(591932) <> 0
        Me.WindowState = CType(AppHelpers.EnumLookup.GetInt(591936), FormWindowState)
        AppHelpers.GridRefresher.Apply(Me)
        AppHelpers.SessionState.ResetCounters(AppHelpers.EnumLookup.GetInt(591940), AppHelpers.EnumLookup.GetInt(591944))
        ' If any stage throws, the stages after it are skipped silently, but the tree is still
        ' cleared and the background fill still starts below.
        Try
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621457), AppHelpers.EnumLookup.GetInt(591948), AppHelpers.EnumLookup.GetInt(591952))
            LoadColumnIndexes()
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621457), AppHelpers.EnumLookup.GetInt(591956), AppHelpers.EnumLookup.GetInt(591960))
            Dim NOR As String
            ' LoadReportSettings also sets the report fields and the YearOfOperationCheckBox
            ' state; its return value is kept in NOR and may be Nothing.
            NOR = LoadReportSettings()
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(321362), AppHelpers.EnumLookup.GetInt(591964), AppHelpers.EnumLookup.GetInt(591968))
            GetData()
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621492), AppHelpers.EnumLookup.GetInt(591972), AppHelpers.EnumLookup.GetInt(591976))
            BuildDataTables()
            SetDefaultDates()
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621533), AppHelpers.EnumLookup.GetInt(591980), AppHelpers.EnumLookup.GetInt(591984))
            ValidateDateFields()
            Dim sm As Boolean = AppHelpers.ControlFocuser.Focus(tgv_Taxonomy)
        Catch ex As Exception
        End Try
        AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(82547), AppHelpers.EnumLookup.GetInt(591988), AppHelpers.EnumLookup.GetInt(591992))
        tgv_Taxonomy.Nodes.Clear()
        ' RunWorkerAsync throws InvalidOperationException if the worker is still busy, so this
        ' depends on the form loading once per instance.
        bkw_FillTree.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so InvokeRequired is normally True and BeginInvoke only
    ''' queues LoadTaxonomyTree on the UI thread. DoWork therefore returns, and the worker can
    ''' report completion, before the tree is actually built.
    ''' </summary>
    Private Sub OnDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_FillTree.DoWork
        If InvokeRequired Then
            Dim asyncResult As IAsyncResult = BeginInvoke(New DoProcess(AddressOf LoadTaxonomyTree))
        Else
            ' When already on the UI thread the delegate runs synchronously through Invoke and
            ' DoWork waits for it.
            Dim result As Object = Invoke(New DoProcess(AddressOf LoadTaxonomyTree))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree: tables are rebuilt first, then the node grid and the lookup
    ''' hashtables are reset so no node or path from a previous build survives.
    ''' </summary>
    Private Sub RebuildTaxonomyTree()
        BuildDataTables()
        tgv_Taxonomy.Nodes.Clear()
        _levelLookup = New Hashtable()
        _nodePathsByKey = New Hashtable
        _expandOnLoad = AppHelpers.EnumLookup.GetInt(591996) <> 0

        ' Each selected row becomes one root; an exception in one row is caught so the remaining
        ' rows still load.
        For Each row As DataRow In ModelDataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(26277)).Select(AppHelpers.ManifestDataHolder.GetString2(616429))
            Try
                ' A fresh builder per root means the text appended to the file below covers only
                ' that root's subtree.
                _labelBuilder = New System.Text.StringBuilder
                Dim n As TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                ' The node filled in from here is the one at a looked-up index of the root
                ' collection, read back after the empty node is added.
                Dim r As TreeGridNode = tgv_Taxonomy.Nodes.Item(AppHelpers.EnumLookup.GetInt(592004))
                Dim NewNode As TreeNode
                NewNode = New TreeNode
                ' The cell shows the counter plus an offset before it is incremented, while the
                ' dt_taxonomy row below gets the incremented value.
                r.Cells(AppHelpers.EnumLookup.GetInt(592008)).Value = _rowCounter + AppHelpers.EnumLookup.GetInt(592012)
                _rowCounter += AppHelpers.EnumLookup.GetInt(592016)
                Dim conceptNewRecord As DataRow = dt_taxonomy.Rows.Add(_rowCounter,
                    Val(row(AppHelpers.ManifestDataHolder.GetString2(26016))),
                    AppHelpers.EnumLookup.GetInt(592036),
                    Val(row(AppHelpers.ManifestDataHolder.GetString2(128536))),
                    row(AppHelpers.ManifestDataHolder.GetString2(21130)),
                    AppHelpers.ManifestDataHolder.GetString2(4552),
                    AppHelpers.ManifestDataHolder.GetString2(4552),
                    AppHelpers.ManifestDataHolder.GetString2(4552),
                    AppHelpers.ManifestDataHolder.GetString2(4552),
                    AppHelpers.ManifestDataHolder.GetString2(4552),
                    AppHelpers.ManifestDataHolder.GetString2(4552),
                    AppHelpers.EnumLookup.GetInt(592076),
                    "",
                    AppHelpers.EnumLookup.GetInt(592088))
                ' The Tag gets a new style object, and CallByName then invokes a looked-up method
                ' on it by name, late-bound, first with the row's id and then with the row's type
                ' value.
                AppHelpers.NodeTagSetter.SetTag(r, AppHelpers.ListFactory.CreateStyle())
                CallByName(r.Tag, AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, row(AppHelpers.ManifestDataHolder.GetString2(26016)))
                ' Two specific normalized type values are replaced by fixed strings; any other
                ' value is passed on unchanged from the row.
                If AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(row(AppHelpers.ManifestDataHolder.GetString2(218176))))) = AppHelpers.ManifestDataHolder.GetString2(218199) Then
                    CallByName(r.Tag, AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.ManifestDataHolder.GetString2(218210))
                ElseIf AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(row(AppHelpers.ManifestDataHolder.GetString2(218176))))) = AppHelpers.ManifestDataHolder.GetString2(218215) Then
                    CallByName(r.Tag, AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, AppHelpers.ManifestDataHolder.GetString2(218228))
                Else
                    CallByName(r.Tag, AppHelpers.ManifestDataHolder.GetString2(32923), CallType.Method, row(AppHelpers.ManifestDataHolder.GetString2(218176)))
                End If
                AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(r), AppHelpers.NodeStyleColorProvider.CreateDefault())
                Try
                    ' A failure setting this one cell is caught separately so the root is still
                    ' recursed into below.
                    r.Cells(AppHelpers.EnumLookup.GetInt(592188)).Value = row(AppHelpers.ManifestDataHolder.GetString2(21130))
                Catch ex As Exception
                End Try
                r.ImageIndex = AppHelpers.EnumLookup.GetInt(592192)
                ' LoadTaxonomyTree recurses from this root with an empty path and a starting
                ' level, and may add text to _labelBuilder along the way.
                LoadTaxonomyTree(row, r, ModelDataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(26277)), "", AppHelpers.EnumLookup.GetInt(592196))
                If AppHelpers.SessionState.Clean(_labelBuilder.ToString()) <> AppHelpers.ManifestDataHolder.GetString2(45514) Then
                    ' The second StreamWriter argument selects append mode, so each root's text is
                    ' added to the end of the file in the working path instead of replacing it.
                    Dim m As New IO.StreamWriter(AppHelpers.AppPaths2.GetWorkingPath() & AppHelpers.ManifestDataHolder.GetString2(367907), AppHelpers.EnumLookup.GetInt(592204) <> 0)
                    m.Write(_labelBuilder.ToString())
                    m.Flush()
                    m.Close()
                End If
            Catch ex As Exception
            End Try
        Next
        Try
            Dim expand As Boolean
            ' If no root was added, reading the node at this index throws, and the catch also
            ' skips stopping the progress and closing the wait form.
            expand = tgv_Taxonomy.Nodes.Item(AppHelpers.EnumLookup.GetInt(592212)).Expand()
            _expandOnLoad = AppHelpers.EnumLookup.GetInt(592216) <> 0

            AppHelpers.SessionState.StopProgress()
            AppHelpers.FormCloser.Close(AppHelpers.AppSettings.WaitForm)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Connects _remoteServer, downloads one table as compressed bytes, and copies fields of one
    ''' row into the report properties and the checkbox; the returned string is chosen by
    ''' AppSettings.ItemCount.
    ''' </summary>
    Private Function LoadReportSettings() As String
        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetWorkingPath(), AppHelpers.EnumLookup.GetInt(592220))
        Dim ByteArray As Byte() = _remoteServer.GetDataTableNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(12145), AppHelpers.AppSettings.ConnectionStatus)
        Dim address As String = Nothing
        Dim infoRow As DataRow
        Dim tableIndex As Integer = AppHelpers.EnumLookup.GetInt(592224)
        ' DecompressDataTable unpacks the table at tableIndex from the byte array, and one fixed
        ' row of it supplies every value read below.
        infoRow = WebControlCS.DataSetCodec.DecompressDataTable(ByteArray, tableIndex).Rows(AppHelpers.EnumLookup.GetInt(592228))
        ReportTitle = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(115968))))
        CompanyName = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(3846))))
        ReportDate = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(116062))))
        ' Joins up to seven fields, skipping empty ones: the first five each carry a trailing
        ' separator, the sixth none, and the seventh gets a looked-up prefix. For example A="X",
        ' B="", C="Y", F="Z" and the rest empty gives X, separator, Y, separator, Z; if F were
        ' empty instead the key would end in a separator.
        CompositeKey = CStr(
            IIf(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(91640)))) <> "", AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(91640)))) & AppHelpers.ManifestDataHolder.GetString2(43338), "") &
            IIf(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(91657)))) <> "", AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(91657)))) & AppHelpers.ManifestDataHolder.GetString2(43338), "") &
            IIf(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(87969)))) <> "", AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(87969)))) & AppHelpers.ManifestDataHolder.GetString2(43338), "") &
            IIf(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(87978)))) <> "", AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(87978)))) & AppHelpers.ManifestDataHolder.GetString2(43338), "") &
            IIf(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(87995)))) <> "", AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(87995)))) & AppHelpers.ManifestDataHolder.GetString2(43338), "") &
            IIf(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(88006)))) <> "", AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(88006)))), "") &
            IIf(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(102106)))) <> "", AppHelpers.ManifestDataHolder.GetString2(81877) & AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(102106)))), ""))
        ' The period type depends only on the combo's selected index, not on the downloaded row.
        ReportPeriodType = CStr(IIf(AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = AppHelpers.EnumLookup.GetInt(592288), AppHelpers.ManifestDataHolder.GetString2(218516), AppHelpers.ManifestDataHolder.GetString2(583043)))
        ' Only two outcomes exist: the field value is kept when it equals the first looked-up
        ' value, and any other value, empty included, becomes the second.
        NatureOfReport = CStr(IIf(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(116192)))) = AppHelpers.ManifestDataHolder.GetString2(107292), AppHelpers.ManifestDataHolder.GetString2(107292), AppHelpers.ManifestDataHolder.GetString2(107313)))
        ReportHeading = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(116163))))
        ' A heading that normalizes to the normalized form of one looked-up string is cleared, so
        ' that value never appears as a heading.
        ReportHeading = CStr(IIf(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(ReportHeading)) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(115567)), "", ReportHeading))
        If AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(infoRow(AppHelpers.ManifestDataHolder.GetString2(12206)))) = AppHelpers.ManifestDataHolder.GetString2(12221) Then
            With YearOfOperationCheckBox
                .Checked = AppHelpers.EnumLookup.GetInt(592312) <> 0
            End With
        Else
            With YearOfOperationCheckBox
                .Checked = AppHelpers.EnumLookup.GetInt(592316) <> 0
            End With
        End If

        ' Maps ItemCount to a result string; two counts share the first string, and a count
        ' matching no branch returns Nothing.
        If AppHelpers.AppSettings.ItemCount = AppHelpers.EnumLookup.GetInt(592320) Or AppHelpers.AppSettings.ItemCount = AppHelpers.EnumLookup.GetInt(592324) Then
            address = AppHelpers.ManifestDataHolder.GetString2(78515)
        ElseIf AppHelpers.AppSettings.ItemCount = AppHelpers.EnumLookup.GetInt(592328) Then
            address = AppHelpers.ManifestDataHolder.GetString2(78528)
        ElseIf AppHelpers.AppSettings.ItemCount = AppHelpers.EnumLookup.GetInt(592332) Then
            address = AppHelpers.ManifestDataHolder.GetString2(78547)
        ElseIf AppHelpers.AppSettings.ItemCount = AppHelpers.EnumLookup.GetInt(592336) Then
            address = AppHelpers.ManifestDataHolder.GetString2(78558)
        ElseIf AppHelpers.AppSettings.ItemCount = AppHelpers.EnumLookup.GetInt(592340) Then
            address = AppHelpers.ManifestDataHolder.GetString2(78575)
        ElseIf AppHelpers.AppSettings.ItemCount = AppHelpers.EnumLookup.GetInt(592344) Then
            address = AppHelpers.ManifestDataHolder.GetString2(78588)
        End If
        Return address
    End Function
End Class
