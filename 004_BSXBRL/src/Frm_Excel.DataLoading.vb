' Loads the data behind the taxonomy tree grid on this form and reacts to changes made in that
' grid. GetData opens the remote connection and fills the shared AppSettings.ExportData data set
' once. It then replaces a fixed set of lookup tables by name and finishes with LoadSettings.
' RefreshTaxonomyNode and OnCellContentClick read those shared tables and the form's dt_SaveData
' to clear or save a node's values, then hand off to other form members to recompute totals and
' resync rows. ShowDifferenceMessage reads totals already shown in the grid and writes a summary
' to lbl_Message. ExportData must hold the twodimenchild and mapindex tables before any node
' method runs, because their Select calls look those tables up by name.
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    Private Sub RefreshTaxonomyNode(TN As TreeGridNode)

        ' The element id read from the node's cell is placed between single quotes in a DataTable
        ' filter expression. The number of matching rows is then compared with a value from
        ' EnumLookup. The next line runs the same test against mapindex.
        Dim bVal_Child As Boolean = AppSettings.ExportData.Tables("twodimenchild").Select("elementid='" & CStr(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215548))) & "'").Length > EnumLookup.GetInt(215552)
        Dim bVal_Common As Boolean = AppSettings.ExportData.Tables("mapindex").Select("elementid='" & CStr(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215564))) & "'").Length > EnumLookup.GetInt(215568)

        ' The node is reset only when its element is found in twodimenchild or in mapindex.
        ' Otherwise this method changes nothing.
        If bVal_Child Or bVal_Common Then

            ' The twodimenchild rows are fetched again, this time to walk them and clear every
            ' cell they link to.
            Dim drs() As DataRow = AppSettings.ExportData.Tables("twodimenchild").Select("elementid='" & CStr(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215580))) & "'")

            For Each dr_Index As DataRow In drs

                ' Rows whose cleaned LinkEleId is empty are skipped, so ClearCell only receives
                ' actual link targets.
                If Not CStr(SessionState.Clean(dr_Index("LinkEleId"))) = "" Then

                    ClearCell(SessionState.Clean(dr_Index("LinkEleId")))

                End If

            Next

            ' Three rows are added to _sourceTable by position. Each has the node's cell value in
            ' the second slot and one AppSettings value in the fifth, with empty strings
            ' elsewhere. The array order must follow _sourceTable's column order.
            Dim dr As DataRow = _sourceTable.Rows.Add(New Object() {"", NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215616)), "", "", AppSettings.Original})

            Dim dr1 As DataRow = _sourceTable.Rows.Add(New Object() {"", NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215652)), "", "", AppSettings.Current})

            Dim dr2 As DataRow = _sourceTable.Rows.Add(New Object() {"", NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215688)), "", "", AppSettings.ElapsedSeconds})

            ' Every row saved for this element is removed from dt_SaveData.
            Dim arr_DtRow() As DataRow = dt_SaveData.Select("elementid='" & CStr(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215712))) & "'")

            For Each dr_Chk As DataRow In arr_DtRow
                ' Calling Delete inside the loop is safe for iteration because the loop walks the
                ' array snapshot returned by Select, not the live Rows collection.
                dr_Chk.Delete()
            Next
            ' AcceptChanges commits the deletions, so the marked rows leave the table instead of
            ' staying as pending changes.
            dt_SaveData.AcceptChanges()

            ' These three node cells are blanked to match the rows just removed.
            TN.Cells(EnumLookup.GetInt(215724)).Value = ""
            TN.Cells(EnumLookup.GetInt(215728)).Value = ""
            TN.Cells(EnumLookup.GetInt(215732)).Value = ""

            ' The test reads the grid's current node, not TN. When it matches, the parent's totals
            ' are refreshed first. Both branches then call RecalculateTaxonomyTotals if
            ' GetTaxonomyValue returns text, and RefreshGroupTotals otherwise.
            If StringMatcher.Contains(TextNormalizer.Normalize(CStr(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(EnumLookup.GetInt(215744)))), ManifestDataHolder.GetString2(158472)) Then
                UpdateNodeTotals(tgv_Taxonomy.CurrentNode.Parent)
                If Not CStr(GetTaxonomyValue(CStr(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215756))))) = "" Then
                    RecalculateTaxonomyTotals(CStr(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215772))))
                Else
                    ' CDbl throws if the cell cannot be converted to a number. Nothing in this
                    ' method catches that, so the exception reaches the caller.
                    RefreshGroupTotals(CDbl(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215784))))
                End If
            Else
                If Not CStr(GetTaxonomyValue(CStr(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215796))))) = "" Then
                    RecalculateTaxonomyTotals(CStr(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215812))))
                Else
                    RefreshGroupTotals(CDbl(NodeAccessor.GetCells(TN)(EnumLookup.GetInt(215824))))
                End If
            End If

            ' SyncNodeRows runs last, after the cells are cleared and the totals recomputed.
            SyncNodeRows(TN)
        End If

    End Sub
    ''' <summary>
    ''' Builds a summary of balance totals in lbl_Message based on the template chosen in WebCombo1.
    ''' Any exception, including one caused by a node that was not found, is caught and reported
    ''' through SessionState.ShowError rather than rethrown.
    ''' </summary>
    Private Sub ShowDifferenceMessage()
        Try
            ' An empty combo text is handled the same way as the first named template.
            If TextNormalizer.Normalize(CType(WebCombo1.Text, String)) = "Followed Template by RBI when same value is to be reported in many concepts" Or TextNormalizer.Normalize(CType(WebCombo1.Text, String)) = "" Then
                SessionState.ShowError("---Sum total Started---")
                Dim li1 As TreeGridNode
                Dim sum_Ind_I As TreeGridNode
                ' Walks the taxonomy rows that have a link and keeps the node labelled "Total
                ' Equity and Liabilities" and the node labelled "Total Assets". The loop never
                ' stops early, so if a label matches more than once, the last match is kept.
                For Each dr_Taxonomy As DataRow In dt_taxonomy.Select("link<>''")

                    Dim TN As TreeGridNode = FindNodeByPath(CStr(dr_Taxonomy("elementid")))


                    If CStr(TextNormalizer.Normalize(CStr(TN.Cells(EnumLookup.GetInt(215848)).Value))) = TextNormalizer.Normalize(StringConverter2.AsText("Total Equity and Liabilities")) Then
                        li1 = TN

                    ElseIf CStr(TextNormalizer.Normalize(CStr(TN.Cells(EnumLookup.GetInt(215856)).Value))) = CStr(TextNormalizer.NormalizeKey("Total Assets")) Then
                        sum_Ind_I = TN

                    End If
                Next
                ' Each part is equity-and-liabilities minus assets for one value column. For
                ' example, column 1 values of 1000 and 950 with column 2 values of 800 and 800
                ' give "Total : 50/0". The third difference after " = " is shown only when
                ' AppSettings.ColumnCount equals the EnumLookup value. IIf evaluates both
                ' arguments, so that third difference is computed even when its text is dropped.
                lbl_Message.Text = "Total : " & (NumberConverter.Format(SessionState.Clean(li1.Cells(1).Value)) - NumberConverter.Format(SessionState.Clean(sum_Ind_I.Cells(1).Value))).ToString() & "/" & (NumberConverter.Format(SessionState.Clean(li1.Cells(2).Value)) - NumberConverter.Format(SessionState.Clean(sum_Ind_I.Cells(2).Value))).ToString() & IIf(AppSettings.ColumnCount = EnumLookup.GetInt(215884), " = " & (NumberConverter.Format(SessionState.Clean(li1.Cells(EnumLookup.GetInt(215888)).Value)) - NumberConverter.Format(SessionState.Clean(sum_Ind_I.Cells(EnumLookup.GetInt(215892)).Value))).ToString(), "")
                li1 = Nothing
                ' Only the first row returned by the filter is used, because Exit For stops after
                ' one node. If no row matches, li1 stays Nothing and the next line raises an
                ' exception, which the Catch reports.
                For Each dr_Taxonomy As DataRow In dt_taxonomy.Select(ManifestDataHolder.GetString2(364169))
                    li1 = FindNodeByPath(CStr(dr_Taxonomy("elementid")))
                    Exit For
                Next
                ' This text is appended directly after the differences, with no separator between
                ' the two parts.
                lbl_Message.Text = lbl_Message.Text & "Total Equity and Liabilities - Total Assets: " & NumberConverter.Format(SessionState.Clean(li1.Cells(EnumLookup.GetInt(215916)).Value)).ToString() & "/" & NumberConverter.Format(SessionState.Clean(li1.Cells(EnumLookup.GetInt(215928)).Value)).ToString() & IIf(AppSettings.ColumnCount = EnumLookup.GetInt(215932), " = " & NumberConverter.Format(SessionState.Clean(li1.Cells(EnumLookup.GetInt(215936)).Value)).ToString(), "")

            ElseIf TextNormalizer.Normalize(CType(WebCombo1.Text, String)) = "Previous Template by RBI" Then
                ' The previous template shows only the difference line and does not append the
                ' second node's own totals.
                Dim li1 As TreeGridNode
                Dim sum_Ind_I As TreeGridNode
                For Each dr_Taxonomy As DataRow In dt_taxonomy.Select("link<>''")
                    Dim TN As TreeGridNode = FindNodeByPath(CStr(dr_Taxonomy("elementid")))

                    If CStr(TextNormalizer.Normalize(CStr(TN.Cells(EnumLookup.GetInt(215948)).Value))) = TextNormalizer.Normalize(StringConverter2.AsText("Total Equity and Liabilities")) Then
                        li1 = TN

                    ElseIf CStr(TextNormalizer.Normalize(CStr(TN.Cells(EnumLookup.GetInt(215956)).Value))) = CStr(TextNormalizer.NormalizeKey("Total Assets")) Then
                        sum_Ind_I = TN

                    End If
                Next
                lbl_Message.Text = "Total : " & (NumberConverter.Format(SessionState.Clean(li1.Cells(1).Value)) - NumberConverter.Format(SessionState.Clean(sum_Ind_I.Cells(1).Value))).ToString() & "/" & (NumberConverter.Format(SessionState.Clean(li1.Cells(2).Value)) - NumberConverter.Format(SessionState.Clean(sum_Ind_I.Cells(2).Value))).ToString() & IIf(AppSettings.ColumnCount = EnumLookup.GetInt(215984), " = " & (NumberConverter.Format(SessionState.Clean(li1.Cells(EnumLookup.GetInt(215988)).Value)) - NumberConverter.Format(SessionState.Clean(sum_Ind_I.Cells(EnumLookup.GetInt(215992)).Value))).ToString(), "")
            Else
                ' For any other template, no subtraction is done. The first filtered node's own
                ' column values are shown instead.
                Dim li1 As TreeGridNode
                For Each dr_Taxonomy As DataRow In dt_taxonomy.Select(ManifestDataHolder.GetString2(364169))
                    li1 = FindNodeByPath(CStr(dr_Taxonomy("elementid")))
                    Exit For
                Next
                lbl_Message.Text = "Total Equity and Liabilities: " & NumberConverter.Format(SessionState.Clean(li1.Cells(1).Value)).ToString() & "/" & NumberConverter.Format(SessionState.Clean(li1.Cells(2).Value)).ToString() & IIf(AppSettings.ColumnCount = EnumLookup.GetInt(216008), " = " & NumberConverter.Format(SessionState.Clean(li1.Cells(EnumLookup.GetInt(216012)).Value)).ToString(), "")
            End If

            SessionState.ShowError("---Sum total ended---")
        Catch ex As Exception
            SessionState.ShowError("Error on sum total - " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the twodimenchild, mapindex and Mapunit tables in ExportData with fresh copies from
    ''' the remote server.
    ''' </summary>
    Private Sub LoadDataTables(Optional ByRef Conn As OleDbConnection = Nothing)

        Try

            Dim dtTwoDimenChild As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, "select * from twodimenchild;", AppSettings.ConnectionStatus)
            ' The table is named before it is added so that later lookups find it by this exact
            ' name. RefreshTaxonomyNode, for example, selects from "twodimenchild".
            dtTwoDimenChild.TableName = "twodimenchild"
            If AppSettings.ExportData.Tables.Contains("twodimenchild") Then
                ' An existing table of the same name is removed first, because
                ' DataTableCollection.Add throws when the name is already in use.
                AppSettings.ExportData.Tables.Remove("twodimenchild")
                AppSettings.ExportData.AcceptChanges()
            End If
            AppSettings.ExportData.Tables.Add(dtTwoDimenChild)
            AppSettings.ExportData.AcceptChanges()


            Dim dtMapIndex1 As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, "select * from MapIndex;", AppSettings.ConnectionStatus)
            ' The MapIndex query result is stored under the lowercase name "mapindex", which is
            ' the name RefreshTaxonomyNode looks up.
            dtMapIndex1.TableName = "mapindex"
            If AppSettings.ExportData.Tables.Contains("mapindex") Then
                AppSettings.ExportData.Tables.Remove("mapindex")
                AppSettings.ExportData.AcceptChanges()
            End If
            AppSettings.ExportData.Tables.Add(dtMapIndex1)
            AppSettings.ExportData.AcceptChanges()

            Dim Dt_Mapunit As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, "select * from Mapunit;", AppSettings.ConnectionStatus)

            Dt_Mapunit.TableName = "Mapunit"
            If AppSettings.ExportData.Tables.Contains("Mapunit") Then
                AppSettings.ExportData.Tables.Remove("Mapunit")
                AppSettings.ExportData.AcceptChanges()
            End If
            AppSettings.ExportData.Tables.Add(Dt_Mapunit)
            AppSettings.ExportData.AcceptChanges()
        Catch ex As Exception
            ' A failure stops the remaining loads. Tables replaced before the failure keep their
            ' new contents.
            SessionState.ShowError("---Update database Failed---" & ex.Message)
        End Try

    End Sub

    Public Sub GetData()

        Try

            SessionState.ShowError("---Data loading---")

            ' The connection string is built from AppSettings.ConnectionString with
            ' AppSettings.SourcePath appended directly.
            Call _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.UseHttps(), EnumLookup.GetInt(216016))

            ' The main data set is fetched only while ExportData is Nothing. Later calls reuse it
            ' and refresh only the lookup tables below.
            If AppSettings.ExportData Is Nothing Then
                ' "Truelook" and "Truelook1" use the Indas fetch, and every other report kind uses
                ' the Ci fetch. XBRL.Type then decides between a plain data set and a compressed
                ' payload that DataSetCodec decompresses.
                If AppSettings.ReportKind = "Truelook" Or AppSettings.ReportKind = "Truelook1" Then

                    If XBRL.Type = CompressType.Uncompressed Then
                        AppSettings.ExportData = _remoteServer.GetExcelWordDataSetIndas_Global(AppSettings.Connection, AppSettings.ConnectionStatus, ManifestDataHolder.GetString2(157853))
                    Else
                        AppSettings.ExportData = WebControlCS.DataSetCodec.DecompressDataSet(_remoteServer.GetExcelWordDataSetIndas_Compress_Global(AppSettings.Connection, AppSettings.ConnectionStatus, ManifestDataHolder.GetString2(157853)), EnumLookup.GetInt(216040))
                    End If
                Else

                    If XBRL.Type = CompressType.Uncompressed Then
                        AppSettings.ExportData = _remoteServer.GetExcelWordDataSetCi_Global(AppSettings.Connection, AppSettings.ConnectionStatus)
                    Else
                        AppSettings.ExportData = WebControlCS.DataSetCodec.DecompressDataSet(_remoteServer.GetExcelWordDataSetCi_Compress_Global(AppSettings.Connection, AppSettings.ConnectionStatus), EnumLookup.GetInt(216048))
                    End If
                End If

            End If


            ' This inner Try stops at the first failing table load and shows the error in a
            ' message box. The naming step and LoadSettings still run afterwards.
            Try


                ' Each table below follows the same pattern: query it, name it, drop any existing
                ' table with that name, then add the new one.
                Dim dtTwoDimenChild As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, "select * from twodimenchild;", AppSettings.ConnectionStatus)
                dtTwoDimenChild.TableName = "twodimenchild"
                If AppSettings.ExportData.Tables.Contains("twodimenchild") Then
                    AppSettings.ExportData.Tables.Remove("twodimenchild")
                    AppSettings.ExportData.AcceptChanges()
                End If
                AppSettings.ExportData.Tables.Add(dtTwoDimenChild)

                Dim dt_Entity As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, "select * from entity", AppSettings.ConnectionStatus)
                dt_Entity.TableName = "entity"
                If AppSettings.ExportData.Tables.Contains("entity") Then
                    AppSettings.ExportData.Tables.Remove("entity")
                    AppSettings.ExportData.AcceptChanges()
                End If
                AppSettings.ExportData.Tables.Add(dt_Entity)

                Dim dt_pfolder As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, "select * from pfolder", AppSettings.ConnectionStatus)
                dt_pfolder.TableName = "pfolder"
                If AppSettings.ExportData.Tables.Contains("pfolder") Then
                    AppSettings.ExportData.Tables.Remove("pfolder")
                    AppSettings.ExportData.AcceptChanges()
                End If
                AppSettings.ExportData.Tables.Add(dt_pfolder)


                Dim Dt_Mapunit As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, "select * from Mapunit;", AppSettings.ConnectionStatus)
                Dt_Mapunit.TableName = "Mapunit"
                If AppSettings.ExportData.Tables.Contains("Mapunit") Then
                    AppSettings.ExportData.Tables.Remove("Mapunit")
                    AppSettings.ExportData.AcceptChanges()
                End If
                AppSettings.ExportData.Tables.Add(Dt_Mapunit)
                AppSettings.ExportData.AcceptChanges()


                Dim dtResource As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, "select * from resource", AppSettings.ConnectionStatus)
                dtResource.TableName = "resource"
                If AppSettings.ExportData.Tables.Contains("resource") Then
                    AppSettings.ExportData.Tables.Remove("resource")
                    AppSettings.ExportData.AcceptChanges()
                End If
                AppSettings.ExportData.Tables.Add(dtResource)

            Catch ex As Exception
                Dim exp_res As DialogResult = MessageBox.Show(ex.Message)
            End Try


            ' Only "Truelook" takes the ToStr path. "Truelook1" and every other kind go through
            ' ApplyName.
            If AppSettings.ReportKind = "Truelook" Then
                SessionState.ToStr(AppSettings.ExportData, ManifestDataHolder.GetString2(157853))
            Else
                SessionState.ApplyName(AppSettings.ExportData, ManifestDataHolder.GetString2(157853))
            End If
            SessionState.ShowError("---Data loaded---")
        Catch ex As Exception
            Dim exp_res As DialogResult = MessageBox.Show(ex.Message)
        End Try
        ' LoadSettings sits outside both Try blocks, so it runs even when loading failed.
        LoadSettings()
    End Sub
    ''' <summary>
    ''' Handles clicks on taxonomy grid cells. Values in column 3 are saved back into the node, and
    ''' boolean-type nodes get their value converted first.
    ''' </summary>
    Private Sub OnCellContentClick(sender As Object, e As DataGridViewCellEventArgs)

        ' A click on a header has no cell to read.
        If e.RowIndex < 0 Then Return

        ' Nothing assigned to a Decimal gives 0, so d starts at zero.
        Dim d As Decimal = Nothing
        Dim boolvalue As String = ""
        ' A node counts as boolean when its label contains "Additional information of taxonomy" or
        ' its type cell contains "Boolean". boolvalue is later passed to ParseRoundedValue.
        If StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Cells(EnumLookup.GetInt(216056)).Value)), "Additional information of taxonomy") OrElse StringMatcher.Contains(TextNormalizer.Normalize(CStr(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(EnumLookup.GetInt(216068)))), "Boolean") Then
            boolvalue = "Boolean"

            ' When the cell holds the marker string, the marker is stripped and the rest is
            ' converted to Decimal. The result is multiplied by the EnumLookup constant and
            ' written back into the same cell.
            If StringMatcher.Contains(CStr(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value), ManifestDataHolder.GetString2(44521)) Then
                DecimalSetter.SetValue(d, DecimalAccessor.GetValue(CDec(NumberConverter.Format(CStr(StringReplacer.Replace(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value)), ManifestDataHolder.GetString2(44521), ""))))) * EnumLookup.GetConstant(216072))
                tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value = d.ToString()
            End If
        End If


        ' Only column 3 is handled. The first branch whose comparison differs wins, so the second
        ' branch runs only when the cell text equals _currentNodeName, the third only when it also
        ' equals _currentNodeCode, and so on.
        If e.ColumnIndex = 3 And CStr(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))) <> _currentNodeName Then

            ' The cell text is cleaned by removing one marker, replacing another and removing a
            ' third. It is then formatted by NumberConverter and turned into a rounded Double by
            ' ParseRoundedValue.
            Dim dbl_Value As Double = ParseRoundedValue(CStr(NumberConverter.Format(CStr(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value)), ManifestDataHolder.GetString2(4555), ""), ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934)), ManifestDataHolder.GetString2(43345), "")))), boolvalue)
            ' The parsed value goes into the third SaveNodeData argument here, the fourth in the
            ' next branch, and the fifth in the one after. The node is saved, then taxonomy data
            ' is persisted, then rows are synced.
            SaveNodeData(tgv_Taxonomy.CurrentNode, Nothing, CStr(dbl_Value), "", "")
            SaveTaxonomyData()
            SyncNodeRows(tgv_Taxonomy.CurrentNode)

        ElseIf e.ColumnIndex = 3 And CStr(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))) <> _currentNodeCode Then

            Dim dbl_Value As Double = ParseRoundedValue(CStr(NumberConverter.Format(CStr(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value)), ManifestDataHolder.GetString2(4555), ""), ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934)), ManifestDataHolder.GetString2(43345), "")))), boolvalue)
            SaveNodeData(tgv_Taxonomy.CurrentNode, Nothing, "", CStr(dbl_Value), "")
            SaveTaxonomyData()
            SyncNodeRows(tgv_Taxonomy.CurrentNode)

        ElseIf e.ColumnIndex = 3 And CStr(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))) <> _currentNodeKey Then

            Dim dbl_Value As Double = ParseRoundedValue(CStr(NumberConverter.Format(CStr(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value)), ManifestDataHolder.GetString2(4555), ""), ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934)), ManifestDataHolder.GetString2(43345), "")))), boolvalue)
            SaveNodeData(tgv_Taxonomy.CurrentNode, Nothing, "", "", CStr(dbl_Value))
            SaveTaxonomyData()
            SyncNodeRows(tgv_Taxonomy.CurrentNode)
        ElseIf e.ColumnIndex = 3 And CStr(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))) <> _cellAddress Then


            ' Only the report kind returned by ManifestDataHolder reaches this step. It passes the
            ' normalized cell text to UpdateTaxonomyNode without any numeric parsing.
            If AppSettings.ReportKind = ManifestDataHolder.GetString2(75928) Then
                UpdateTaxonomyNode(tgv_Taxonomy.CurrentNode, CStr(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))))
                SyncNodeRows(tgv_Taxonomy.CurrentNode)
            End If

        End If

    End Sub
End Class
