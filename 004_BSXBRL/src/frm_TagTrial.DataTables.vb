' Loads trial-balance, voucher and account tables from the remote server into the form's datasets,
' keeps the taxonomy tree grid in step with them, and builds the in-memory tables used for
' tallying. GetData fills mdl_ds and mdl_Voucher, or SendOption and SendOption1 replace them.
' BuildTables creates _tallyTable, AuxTable, _tallyTable2 and dt_taxonomy. ReloadTaxonomy and
' UpdateBalances read these tables, so they must be filled first. ReloadTaxonomy swaps a fresh
' mstaccount table into mdl_ds and lets SyncGridValues push changed amounts into the grid.
' UpdateBalances applies rows of amounts to tally nodes, rolls each result into a taxonomy node
' and logs it in _tallyTable.
Imports BSXBRL.XBRL
Imports System.Text
Imports WebControl
Imports AdvancedDataGridView
Imports App
Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared dataset of trial data. ReloadTaxonomy and UpdateBalances expect an mstaccount table
    ''' in it, UpdateBalances also an mstsegment table, and PopulateProductCombo an mstperiod table.
    ''' </summary>
    Public mdl_ds As DataSet


    ''' <summary>
    ''' Replaces the mstaccount table with a fresh query result and recalculates balances only when
    ''' the grid changed. Any exception, including a missing mstaccount table in mdl_ds, is shown as
    ''' a message instead of propagating.
    ''' </summary>
    Private Sub ReloadTaxonomy()
        Try

            _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, AccFileName)
            Dim filedata As Byte() = _remoteServer.GetDataTableNew(Connection, "select a.* from mstaccount  a", ConnectionStatus)
            Dim dt As DataTable
            dt = WebControlCS.DataSetCodec.DecompressDataTable(filedata)
            dt.TableName = "mstaccount"
            ' The old table is snapshotted before it is removed, so SyncGridValues can find
            ' accounts that no longer appear in the new result.
            _dataTableCache = mdl_ds.Tables("mstaccount").Copy()

            ' Only the UID column is kept. ToTable with False keeps duplicate rows, so a UID
            ' listed twice stays twice.
            _dataTableCache = _dataTableCache.DefaultView.ToTable(False, "UID")

            ' Remove must come before Add because a DataSet rejects two tables with the same name.
            mdl_ds.Tables.Remove("mstaccount")
            mdl_ds.Tables.Add(dt)
            ' RecalculateBalances runs only if at least one grid cell was written.
            If SyncGridValues(dt) Then
                RecalculateBalances()
            End If
        Catch ex As Exception
            ShowError(ex.Message & " (Tag Trial)")
        End Try
    End Sub

    ''' <summary>
    ''' Clears PeriodCombo first so repeated calls do not duplicate entries, then adds the cleaned
    ''' PeriodAlias of each mstperiod row in table order.
    ''' </summary>
    Private Sub PopulateProductCombo()
        PeriodCombo.Items.Clear()
        For Each er As DataRow In mdl_ds.Tables("mstperiod").Rows
            PeriodCombo.Items.Add(Clean(er.Item("PeriodAlias")))
        Next
    End Sub

    ''' <summary>
    ''' Pushes per-UID amounts from ent into the taxonomy grid and returns True if any cell was
    ''' written. A UID is handled only when _nodeIndexPaths has an entry for it and
    ''' FindTaxonomyNodeByKey returns a node; all other UIDs are skipped silently.
    ''' </summary>
    Private Function SyncGridValues(ByVal ent As DataTable) As Boolean
        SyncGridValues = False
        For Each er As DataRow In ent.Rows
            If _nodeIndexPaths(er.Item("UID")) IsNot Nothing Then
                Dim enode As TreeGridNode = FindTaxonomyNodeByKey(CStr(er.Item("UID")))
                If enode IsNot Nothing Then
                    ' Compute sums amount over every row of this UID whose ColumnUID equals
                    ' Original, and Current on the next line. For two rows with amounts 100 and 50
                    ' the sum is 150. Compute yields DBNull when no row matches, and the result
                    ' passes through Clean before CDbl. A UID with several rows is recomputed once
                    ' per row.
                    Dim debit As Double = CDbl(Clean(ent.Compute("sum(amount)", "UID='" & ToStr(er.Item("UID")) & "' and ColumnUID=" & Original)))
                    Dim credit As Double = CDbl(Clean(ent.Compute("sum(amount)", "UID='" & ToStr(er.Item("UID")) & "' and ColumnUID=" & Current)))
                    ' The cells are written only when cell 3 or cell 4 differs from the sums, so
                    ' the result stays False when both match.
                    If CDbl(Clean(enode.Cells(3).Value)) <> debit Or CDbl(Clean(enode.Cells(4).Value)) <> credit Then
                        enode.Cells(5).Value = debit
                        enode.Cells(6).Value = credit
                        SyncGridValues = True
                    End If
                End If
            End If
        Next

        ' Second pass: any UID in the pre-reload snapshot that is missing from ent has cells 7 and
        ' 8 blanked, and this also counts as a change.
        For Each er As DataRow In _dataTableCache.Rows
            If ent.Select("UID='" & ToStr(er.Item("UID")) & "'").Length = 0 Then
                If _nodeIndexPaths(er.Item("UID")) IsNot Nothing Then
                    Dim enode As TreeGridNode = FindTaxonomyNodeByKey(CStr(er.Item("UID")))
                    If enode IsNot Nothing Then
                        enode.Cells(7).Value = ""
                        enode.Cells(8).Value = ""
                        SyncGridValues = True
                    End If
                End If
            End If
        Next
    End Function


    ''' <summary>
    ''' Rebuilds mdl_ds and mdl_Voucher from the server. For a Taxonomy-type XBRL the server calls
    ''' return datasets. Otherwise they return compressed bytes that DataSetCodec decompresses. In
    ''' both cases the statutory-details table is then installed under the name mstaccount.
    ''' </summary>
    Public Sub GetData()
        mdl_ds = New DataSet
        mdl_Voucher = New DataSet
        Dim conbld As OleDbConnection = New OleDbConnection(ConnectionString & SourcePath)
        _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, appcode)
        If XBRL.Type = enumType.Taxonomy Then
            mdl_ds = _remoteServer.GetTrialDataSet(Connection, ConnectionStatus)
        Else
            mdl_ds = WebControlCS.DataSetCodec.DecompressDataSet(_remoteServer.GetTrialData(Connection, ConnectionStatus))
        End If

        If XBRL.Type = enumType.Taxonomy Then
            mdl_Voucher = _remoteServer.GetVoucherDataset(Connection, ConnectionStatus)
        Else
            mdl_Voucher = WebControlCS.DataSetCodec.DecompressDataSet(_remoteServer.GetVoucherData(Connection, ConnectionStatus))
        End If

        ' The fetched table is renamed to mstaccount so the rest of the form finds it under that
        ' name. Any existing mstaccount is dropped first, which avoids a duplicate-name error on
        ' Add.
        Dim byFileData As Byte() = _remoteServer.GetDataTableNew(Connection, "mststatutorydetails", ConnectionStatus)
        Dim er As DataTable
        er = WebControlCS.DataSetCodec.DecompressDataTable(byFileData)
        er.TableName = "mstaccount"
        If mdl_ds.Tables.Contains("mstaccount") Then
            mdl_ds.Tables.Remove("mstaccount")
            mdl_ds.AcceptChanges()
        End If
        mdl_ds.Tables.Add(er)
    End Sub

    ''' <summary>
    ''' Replaces mdl_Voucher with a reference to the caller's dataset, without copying it.
    ''' </summary>
    Public Sub SendOption1(ByVal ds As DataSet)
        mdl_Voucher = ds
    End Sub
    ''' <summary>
    ''' Applies each row of dt (instance, CurUID, amount) to its tally node and carries the result
    ''' into the mapped taxonomy node. The cmb_Year text picks the column UID used to filter opening
    ''' balances and the grid column that receives the closing amount. Any other text makes the
    ''' method return without changes.
    ''' </summary>
    Public Sub UpdateBalances(ByVal dt As DataTable)

        Dim openBalMap As Integer = 0
        Dim closingBalMap As Integer = 0
        If cmb_Year.Text = "Balance Sheet" Then
            openBalMap = CInt(Original)
            Dim otherColumn As Integer = CInt(Current)
            closingBalMap = tgv_Taxonomy.Columns("PreviousYear").Index
        ElseIf cmb_Year.Text = "statutory" Then
            openBalMap = CInt(Current)
            Dim otherColumn As Integer = CInt(Original)
            closingBalMap = tgv_Taxonomy.Columns("CurrentYear").Index
        Else
            Exit Sub
        End If

        For Each er As DataRow In dt.Rows
            Dim repNode As TreeGridNode = FindTallyNode(CStr(er.Item("instance")))
            ' If the node's cell 1 matches the row's CurUID, the amount is added to cell 2;
            ' otherwise it is subtracted. For example, cell 2 at 500 with amount 120 becomes 620
            ' or 380.
            If Trim(CStr(repNode.Cells(1).Value)) = er.Item("CurUID") Then
                repNode.Cells(2).Value = Val(repNode.Cells(2).Value) + Val(er.Item("amount"))
            Else
                repNode.Cells(2).Value = Val(repNode.Cells(2).Value) - Val(er.Item("amount"))
                If repNode.Cells(3).Value <> 0 Then
                    repNode.Cells(37).Value = er.Item("CurUID")
                End If
            End If

            ' Only tally nodes whose cell 1 UID exists in mstaccount are carried further. The
            ' first matching account row then locates its mstsegment row by account, source and
            ' target UIDs.
            If mdl_ds.Tables("mstaccount").Select("UID='" & repNode.Cells(1).Value & "'").Length > 0 Then
                Dim er1 As DataRow = mdl_ds.Tables("mstaccount").Select("UID='" & repNode.Cells(1).Value & "'")(0)
                er1 = mdl_ds.Tables("mstsegment").Select("accountUID='" & er1.Item("UID") & "' and sourceUID='" & er1.Item("sourceUID") & "' and TargetUID='" & er1.Item("TargetUID") & "'")(0)
                ' Any failure inside this block, such as no matching schedule row, skips the
                ' current row without a message.
                Try
                    Dim amount As Double = 0
                    Dim nodeLevel As Double = CDbl(LookupSingleValue(CStr(er1.Item("UID")), CStr(er1.Item("TargetUID"))))
                    Dim nodePath As String = CStr(LookupDetailValue(CStr(er1.Item("UID")), CStr(er1.Item("TargetUID"))))
                    Dim targetNode As TreeGridNode = FindTaxonomyNode(nodeLevel, nodePath)
                    Dim openingAmount As Double
                    Dim balanceType As String
                    Dim scheduleRow As DataRow
                    Try
                        ' The opening amount is the sum of _tallyTable entries for this UID and
                        ' target under the opening column. Any failure in Compute or in the
                        ' conversion falls back to 0.
                        openingAmount = CDbl(Clean(_tallyTable.Compute("sum(amount)", "UID='" & er1.Item("UID") & "' and TargetUID='" & er1.Item("TargetUID") & "' and BS_columnUID=" & openBalMap)))
                    Catch ex As Exception
                        openingAmount = 0
                    End Try
                    scheduleRow = ScheduleTable.Select("UID='" & er.Item("instance") & "' and BS_columnUID=" & openBalMap)(0)
                    ' The schedule row's CurUID is mapped from Debit to Dr and from Credit to Cr;
                    ' other values pass through unchanged. This lets it be compared with
                    ' GetBalanceType for the target node.
                    If Trim(CStr(Clean(scheduleRow.Item("CurUID")))) = "Debit" Then
                        balanceType = "Dr"
                    ElseIf Trim(CStr(Clean(scheduleRow.Item("CurUID")))) = "Credit" Then
                        balanceType = "Cr"
                    Else
                        balanceType = CStr(scheduleRow.Item("CurUID"))
                    End If
                    ' When the balance types match, cell 2 is used as is; otherwise its sign is
                    ' flipped. With an opening amount of 1000 and cell 2 at 200, the closing cell
                    ' shows 1200 or 800.
                    If Trim(CStr(GetBalanceType(CInt(Val(targetNode.Tag(0)))))) = Trim(CStr(Clean(balanceType))) Then
                        amount = Val(repNode.Cells(2).Value)
                    Else
                        amount = -Val(repNode.Cells(2).Value)
                    End If
                    targetNode.Cells(closingBalMap).Value = openingAmount + amount
                    ' Each applied amount is appended to _tallyTable, keyed by the schedule row's
                    ' instance, UID, source and target, together with the opening column UID.
                    _tallyTable.Rows.Add(scheduleRow.Item("instance"), scheduleRow.Item("UID"), scheduleRow.Item("sourceUID"), scheduleRow.Item("TargetUID"), amount, openBalMap)
                    LoadAccountByAmount(nodeLevel, 0)
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates empty tables with fixed schemas. _tallyTable logs the amounts applied in
    ''' UpdateBalances, AuxTable and _tallyTable2 hold narrower instance keys, and dt_taxonomy holds
    ''' per-node taxonomy data. Calling it again discards all existing rows.
    ''' </summary>
    Private Sub BuildTables()
        _tallyTable = New DataTable
        Dim newcol4 As DataColumn = _tallyTable.Columns.Add("instance", System.Type.GetType("System.String"))
        Dim newcol0 As DataColumn = _tallyTable.Columns.Add("UID", System.Type.GetType("System.String"))
        Dim newcol3 As DataColumn = _tallyTable.Columns.Add("sourceUID", System.Type.GetType("System.String"))
        Dim newcol5 As DataColumn = _tallyTable.Columns.Add("TargetUID", System.Type.GetType("System.String"))
        Dim newcol7 As DataColumn = _tallyTable.Columns.Add("amount", System.Type.GetType("System.Double"))
        Dim newcol1 As DataColumn = _tallyTable.Columns.Add("BS_columnUID", System.Type.GetType("System.Double"))
        _tallyTable.AcceptChanges()

        AuxTable = New DataTable
        Dim newcol40 As DataColumn = AuxTable.Columns.Add("instance", System.Type.GetType("System.String"))
        Dim newcol10 As DataColumn = AuxTable.Columns.Add("UID", System.Type.GetType("System.String"))
        Dim newcol30 As DataColumn = AuxTable.Columns.Add("sourceUID", System.Type.GetType("System.String"))
        Dim newcol50 As DataColumn = AuxTable.Columns.Add("TargetUID", System.Type.GetType("System.String"))
        Dim newcol70 As DataColumn = AuxTable.Columns.Add("BS_columnUID", System.Type.GetType("System.Double"))

        _tallyTable2 = New DataTable  'To get the instance template names
        Dim newcol41 As DataColumn = _tallyTable2.Columns.Add("instance", System.Type.GetType("System.String"))
        Dim newcol51 As DataColumn = _tallyTable2.Columns.Add("BS_columnUID", System.Type.GetType("System.Double"))
        _tallyTable2.AcceptChanges()

        ' _nodeCounter restarts at 2 each time the tables are rebuilt.
        _nodeCounter = 2
        dt_taxonomy = New DataTable
        Dim newcol46 As DataColumn = dt_taxonomy.Columns.Add("FullUID", System.Type.GetType("System.Double"))
        Dim newcol47 As DataColumn = dt_taxonomy.Columns.Add("targetNameSpace", System.Type.GetType("System.Double"))
        Dim newcol48 As DataColumn = dt_taxonomy.Columns.Add("TreeNameSpace", System.Type.GetType("System.Double"))
        Dim newcol49 As DataColumn = dt_taxonomy.Columns.Add("TreeColumnValue", System.Type.GetType("System.Double"))
        Dim newcolUID As DataColumn = dt_taxonomy.Columns.Add("UID", System.Type.GetType("System.String"))
        Dim newcolSource As DataColumn = dt_taxonomy.Columns.Add("sourceUID", System.Type.GetType("System.String"))
        Dim newcolTarget As DataColumn = dt_taxonomy.Columns.Add("TargetUID", System.Type.GetType("System.String"))
        Dim newcolAccount As DataColumn = dt_taxonomy.Columns.Add("accountUID", System.Type.GetType("System.String"))
        Dim newcolSharing As DataColumn = dt_taxonomy.Columns.Add("sharingRow", System.Type.GetType("System.String"))
        Dim newcolColumn As DataColumn = dt_taxonomy.Columns.Add("BalanceSheet_columnUID", System.Type.GetType("System.String"))
        Dim newcolOrder As DataColumn = dt_taxonomy.Columns.Add("order", System.Type.GetType("System.String"))
        Dim newcolAmount As DataColumn = dt_taxonomy.Columns.Add("amount", System.Type.GetType("System.Double"))
        Dim newcolDescription As DataColumn = dt_taxonomy.Columns.Add("Description", System.Type.GetType("System.String"))
        dt_taxonomy.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Replaces mdl_ds with a reference to the caller's dataset. Later code expects the table names
    ''' that GetData produces, such as mstaccount.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet)
        mdl_ds = ds
    End Sub

    ''' <summary>
    ''' Writes a fixed string of tags to file01.txt in the application startup folder, overwriting
    ''' any existing file. Any error is swallowed.
    ''' </summary>
    Private Sub WriteReport()
        Try
            Dim sr As StringBuilder = New StringBuilder()
            ' Append returns the same builder, so sr1 to sr3 all refer to sr, and the text builds
            ' up in call order.
            Dim sr1 As StringBuilder = sr.Append("<trialbalance>")
            Dim sr2 As StringBuilder = sr.Append("<Account>")
            Dim sr3 As StringBuilder = sr.Append("</trialbalance>")

            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\file01.txt")
            objWriter.Write(sr.ToString)

            objWriter.Close()
            objWriter.Dispose()

        Catch Ex As Exception
        End Try

    End Sub
End Class
