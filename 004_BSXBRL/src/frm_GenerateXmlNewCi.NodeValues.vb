' Builds and fills a tree grid of taxonomy nodes from tables in the ExportData dataset, with
' helpers for parsing values, sizing columns and handling keys. Loading starts in OnFormLoad; the
' background worker's DoWork marshals LoadTaxonomyTreeAndWarn onto the UI thread, and
' BuildTaxonomyTree resets the grid and lookup tables, then adds a top-level entry for each
' selected row and hands a grid node to AddTaxonomyNodes3 for its descendants. FillNodeCellValues
' and FillNodeName fill one node's cells by filtering the same tables with the node's path or Tag,
' so they rely on those being set by the tree build. LoadReportInfo reads one header row from a
' remote table into form fields and returns a string chosen by ItemCount.
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient
Imports System.Threading
Imports Brasatia.CGST.DALC
Imports App

Partial Public Class frm_GenerateXmlNewCi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wraps itemId between two fixed filter fragments and returns True when DataTable.Select finds
    ''' at least one matching row, False when none match.
    ''' </summary>
    Private Function HasPrecisionValue(ByVal itemId As Integer) As Boolean
        If ExportData.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(28053) & itemId.ToString() & ManifestDataHolder.GetString2(616290)).Length > 0 Then Return 1 = 1 Else Return 1 = 0
    End Function
    ''' <summary>
    ''' Converts a cell string to Double; CDbl throws on non-numeric text and nothing here catches
    ''' it. When LvlOfRounding is 1 or 2 the value is used as is. Otherwise it is scaled by 100,
    ''' tested, then divided by 100 again. Trace: "-3.2" becomes "-320"; the text from the minus
    ''' sign on is "-320", which is not &gt;= 50, so -320 / 100 = -3.2 is returned.
    ''' </summary>
    Private Function ParseScaledValue(ByVal cellValue As String) As Double
        If (LvlOfRounding = 1 Or LvlOfRounding = 2) Then
            If cellValue.Contains("-") Then
                If CDbl(cellValue) >= -10 Then
                    ' Mid from InStr's position keeps the minus sign. For "-7" this yields -7,
                    ' which fails the >= 5 test, so -7 comes back unchanged.
                    If CDbl(Mid(cellValue, InStr(cellValue, "-"))) >= 5 Then
                        Return CDbl(cellValue) + 5
                    Else
                        Return CDbl(cellValue)
                    End If
                Else
                    If CDbl(Mid(cellValue, InStr(cellValue, "-"))) >= 5 Then
                        Return CDbl(cellValue) - 5
                    Else
                        Return CDbl(cellValue)
                    End If
                End If
            Else
                Return CDbl(cellValue)
            End If
        Else
            cellValue = CStr(CDbl(cellValue) * 100)
            If cellValue.Contains("-") Then
                If CDbl(cellValue) >= -1000 Then
                    If CDbl(Mid(cellValue, InStr(cellValue, "-"))) >= 50 Then
                        Return (CDbl(cellValue) + 50) / 100
                    Else
                        Return (CDbl(cellValue)) / 100
                    End If
                Else
                    If CDbl(Mid(cellValue, InStr(cellValue, "-"))) >= 50 Then
                        Return (CDbl(cellValue) - 50) / 100
                    Else
                        Return (CDbl(cellValue)) / 100
                    End If
                End If
            Else
                Return CDbl(cellValue) / 100
            End If
        End If
    End Function
    ''' <summary>
    ''' Fills cells 1 and 2 of one node: cell 1 from rows matching AppSettings.Original, cell 2 from
    ''' rows matching AppSettings.Current. For a column name containing a fixed fragment, only leaf
    ''' nodes are filled and all matching rows are summed; otherwise any node takes the first
    ''' matching row of another table. Any exception ends the method silently, leaving cells as
    ''' already set.
    ''' </summary>
    Private Sub FillNodeCellValues(ByVal tNode As AdvancedDataGridView.TreeGridNode, ByVal tCol As String)
        Try
            If UCase(tCol).Contains(ManifestDataHolder.GetString2(129509)) Then
                If Not tNode.HasChildren Then
                    ' The node's path from BuildNodePath is ';'-separated; empty segments are
                    ' skipped, so a leading or trailing ';' adds no filter term.
                    Dim tLineItems() As String = BuildNodePath(tNode).Split(";"c)
                    Dim tfilter As String = ""
                    For Each tVal As String In tLineItems
                        If tVal <> "" Then
                            tfilter = tfilter & ManifestDataHolder.GetString2(32097) & EscapeQuotes(tVal) & ManifestDataHolder.GetString2(340478)
                        End If
                    Next
                    ' Clearing first means a node with no matching rows shows blank cells rather
                    ' than a value from an earlier fill.
                    tNode.Cells(1).Value = ""
                    tNode.Cells(2).Value = ""
                    Dim arrSub() As DataRow = ExportData.Tables(ManifestDataHolder.GetString2(12130)).Select(tfilter & ManifestDataHolder.GetString2(616333) & AppSettings.Original)
                    For Each drsub As DataRow In arrSub
                        ' Val("") is 0, so the sum starts from zero, and Val yields 0 rather than
                        ' throwing on non-numeric text. Rows holding 100 and 25.5 give 125.5.
                        tNode.Cells(1).Value = Val(tNode.Cells(1).Value) + Val(drsub(ManifestDataHolder.GetString2(21383)))
                    Next
                    Dim arrSub1() As DataRow = ExportData.Tables(ManifestDataHolder.GetString2(12130)).Select(tfilter & ManifestDataHolder.GetString2(616333) & AppSettings.Current)
                    For Each drsub As DataRow In arrSub1
                        tNode.Cells(2).Value = Val(tNode.Cells(2).Value) + Val(drsub(ManifestDataHolder.GetString2(21383)))
                    Next
                End If
            Else
                Dim tLineItems() As String = BuildNodePath(tNode).Split(";"c)
                Dim tfilter As String = ""
                For Each tVal As String In tLineItems
                    If tVal <> "" Then
                        tfilter = tfilter & ManifestDataHolder.GetString2(32097) & EscapeQuotes(tVal) & ManifestDataHolder.GetString2(340478)
                    End If
                Next
                tNode.Cells(1).Value = ""
                tNode.Cells(2).Value = ""
                ' Only the first matching row is used; any further matches are ignored.
                Dim arrSub() As DataRow = ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(tfilter & ManifestDataHolder.GetString2(616333) & AppSettings.Original)
                If arrSub.Length > 0 Then
                    tNode.Cells(1).Value = CStr(Clean(arrSub(0)(ManifestDataHolder.GetString2(19943))))
                End If
                Dim arrSub1() As DataRow = ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(tfilter & ManifestDataHolder.GetString2(616333) & AppSettings.Current)
                If arrSub1.Length > 0 Then
                    tNode.Cells(2).Value = CStr(Clean(arrSub1(0)(ManifestDataHolder.GetString2(19943))))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the key stored in the node's Tag and writes the first matching row's field into
    ''' cell 3, or an empty string when no row matches.
    ''' </summary>
    Private Sub FillNodeName(ByRef tNode As AdvancedDataGridView.TreeGridNode)
        Try
            Dim dRows() As DataRow = ExportData.Tables(ManifestDataHolder.GetString2(613567)).Select(ManifestDataHolder.GetString2(219394) & ToStr(tNode.Tag(ManifestKeyHolder.GetInt(567000))) & ManifestDataHolder.GetString2(12688))
            If dRows.Length > 0 Then
                tNode.Cells(3).Value = Clean(dRows(0)(ManifestDataHolder.GetString2(219421)))
            Else
                tNode.Cells(3).Value = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the grid dimensions from the first row of a settings table. Rows(0) throws when the
    ''' table is empty. Val turns blank or non-numeric fields into 0 before CInt.
    ''' </summary>
    Private Sub LoadLayoutDimensions()
        Dim dr As DataRow = ExportData.Tables(ManifestDataHolder.GetString2(32930)).Rows(0)
        ColumnCount = CInt(Val(dr(ManifestDataHolder.GetString2(32947))))
        RowCount = CInt(Val(dr(ManifestDataHolder.GetString2(32964))))
        LabelCol = CInt(Val(dr(ManifestDataHolder.GetString2(32981))))
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Dispose(True)

            GC.Collect()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Ctrl+Shift+Alt+D toggles txt_Prec; hiding it also clears its text. Shift+Left copies an
    ''' entry of the current node's Tag to the clipboard.
    ''' </summary>
    Private Sub OnKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control And e.Shift And e.Alt And e.KeyCode = Keys.D Then
            If txt_Prec.Visible = True Then
                txt_Prec.Visible = False
                txt_Prec.Text = ""
            Else
                txt_Prec.Visible = True
            End If
        ElseIf e.Shift And e.KeyCode = Keys.Left Then
            If Not tgv_Taxonomy.CurrentNode Is Nothing Then
                Clipboard.SetText(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(567052))))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sizes column 5 to fill what is left of Panel2 after the other listed columns and a fixed
    ''' margin. Which columns are subtracted depends on AppSettings.ColumnCount. A width below the
    ''' column minimum makes DataGridView throw; that is swallowed and the column keeps its old
    ''' width.
    ''' </summary>
    Private Sub OnFormResize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If AppSettings.ColumnCount = ManifestKeyHolder.GetInt(567056) Then
                tgv_Taxonomy.Columns(5).Width = SplitContainer3.Panel2.Width -
                    tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(567064)).Width -
                    tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(567068)).Width -
                    tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(567072)).Width -
                    ManifestKeyHolder.GetInt(567076)
            Else
                tgv_Taxonomy.Columns(5).Width = SplitContainer3.Panel2.Width -
                    tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(567084)).Width -
                    tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(567088)).Width -
                    tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(567092)).Width -
                    tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(567096)).Width -
                    ManifestKeyHolder.GetInt(567100)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SetYearCol()
        ' Attached here rather than with Handles, so column sizing follows only the panel's
        ' resizes after the form has loaded.
        AddHandler SplitContainer3.Panel2.Resize, AddressOf OnFormResize

        Timer1.Enabled = True
        If ReportKind = "Rupees" Then
            Label16.Visible = True
        End If
        ToStr()

        Dim tMone As String = DisplayableFormOfLvlUnit(ItemCount)
        ' The unit text from DisplayableFormOfLvlUnit(ItemCount) is embedded in the label, so the
        ' label follows whatever ItemCount holds at load time.
        lbl_Monetory.Text = "[Monetary Items in " & tMone & " and ""NA"" for All Other Unit]"

    End Sub

    ''' <summary>
    ''' DoWork runs on a worker thread, where InvokeRequired is normally True. BeginInvoke only
    ''' queues LoadTaxonomyTreeAndWarn on the UI thread and returns at once, so the worker can
    ''' finish before the tree is built. Grid controls may only be touched on the UI thread.
    ''' </summary>
    Private Sub OnWorkerDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_FillTree.DoWork
        If (Me.InvokeRequired = True) Then
            Dim asynch As IAsyncResult = Me.BeginInvoke(New DoProcess(AddressOf LoadTaxonomyTreeAndWarn))
        Else
            Dim obj As Object = Me.Invoke(New DoProcess(AddressOf LoadTaxonomyTreeAndWarn))
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch: prepares the data tables, clears nodes and both hash tables,
    ''' then adds a top-level entry for each selected row. _isBuilding stays False while rows are
    ''' added and becomes True only at the end. Each row has its own handler, so one failing row
    ''' does not stop the rest.
    ''' </summary>
    Private Sub BuildTaxonomyTree()

        BuildDataTables()
        tgv_Taxonomy.Nodes.Clear()
        PathByParentKey = New Hashtable
        PathByCode = New Hashtable
        _isBuilding = False

        Dim arrSub() As DataRow = ExportData.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(616429))

        For Each drRow As DataRow In arrSub
            Try
                ' PathBuilder is fresh for each root, so the check below sees only text gathered
                ' while that root's subtree was added.
                PathBuilder = New StringBuilder
                Dim tNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                Dim x As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(0)
                Dim td3 As New TreeNode
                ' The cell shows _rowSequence + 1 before the counter is bumped, so cell and
                ' dt_taxonomy row get the same number. With the counter at 0, both get 1.
                x.Cells(0).Value = _rowSequence + 1
                _rowSequence += 1
                Dim a As DataRowCollection = dt_taxonomy.Rows
                ' DataRowCollection.Add fills columns by position, so this argument order must
                ' match dt_taxonomy's column order.
                Dim dr As DataRow = a.Add(_rowSequence, Val(drRow(ManifestDataHolder.GetString2(26016))), ManifestKeyHolder.GetInt(567156), Val(drRow(ManifestDataHolder.GetString2(128536))), drRow(ManifestDataHolder.GetString2(21130)), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestKeyHolder.GetInt(567196), "", ManifestKeyHolder.GetInt(567208))
                ' Tag is an ArrayList read by index elsewhere (FillNodeName, OnKeyDown), so the
                ' order of these Adds matters. Entry 0 is the row's key field; entry 1 is the type
                ' field, with two specific uppercased values replaced and anything else stored as
                ' is.
                x.Tag = New ArrayList
                x.Tag.Add(drRow(ManifestDataHolder.GetString2(26016)))
                If UCase(CStr(Clean(drRow(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218199) Then
                    x.Tag.Add(ManifestDataHolder.GetString2(218210))
                ElseIf UCase(CStr(Clean(drRow(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218215) Then
                    x.Tag.Add(ManifestDataHolder.GetString2(218228))
                Else
                    x.Tag.Add(drRow(ManifestDataHolder.GetString2(218176)))
                End If
                ' Gives the node a child, so HasChildren is True for it.
                x.Nodes.Add(New AdvancedDataGridView.TreeGridNode)
                Try
                    x.Cells(ManifestKeyHolder.GetInt(567308)).Value = drRow(ManifestDataHolder.GetString2(21130))
                Catch ex As Exception
                End Try
                x.ImageIndex = ManifestKeyHolder.GetInt(567312)

                AddTaxonomyNodes3(drRow, x, ExportData.Tables(ManifestDataHolder.GetString2(26277)), "", ManifestKeyHolder.GetInt(567316))

                ' When the gathered path text, after Clean, differs from a fixed value it is
                ' appended to the log file; append mode keeps earlier entries.
                If Clean(PathBuilder.ToString()) <> ManifestDataHolder.GetString2(45514) Then
                    Dim tErrorLogSW As StreamWriter = New StreamWriter(Application.StartupPath & "Error_log.txt", True)
                    tErrorLogSW.WriteLine(PathBuilder.ToString())
                    tErrorLogSW.Flush()
                    tErrorLogSW.Close()
                End If
            Catch ex As Exception
            End Try

        Next

        Try
            Dim bk As Boolean = tgv_Taxonomy.Nodes(0).Expand
            _isBuilding = True
            CloseWaitDialogInvk()

            WaitForm.Close()
        Catch ex As Exception
        End Try
    End Sub

#Region "Mapping Process Functions"
    ''' <summary>
    ''' Opens the remote connection, fetches one table as compressed bytes, decompresses it and
    ''' copies fields of its first row into form state. The return value depends only on ItemCount;
    ''' if no branch matches, or an exception is reported through ShowError, the function returns
    ''' Nothing.
    ''' </summary>
    Private Function LoadReportInfo() As String
        Try
            _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, ManifestKeyHolder.GetInt(567340))
            Dim byt_getdatatable As Byte()
            byt_getdatatable = _remoteServer.GetDataTableNew(Connection, ManifestDataHolder.GetString2(12145), ConnectionStatus)
            Dim lng_row As Integer = 0
            Dim dr_FinDtls As DataRow = WebControlCS.DataSetCodec.DecompressDataTable(byt_getdatatable, lng_row).Rows(0)
            EntityName = CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(115968))))
            EntityScheme = CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(3846))))
            MeetingDateValue = CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(116062))))
            ' Each non-empty part is followed by the same separator fragment, except the sixth,
            ' which has none, and the seventh, which gets a prefix instead. With only the first
            ' and third parts set, the result is first, separator, third, separator.
            ReportDateTag = CStr(IIf(CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(91640)))) <> "", CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(91640)))) & ManifestDataHolder.GetString2(43338), "") &
                IIf(CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(91657)))) <> "", CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(91657)))) & ManifestDataHolder.GetString2(43338), "") &
                IIf(CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(87969)))) <> "", CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(87969)))) & ManifestDataHolder.GetString2(43338), "") &
                IIf(CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(87978)))) <> "", CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(87978)))) & ManifestDataHolder.GetString2(43338), "") &
                IIf(CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(87995)))) <> "", CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(87995)))) & ManifestDataHolder.GetString2(43338), "") &
                IIf(CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(88006)))) <> "", CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(88006)))), "") &
                IIf(CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(102106)))) <> "", ManifestDataHolder.GetString2(81877) & CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(102106)))), ""))
            PeriodValue = ManifestDataHolder.GetString2(616438)

            NatureOfReport = CStr(IIf(CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(116192)))) = ManifestDataHolder.GetString2(107292), ManifestDataHolder.GetString2(107292), ManifestDataHolder.GetString2(107313)))

            typofcashflow = CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(116163))))
            ' A type value equal to a fixed value, ignoring case, is stored as an empty string.
            typofcashflow = CStr(IIf(UCase(typofcashflow) = UCase(ManifestDataHolder.GetString2(115567)), "", typofcashflow))

            If CStr(Clean(dr_FinDtls(ManifestDataHolder.GetString2(12206)))) = ManifestDataHolder.GetString2(12221) Then
                Chk_YrOfOp.Checked = True
            Else
                Chk_YrOfOp.Checked = False
            End If
            If ItemCount = ManifestKeyHolder.GetInt(567436) Or ItemCount = ManifestKeyHolder.GetInt(567440) Then
                Return ManifestDataHolder.GetString2(78515)
            ElseIf ItemCount = ManifestKeyHolder.GetInt(567444) Then
                Return ManifestDataHolder.GetString2(78528)
            ElseIf ItemCount = ManifestKeyHolder.GetInt(567448) Then
                Return ManifestDataHolder.GetString2(78547)
            ElseIf ItemCount = ManifestKeyHolder.GetInt(567452) Then
                Return ManifestDataHolder.GetString2(78558)
            ElseIf ItemCount = ManifestKeyHolder.GetInt(567456) Then
                Return ManifestDataHolder.GetString2(78575)
            ElseIf ItemCount = ManifestKeyHolder.GetInt(567460) Then
                Return ManifestDataHolder.GetString2(78588)
            ElseIf ItemCount = ManifestKeyHolder.GetInt(567464) Then
                Return ManifestDataHolder.GetString2(78588)
            ElseIf ItemCount = ManifestKeyHolder.GetInt(567468) Then
                Return ManifestDataHolder.GetString2(78605)
            End If
        Catch ex As Exception
            ShowError(ManifestDataHolder.GetString2(616479) & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Starts from the first matching row's value in one table, then adds every matching row's
    ''' value from a second table. A first value of 100 with second-table rows of 20 and 5 returns
    ''' "125". When neither table has a match the result is Nothing.
    ''' </summary>
    Private Function ComputeNodeTotal(ByVal itemKey As String, ByVal itemFilter As String) As String
        Dim rows() As DataRow
        rows = ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(ManifestDataHolder.GetString2(12716) & ToStr(itemKey) & ManifestDataHolder.GetString2(21329) & itemFilter)
        If rows.Length > 0 Then
            ComputeNodeTotal = CStr(CDbl(Clean(rows(0)(ManifestDataHolder.GetString2(19943)))))
        End If

        rows = ExportData.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & ToStr(itemKey) & ManifestDataHolder.GetString2(21354) & itemFilter)
        If rows.Length > 0 Then
            For Each row As DataRow In rows
                ComputeNodeTotal = CStr(CDbl(Clean(ComputeNodeTotal)) + CDbl(Clean(row(ManifestDataHolder.GetString2(21383)))))
            Next
        End If

    End Function
#End Region

End Class
