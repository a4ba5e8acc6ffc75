' Handles the trial-balance and taxonomy grids on the form: it saves cell edits to the database,
' deletes and checks node subtrees, imports data carried over from the previous year, and keeps
' column widths in step with the splitter. Each database write goes through _remoteServer using
' AppSettings.Connection, and AppSettings.ConnectionStatus is then read as the error text. Each
' node is identified by a value read through NodeAccessor.GetCells, and that value is used to
' filter the in-memory tables of MainDataSet. A successful save replaces a table in MainDataSet
' (ReloadTaxonomyData), so grid lookups made afterwards see the stored value.
Imports System.IO
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks a node's subtree depth-first. A child that fails ends the check at once with the
    ''' keyed flag. Only when every child passes is the node's own row tested in both the schema
    ''' table and the trial table.
    ''' </summary>
    Private Function NodeHasTrialData(ByVal node As TreeGridNode) As Boolean
        Dim result As Boolean
        For Each child As TreeGridNode In node.Nodes
            ' Children are visited in order and each recursive call reruns the same two table
            ' lookups for that child, so deep trees cost one pair of DataTable.Select calls per
            ' node.
            result = NodeHasTrialData(child)
            If Not result Then
                Return ManifestKeyHolder.GetInt(360636) <> 0
            End If
        Next

        Dim schemaTable As DataTable = MainDataSet.Tables(ManifestDataHolder.GetString2(466528))
        Dim schemaFilter As String = ManifestDataHolder.GetString2(28053)
        Dim schemaCells As Object = NodeAccessor.GetCells(node)
        ' Takes a column from a chosen row of the schema rows that match this node's key, cleans
        ' and normalizes it, and compares it with a fixed string. isMatched is true when the
        ' comparison result equals the keyed constant.
        Dim isMatched As Boolean = App.StringComparer.CompareString(TextNormalizer.Normalize(SessionState.Clean(schemaTable.Select(schemaFilter & CStr(schemaCells(ManifestKeyHolder.GetInt(360648))))(ManifestKeyHolder.GetInt(360652))(ManifestDataHolder.GetString2(79502)))), ManifestDataHolder.GetString2(217964), ManifestKeyHolder.GetInt(360656) <> 0) = ManifestKeyHolder.GetInt(360660)

        Dim trialTable As DataTable = MainDataSet.Tables(ManifestDataHolder.GetString2(12130))
        Dim trialFilter As String = ManifestDataHolder.GetString2(12716)
        Dim trialCells As Object = NodeAccessor.GetCells(node)
        ' Both conditions must hold: the schema value matched and the number of trial rows for
        ' this node equals the keyed count. And evaluates both sides, so the trial Select always
        ' runs.
        If isMatched And trialTable.Select(trialFilter & SessionState.ToStr(trialCells(ManifestKeyHolder.GetInt(360672))) & ManifestDataHolder.GetString2(12688)).Length = ManifestKeyHolder.GetInt(360676) Then
            result = ManifestKeyHolder.GetInt(360680) <> 0
        Else
            result = ManifestKeyHolder.GetInt(360684) <> 0
        End If
        Return result
    End Function

    ''' <summary>
    ''' Works bottom-up: every child subtree is removed before the node itself, so no parent row is
    ''' ever removed while its children are still in the database. The first child that fails stops
    ''' the walk, and later siblings and the parent are left untouched.
    ''' </summary>
    Private Function DeleteNodeAndChildren(ByVal node As TreeGridNode) As Boolean
        Dim result As Boolean
        Dim sql As String
        For Each child As TreeGridNode In node.Nodes
            result = DeleteNodeAndChildren(child)
            If Not result Then
                Return ManifestKeyHolder.GetInt(360688) <> 0
            End If
        Next

        Dim nodeCells As Object = NodeAccessor.GetCells(node)
        ' Single quotes in the node key are doubled so the value cannot end the SQL string literal
        ' early.
        sql = ManifestDataHolder.GetString2(466559) & Replace(CStr(nodeCells(ManifestKeyHolder.GetInt(360700))), "'", "''")
        Dim affected As Object = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing)
        ' A non-empty ConnectionStatus after the call is taken as the failure signal and shown to
        ' the user. The affected-row count is not consulted.
        If AppSettings.ConnectionStatus <> "" Then
            Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            result = ManifestKeyHolder.GetInt(360708) <> 0
        Else
            result = ManifestKeyHolder.GetInt(360712) <> 0
        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs after a taxonomy cell edit is committed. It writes to the database only when the edited
    ''' column is the keyed one and the cleaned new text, compared with _currentCellText, does not
    ''' give the keyed result. Errors are swallowed, so a failed save leaves the grid as edited.
    ''' </summary>
    Private Sub OnTaxonomyCellClick2(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles tgv_Taxonomy.CellEndEdit
        Try
            If e.ColumnIndex = ManifestKeyHolder.GetInt(360716) And App.StringComparer.CompareString(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))), _currentCellText, ManifestKeyHolder.GetInt(360720) <> 0) <> ManifestKeyHolder.GetInt(360724) Then
                SaveNodeToDatabase(tgv_Taxonomy.CurrentNode, StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills one node's value cell from the cached value table, matching on the node's key cell.
    ''' When there are too few matches the cell is set to an empty string, so stale text from an
    ''' earlier load does not stay behind.
    ''' </summary>
    Private Sub LoadNodeCellValue(ByRef node As TreeGridNode)
        Try
            Dim valueTable As DataTable = MainDataSet.Tables(ManifestDataHolder.GetString2(392450))
            Dim valueFilter As String = ManifestDataHolder.GetString2(219394)
            Dim nodeCells As Object = NodeAccessor.GetCells(node)
            Dim rows() As DataRow = valueTable.Select(valueFilter & SessionState.ToStr(nodeCells(ManifestKeyHolder.GetInt(360736))) & ManifestDataHolder.GetString2(12688))
            ' The first qualifying row supplies the value. Duplicate rows for the same key are
            ' ignored.
            If rows.Length > ManifestKeyHolder.GetInt(360740) Then
                node.Cells(ManifestKeyHolder.GetInt(360744)).Value = SessionState.Clean(rows(ManifestKeyHolder.GetInt(360748))(ManifestDataHolder.GetString2(219421)))
            Else
                node.Cells(ManifestKeyHolder.GetInt(360752)).Value = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the cached value table with a fresh copy from the database, under the same table
    ''' name.
    ''' </summary>
    Private Sub ReloadTaxonomyData()
        Try
            Dim valueTable As New DataTable
            _remoteServer.GetDataTable(AppSettings.Connection, ManifestDataHolder.GetString2(466638), AppSettings.ConnectionStatus, valueTable, ManifestDataHolder.GetString2(392450))
            ' The old table must be removed before the new one is added, because a DataSet cannot
            ' hold two tables with the same name. If Remove throws, the Add is skipped and the old
            ' table stays.
            MainDataSet.Tables.Remove(ManifestDataHolder.GetString2(392450))
            MainDataSet.Tables.Add(valueTable)
            TableCleaner.Clean(MainDataSet)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes one node's value to the database. The connection is opened first, so this can be
    ''' called on its own from a menu handler or from the edit handler.
    ''' </summary>
    Private Sub SaveNodeToDatabase(ByVal node As TreeGridNode, ByVal value As String)
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(360756))
        Dim nodeCells As Object = NodeAccessor.GetCells(node)
        ' The statement is built from fixed fragments. The new value and the node key are each
        ' quote-escaped, so text such as O'Brien is stored as O''Brien inside the literal.
        Dim sql As String = ManifestDataHolder.GetString2(466691) & Replace(SessionState.ToStr(value), "'", "''") & ManifestDataHolder.GetString2(378001) & Replace(SessionState.ToStr(nodeCells(ManifestKeyHolder.GetInt(360788))), "'", "''") & ManifestDataHolder.GetString2(12688)
        ' Success is either more affected rows than the keyed threshold or a ConnectionStatus that
        ' compares equal to an empty string. Or evaluates both sides. On success the cache is
        ' refreshed and the method returns before the failure path.
        If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing)) > ManifestKeyHolder.GetInt(360796) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(360800) <> 0) = ManifestKeyHolder.GetInt(360804) Then
            ReloadTaxonomyData()
            Return
        End If
        ' On failure the error is shown and the grid cell is blanked, so the grid does not show a
        ' value that was not stored.
        Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
        node.Cells(ManifestKeyHolder.GetInt(360808)).Value = ""
    End Sub

    ''' <summary>
    ''' Clears the stored value first and then blanks the visible cell. The blank happens even if
    ''' the save failed.
    ''' </summary>
    Private Sub ClearNodeCell(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveNoteNoToolStripMenuItem.Click
        SaveNodeToDatabase(tgv_Taxonomy.CurrentNode, "")
        tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(360812)).Value = ""
    End Sub

    ''' <summary>
    ''' Moves the grid's current cell to the keyed column of the selected node and writes a fixed
    ''' entry to the event log.
    ''' </summary>
    Private Sub ShowNodeInfo(ByVal sender As Object, ByVal e As EventArgs) Handles AddNoteNoToolStripMenuItem.Click
        tgv_Taxonomy.CurrentCell = tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(360816))
        App.EventLog.Write(ManifestDataHolder.GetString2(364970))
    End Sub

    ''' <summary>
    ''' Imports the previous year's trial and link data into the current year. It runs only after
    ''' the user confirms, AppSettings.Original reaches the keyed threshold, and the company's data
    ''' file for the current year exists. If any of these fails, nothing happens and no message is
    ''' shown.
    ''' </summary>
    Private Sub RunTrialImport(ByVal sender As Object, ByVal e As EventArgs)
        Dim importData As DataSet
        Dim settingsConnection As String
        Dim importConnection As String
        Dim command As OleDbCommand
        Dim sourceRow As DataRow
        If MessageBox.Show(ManifestDataHolder.GetString2(466768), ManifestDataHolder.GetString2(38960), CType(ManifestKeyHolder.GetInt(360820), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(360824), MessageBoxIcon)) = ManifestKeyHolder.GetInt(360828) Then
            If NumberConverter.Format(AppSettings.Original) >= ManifestKeyHolder.GetConstant(360832) Then
                If File.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(58025) & TextConverter.Normalize(AppSettings.Current) & ManifestDataHolder.GetString2(58046) & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517)) Then
                    _remoteServer.ImportSettingsFromPreviousYear(AppSettings.Connection, AppSettings.Current, AppSettings.ConnectionStatus)
                    mdl_year = CDec(AppSettings.Current)
                    importData = New DataSet
                    ' Builds the import connection string by swapping the Original year for the
                    ' Current year, each wrapped in the same fixed delimiters. Only occurrences
                    ' that carry both delimiters are replaced.
                    settingsConnection = Replace(AppSettings.ConnectionString, ManifestDataHolder.GetString2(80682) & AppSettings.Original & ManifestDataHolder.GetString2(43345), ManifestDataHolder.GetString2(80682) & AppSettings.Current & ManifestDataHolder.GetString2(43345))
                    importConnection = ""
                    ' importConnection starts empty and is then used by InitialiseConn and
                    ' GetImportData to reach the company's current-year data file.
                    _remoteServer.InitialiseConn(importConnection, settingsConnection & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(360868))
                    importData = _remoteServer.GetImportData(importConnection, AppSettings.Current, AppSettings.ConnectionStatus)

                    ' Each of these two statements is scoped to the Current value and runs before
                    ' any rows are inserted. A failure is only shown, and the import carries on.
                    If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(466912) & Replace(AppSettings.Current, "'", "''"), AppSettings.ConnectionStatus, Nothing)) > ManifestKeyHolder.GetInt(360872) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(360876) <> 0) = ManifestKeyHolder.GetInt(360880)) Then
                        Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(466977) & Replace(AppSettings.Current, "'", "''"), AppSettings.ConnectionStatus, Nothing)) > ManifestKeyHolder.GetInt(360884) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(360888) <> 0) = ManifestKeyHolder.GetInt(360892)) Then
                        Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If

                    ' The progress total is the sum of the row counts of the two import tables,
                    ' for example 120 trial rows plus 45 link rows gives 165.
                    SessionState.ShowProgress(ManifestKeyHolder.GetInt(360896), importData.Tables(ManifestKeyHolder.GetInt(360900)).Rows.Count + importData.Tables(ManifestKeyHolder.GetInt(360904)).Rows.Count)

                    ' OleDb parameters are bound by position, not by name, so the order of these
                    ' Add calls must match the placeholder order in the insert text set inside the
                    ' loop.
                    command = New OleDbCommand
                    Dim parameter1 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(329971), CType(ManifestKeyHolder.GetInt(360908), OleDbType))
                    Dim parameter2 As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(37901), CType(ManifestKeyHolder.GetInt(360912), OleDbType))
                    Dim parameter3 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(330705), CType(ManifestKeyHolder.GetInt(360916), OleDbType))
                    Dim parameter4 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(28440), CType(ManifestKeyHolder.GetInt(360920), OleDbType))
                    Dim parameter5 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(131109), CType(ManifestKeyHolder.GetInt(360924), OleDbType))
                    Dim parameter6 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(37937), CType(ManifestKeyHolder.GetInt(360928), OleDbType))

                    For Each sourceRow In importData.Tables(ManifestDataHolder.GetString2(12130)).Rows
                        SessionState.ToStr(ManifestDataHolder.GetString2(467052) & SessionState.Clean(sourceRow(ManifestDataHolder.GetString2(135666))).Substring(ManifestKeyHolder.GetInt(360932)).Substring(ManifestKeyHolder.GetInt(360936), SessionState.Clean(sourceRow(ManifestDataHolder.GetString2(135666))).Substring(ManifestKeyHolder.GetInt(360940)).IndexOf(ManifestDataHolder.GetString2(12799))) & ManifestDataHolder.GetString2(26516), ManifestKeyHolder.GetInt(360944), ManifestKeyHolder.GetInt(360948))
                        command.Parameters(ManifestDataHolder.GetString2(329971)).Value = SessionState.Clean(sourceRow(ManifestDataHolder.GetString2(218258)))
                        command.Parameters(ManifestDataHolder.GetString2(37901)).Value = SessionState.Clean(sourceRow(ManifestDataHolder.GetString2(135666)))
                        command.Parameters(ManifestDataHolder.GetString2(330705)).Value = SessionState.Clean(sourceRow(ManifestDataHolder.GetString2(219197)))
                        command.Parameters(ManifestDataHolder.GetString2(28440)).Value = SessionState.Clean(sourceRow(ManifestDataHolder.GetString2(28060)))
                        command.Parameters(ManifestDataHolder.GetString2(131109)).Value = SessionState.Clean(sourceRow(ManifestDataHolder.GetString2(21383)))
                        ' This parameter holds a numeric value, so it is passed through
                        ' NumberConverter.Format. The other five are passed as cleaned values.
                        command.Parameters(ManifestDataHolder.GetString2(37937)).Value = NumberConverter.Format(SessionState.Clean(sourceRow(ManifestDataHolder.GetString2(45848))))
                        command.CommandText = ManifestDataHolder.GetString2(392869)
                        ' The parameters are serialized by SessionState.GetParameterBytes and sent
                        ' with the command text. Unlike the other checks, only the affected count
                        ' is tested here, and a failed row shows a message and the loop moves on
                        ' to the next row.
                        If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, command.CommandText, AppSettings.ConnectionStatus, SessionState.GetParameterBytes(command)) > ManifestKeyHolder.GetInt(360952)) Then
                            Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If
                    Next

                    ' A new command is built for the link rows. Its fourteen parameters are also
                    ' positional, each given a keyed type and size, except the last three, which
                    ' start as empty strings and are set for each row.
                    command = New OleDbCommand
                    Dim parameter7 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(329971), CType(ManifestKeyHolder.GetInt(360960), OleDbType), ManifestKeyHolder.GetInt(360964))
                    Dim parameter8 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(432644), CType(ManifestKeyHolder.GetInt(360968), OleDbType), ManifestKeyHolder.GetInt(360972))
                    Dim parameter9 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(267096), CType(ManifestKeyHolder.GetInt(360976), OleDbType), ManifestKeyHolder.GetInt(360980))
                    Dim parameter10 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(390519), CType(ManifestKeyHolder.GetInt(360984), OleDbType), ManifestKeyHolder.GetInt(360988))
                    Dim parameter11 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(390544), CType(ManifestKeyHolder.GetInt(360992), OleDbType), ManifestKeyHolder.GetInt(360996))
                    Dim parameter12 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(390569), CType(ManifestKeyHolder.GetInt(361000), OleDbType), ManifestKeyHolder.GetInt(361004))
                    Dim parameter13 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(131109), CType(ManifestKeyHolder.GetInt(361008), OleDbType), ManifestKeyHolder.GetInt(361012))
                    Dim parameter14 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(37937), CType(ManifestKeyHolder.GetInt(361016), OleDbType), ManifestKeyHolder.GetInt(361020))
                    Dim parameter15 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(438267), CType(ManifestKeyHolder.GetInt(361024), OleDbType), ManifestKeyHolder.GetInt(361028))
                    Dim parameter16 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(438284), CType(ManifestKeyHolder.GetInt(361032), OleDbType), ManifestKeyHolder.GetInt(361036))
                    Dim parameter17 As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(432671), CType(ManifestKeyHolder.GetInt(361040), OleDbType), ManifestKeyHolder.GetInt(361044))
                    Dim parameter18 As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(467101), "")
                    Dim parameter19 As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(467118), "")
                    Dim parameter20 As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(390588), "")

                    For Each linkRow As DataRow In importData.Tables(ManifestDataHolder.GetString2(458708)).Rows
                        SessionState.ToStr(ManifestDataHolder.GetString2(467135) & SessionState.Clean(linkRow(ManifestDataHolder.GetString2(218258))) & ManifestDataHolder.GetString2(26516), ManifestKeyHolder.GetInt(361048), ManifestKeyHolder.GetInt(361052))
                        command.Parameters(ManifestDataHolder.GetString2(329971)).Value = SessionState.Clean(linkRow(ManifestDataHolder.GetString2(218258)))
                        command.Parameters(ManifestDataHolder.GetString2(432644)).Value = SessionState.Clean(linkRow(ManifestDataHolder.GetString2(432428)))
                        command.Parameters(ManifestDataHolder.GetString2(267096)).Value = SessionState.Clean(linkRow(ManifestDataHolder.GetString2(128399)))
                        command.Parameters(ManifestDataHolder.GetString2(390519)).Value = SessionState.Clean(linkRow(ManifestDataHolder.GetString2(390365)))
                        command.Parameters(ManifestDataHolder.GetString2(390544)).Value = SessionState.Clean(linkRow(ManifestDataHolder.GetString2(218176)))
                        command.Parameters(ManifestDataHolder.GetString2(390569)).Value = SessionState.Clean(linkRow(ManifestDataHolder.GetString2(79502)))
                        ' The numeric columns are formatted with NumberConverter.Format before
                        ' binding, and the text columns are only cleaned.
                        command.Parameters(ManifestDataHolder.GetString2(131109)).Value = NumberConverter.Format(SessionState.Clean(linkRow(ManifestDataHolder.GetString2(21383))))
                        command.Parameters(ManifestDataHolder.GetString2(37937)).Value = NumberConverter.Format(SessionState.Clean(linkRow(ManifestDataHolder.GetString2(45848))))
                        command.Parameters(ManifestDataHolder.GetString2(438267)).Value = SessionState.Clean(linkRow(ManifestDataHolder.GetString2(432453)))
                        command.Parameters(ManifestDataHolder.GetString2(438284)).Value = SessionState.Clean(linkRow(ManifestDataHolder.GetString2(458796)))
                        command.Parameters(ManifestDataHolder.GetString2(432671)).Value = SessionState.Clean(linkRow(ManifestDataHolder.GetString2(432468)))
                        command.Parameters(ManifestDataHolder.GetString2(467101)).Value = NumberConverter.Format(SessionState.Clean(linkRow(ManifestDataHolder.GetString2(19812))))
                        command.Parameters(ManifestDataHolder.GetString2(467118)).Value = NumberConverter.Format(SessionState.Clean(linkRow(ManifestDataHolder.GetString2(21098))))
                        command.Parameters(ManifestDataHolder.GetString2(390588)).Value = NumberConverter.Format(SessionState.Clean(linkRow(ManifestDataHolder.GetString2(148082))))
                        command.CommandText = ManifestDataHolder.GetString2(467172)
                        ' Same success test as SaveNodeToDatabase: affected count above the
                        ' threshold, or a status that compares equal to an empty string. A failure
                        ' is reported with MsgBox and does not stop the loop.
                        If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, command.CommandText, AppSettings.ConnectionStatus, SessionState.GetParameterBytes(command))) > ManifestKeyHolder.GetInt(361056) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(361060) <> 0) = ManifestKeyHolder.GetInt(361064)) Then
                            Dim answer As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, CType(ManifestKeyHolder.GetInt(361068), MsgBoxStyle))
                        End If
                    Next

                    ' The progress display is hidden and the form is refreshed only after both
                    ' loops have finished.
                    SessionState.HideProgress()
                    OnRefreshClick(Nothing, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reflows column widths whenever the splitter moves. While _isLoading is set, it also writes
    ''' the splitter distance to a file under the application path.
    ''' </summary>
    Private Sub ResizeGridColumns(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If _isLoading Then
            Try
                Dim writer As New StreamWriter(AppPaths2.GetPath() & ManifestDataHolder.GetString2(460796), ManifestKeyHolder.GetInt(361072) <> 0)
                writer.WriteLine(SplitContainer1.SplitterDistance.ToString())
                writer.Flush()
                writer.Close()
            Catch ex As Exception
            End Try
        End If
        Try
            ' Each taxonomy column gets a keyed share of Panel2's width after a keyed margin is
            ' subtracted. For example, a panel 1000 wide with margin m and share f gives
            ' CInt((1000 - m) * f).
            tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(361076)).Width = CInt((SplitContainer1.Panel2.Width - ManifestKeyHolder.GetInt(361080)) * ManifestKeyHolder.GetConstant(361084))
            tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(361092)).Width = CInt((SplitContainer1.Panel2.Width - ManifestKeyHolder.GetInt(361096)) * ManifestKeyHolder.GetConstant(361100))
            tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(361108)).Width = CInt((SplitContainer1.Panel2.Width - ManifestKeyHolder.GetInt(361112)) * ManifestKeyHolder.GetConstant(361116))
            tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(361124)).Width = CInt((SplitContainer1.Panel2.Width - ManifestKeyHolder.GetInt(361128)) * ManifestKeyHolder.GetConstant(361132))
            ' The tally layout depends on whether the keyed column is visible. Either way the last
            ' column set takes whatever width the other columns leave.
            If tgv_Tally.Columns(ManifestKeyHolder.GetInt(361140)).Visible Then
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361144)).Width = ManifestKeyHolder.GetInt(361148)
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361152)).Width = CInt((SplitContainer1.Panel1.Width - ManifestKeyHolder.GetInt(361156)) * ManifestKeyHolder.GetConstant(361160))
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361168)).Width = ManifestKeyHolder.GetInt(361172)
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361176)).Width = CInt((SplitContainer1.Panel1.Width - ManifestKeyHolder.GetInt(361180)) * ManifestKeyHolder.GetConstant(361184))
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361192)).Width = ManifestKeyHolder.GetInt(361196)
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361200)).Width = CInt((SplitContainer1.Panel1.Width - ManifestKeyHolder.GetInt(361204)) * ManifestKeyHolder.GetConstant(361208))
                ' The remainder column is the panel width minus the margin minus the sum of the
                ' six other widths just set. This is why it must be assigned last.
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361216)).Width = SplitContainer1.Panel1.Width - ManifestKeyHolder.GetInt(361220) - (tgv_Tally.Columns(ManifestKeyHolder.GetInt(361224)).Width + tgv_Tally.Columns(ManifestKeyHolder.GetInt(361228)).Width + tgv_Tally.Columns(ManifestKeyHolder.GetInt(361232)).Width + tgv_Tally.Columns(ManifestKeyHolder.GetInt(361236)).Width + tgv_Tally.Columns(ManifestKeyHolder.GetInt(361240)).Width + tgv_Tally.Columns(ManifestKeyHolder.GetInt(361244)).Width)
            Else
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361248)).Width = ManifestKeyHolder.GetInt(361252)
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361256)).Width = CInt((SplitContainer1.Panel1.Width - ManifestKeyHolder.GetInt(361260)) * ManifestKeyHolder.GetConstant(361264))
                ' With the column hidden, only two columns are sized first, and this one takes the
                ' remainder the same way.
                tgv_Tally.Columns(ManifestKeyHolder.GetInt(361272)).Width = SplitContainer1.Panel1.Width - ManifestKeyHolder.GetInt(361276) - (tgv_Tally.Columns(ManifestKeyHolder.GetInt(361280)).Width + tgv_Tally.Columns(ManifestKeyHolder.GetInt(361284)).Width)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Expands every node under the selected tally node. Any error, including having no node
    ''' selected, is ignored.
    ''' </summary>
    Private Sub OnTallyRowClick(ByVal sender As Object, ByVal e As EventArgs) Handles ExpandAllToolStripMenuItem1.Click
        Try
            ExpandNodesRecursive(tgv_Tally.CurrentNode)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the node selector for the selected tally node, passing the shared dataset, the node's
    ''' code, a lookup table, the combo selection and the node path table. The dialog result is not
    ''' examined.
    ''' </summary>
    Private Sub SelectTallyNode(ByVal sender As Object, ByVal e As EventArgs) Handles AddToolStripMenuItem.Click
        If tgv_Tally.CurrentNode IsNot Nothing Then
            Dim selector As New Frm_NewSelectNode2013
            selector.SendOption(MainDataSet, GetNodeCode(tgv_Tally.CurrentNode), MainDataSet.Tables(ManifestDataHolder.GetString2(26277)), ComboSelection.GetSelection(WebCombo1), ht_TaxonomyNodePath)
            Dim result As DialogResult = selector.ShowDialog()
            ' The auto-save follow-up runs only if IsAutoSave is set when the dialog closes. The
            ' flag is reset before the mapping is applied, and TemplateName and OutputFile are
            ' cleared afterwards, even if ApplyNodeMapping throws.
            If AppSettings.IsAutoSave Then
                AppSettings.IsAutoSave = ManifestKeyHolder.GetInt(361288) <> 0
                ' _nodeIndexPaths is keyed by template name. A missing entry gives Nothing, which
                ' CStr turns into an empty string.
                Dim nodePath As String = CStr(_nodeIndexPaths(AppSettings.TemplateName))
                Try
                    ApplyNodeMapping(nodePath, AppSettings.TemplateName, ManifestKeyHolder.GetInt(361292) <> 0, ManifestKeyHolder.GetInt(361296) <> 0)
                Catch ex As Exception
                End Try
                AppSettings.TemplateName = ""
                AppSettings.OutputFile = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the trial tree and then refreshes cell values starting from the first root node of
    ''' the taxonomy grid. The progress maximum is the number of entries in _nodeIndexPaths.
    ''' </summary>
    Private Sub RefreshTrialTree2(ByVal sender As Object, ByVal e As EventArgs)
        Try
            SessionState.ShowProgress(ManifestKeyHolder.GetInt(361300), _nodeIndexPaths.Count)
            FillTrialTree()
            RefreshNodeCells(tgv_Taxonomy.Nodes(ManifestKeyHolder.GetInt(361304)))
            SessionState.HideProgress()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' ShowDialog is modal, so the data reload and tree rebuild run only after the customization
    ''' form closes. Any changes it made to the shared MainDataSet are then reloaded.
    ''' </summary>
    Private Sub OpenCustomization(ByVal sender As Object, ByVal e As EventArgs)
        Dim customization As New frm_Customization
        customization.SendOption(MainDataSet)
        Dim result As DialogResult = customization.ShowDialog()
        GetData()
        LoadTaxonomyTree()
        Dim expanded As Boolean = tgv_Taxonomy.Nodes(ManifestKeyHolder.GetInt(361308)).Expand()
    End Sub

    ''' <summary>
    ''' Moves the current cell to the keyed column of the selected node and writes the same fixed
    ''' event-log entry as ShowNodeInfo.
    ''' </summary>
    Private Sub CopyTaxonomyCell(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem9.Click
        tgv_Taxonomy.CurrentCell = tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(361312))
        App.EventLog.Write(ManifestDataHolder.GetString2(364970))
    End Sub

    ''' <summary>
    ''' Clears the stored value and blanks the keyed cell, in the same order as ClearNodeCell.
    ''' </summary>
    Private Sub ClearTaxonomyCell(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem10.Click
        SaveNodeToDatabase(tgv_Taxonomy.CurrentNode, "")
        tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(361316)).Value = ""
    End Sub

    Public Delegate Sub DoProcess()

End Class
