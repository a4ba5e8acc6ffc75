Imports unvell.ReoGrid

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' SaveRecords writes the form's tables to the database through _remoteServer, and the branch
    ''' it takes depends on _viewMode. In the first branch it runs one statement built from
    ''' OperatorId, _reportCode and CurrentRound. It then writes each SourceTable row with one
    ''' reused parameterised command, runs one statement per SelectedKeys entry, and writes each
    ''' DetailTable row with a second parameter set. In the other branch it derives ComboValue from
    ''' ComboBox2, runs one combined statement and calls AppendGridRows, then adds a built row to
    ''' ResultTable and writes every row of that table. Progress bars and message boxes appear only
    ''' while App.AppSettings.EmptyText is empty, and both branches end with UpdateMenuColors.
    ''' InsertComboItems separately writes one row per ComboBox2 data-source item and then resets
    ''' IsInitialised.
    ''' </summary>
    Private Sub SaveRecords()
        ' One command object serves every write in this method, but it is never executed directly.
        ' Its CommandText and its parameters, flattened by ParametersToStringArray, are handed to
        ' ExecuteNonQuery2017 instead.
        Dim cmd As OleDbCommand = App.CommandFactory.CreateCommand()
        ' The connection is set up before either branch, so every statement below runs against it.
        _remoteServer.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.SourcePath, App.AppPaths2.DatabasePath(), App.EnumLookup.GetInt(413472))
        ' newRow is only filled in the second branch, where the built ResultTable row is created.
        Dim newRow As DataRow
        If _viewMode = App.EnumLookup.GetInt(413476) Then
            ' A statement counts as successful when its returned count exceeds a looked-up
            ' threshold, or when the status text read after the call passes the empty-string
            ' comparison. Otherwise the status is shown. Execution continues either way, so the
            ' inserts below still run after a failure here.
            If Not (CInt(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(504877) & App.SessionState.ToStr(OperatorId) & App.ManifestDataHolder.GetString2(504960) & App.SessionState.ToStr(_reportCode) & App.ManifestDataHolder.GetString2(37681) & CurrentRound, App.AppSettings.ConnectionStatus, Nothing)) > App.EnumLookup.GetInt(413508) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(413512) <> 0) = App.EnumLookup.GetInt(413516)) Then
                Dim r As MsgBoxResult = MsgBox(App.AppSettings.ConnectionStatus, CType(App.EnumLookup.GetInt(413520), MsgBoxStyle))
            End If
            ' Everything else in this branch sits under this test. If SourceTable has too few
            ' rows, no SelectedKeys statements, no DetailTable writes and no closing prompt
            ' happen.
            If SourceTable.Rows.Count > App.EnumLookup.GetInt(413524) Then
                ' Each parameter is created once with a placeholder value, and the loop only
                ' overwrites values by name. The names used here and in the loop must therefore
                ' match.
                Dim details As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(37901), "")
                Dim defid As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(329971), "")
                Dim scale As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330705), "")
                Dim refyr As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(28440), "")
                Dim refpr As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(131109), "")
                ' Unlike the others, which take a string type from their "" value, this parameter
                ' gets an explicit OleDbType and size from lookups.
                Dim required As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(37937), CType(App.EnumLookup.GetInt(413528), OleDbType), App.EnumLookup.GetInt(413532))
                Dim key_id As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330742), "")
                ' StartProgress and HideProgress sit behind the same EmptyText test, so they are
                ' always paired.
                If App.AppSettings.EmptyText = "" Then
                    App.SessionState.StartProgress(App.EnumLookup.GetInt(413540), SourceTable.Rows.Count)
                End If
                For Each row As DataRow In SourceTable.Rows
                    If App.AppSettings.EmptyText = "" Then
                        ' Per-row progress message built around the row's value in the same column
                        ' the result loop binds to element.
                        App.SessionState.ToStr(App.ManifestDataHolder.GetString2(343146) & CStr(row(App.ManifestDataHolder.GetString2(362122))) & App.ManifestDataHolder.GetString2(26516), App.EnumLookup.GetInt(413548), App.EnumLookup.GetInt(413552))
                    End If
                    ' CStr throws on DBNull, so a null in any of these columns aborts the whole
                    ' save with an exception. There is no Try in this method, and rows already
                    ' written stay written.
                    cmd.Parameters(App.ManifestDataHolder.GetString2(37901)).Value = CStr(row(App.ManifestDataHolder.GetString2(135666)))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(329971)).Value = CStr(row(App.ManifestDataHolder.GetString2(218258)))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(330705)).Value = CStr(row(App.ManifestDataHolder.GetString2(219197)))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(28440)).Value = CStr(row(App.ManifestDataHolder.GetString2(28060)))
                    ' The period value is passed as the raw cell object without conversion, so
                    ' DBNull reaches the parameter unchanged.
                    cmd.Parameters(App.ManifestDataHolder.GetString2(131109)).Value = row(App.ManifestDataHolder.GetString2(21383))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(37937)).Value = App.DoubleConverter.ToDouble(row(App.ManifestDataHolder.GetString2(45848)))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(330742)).Value = OperatorId
                    ' CommandText is reassigned to the same statement on every pass. It is only
                    ' read as the argument of the next call.
                    cmd.CommandText = App.ManifestDataHolder.GetString2(484979)
                    ' A failed row shows the status box, and the loop then moves on to the next
                    ' row. Nothing written earlier is undone.
                    If Not (CInt(_remoteServer.ExecuteNonQuery2017(App.AppSettings.Connection, cmd.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.ParametersToStringArray(cmd))) > App.EnumLookup.GetInt(413556) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(413560) <> 0) = App.EnumLookup.GetInt(413564)) Then
                        Dim r As MsgBoxResult = MsgBox(App.AppSettings.ConnectionStatus, CType(App.EnumLookup.GetInt(413568), MsgBoxStyle))
                    End If
                Next
                ' These per-key statements run only after every SourceTable row has been sent and
                ' before any detail row is sent. Each key is passed through Clean and joined with
                ' CurrentRound.
                If SelectedKeys.Count > App.EnumLookup.GetInt(413572) Then
                    For i As Integer = App.EnumLookup.GetInt(413580) To SelectedKeys.Count - App.EnumLookup.GetInt(413576) Step App.EnumLookup.GetInt(413584)
                        Dim count1 As Integer = CInt(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(140433) & App.SessionState.ToStr(App.SessionState.Clean(SelectedKeys(i))) & App.ManifestDataHolder.GetString2(21329) & CurrentRound, App.AppSettings.ConnectionStatus, Nothing))
                    Next
                End If
                If DetailTable.Rows.Count > App.EnumLookup.GetInt(413588) Then
                    ' The detail statement uses a different parameter set. Without the Clear, the
                    ' source parameters would still be in the array sent to the server.
                    cmd.Parameters.Clear()
                    Dim Dete As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(37901), "")
                    Dim headid1 As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(140516), "")
                    ' headid2 is not reassigned in the loop, so every detail row sends this
                    ' initial looked-up value.
                    Dim headid2 As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(140543), App.EnumLookup.GetInt(413592))
                    Dim RowTagid As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(140556), App.EnumLookup.GetInt(413596))
                    Dim level As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(140573), App.EnumLookup.GetInt(413600))
                    Dim ismulti As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(140625), App.EnumLookup.GetInt(413604))
                    Dim runID As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(140673), "")
                    For Each row As DataRow In DetailTable.Rows
                        cmd.Parameters(App.ManifestDataHolder.GetString2(37901)).Value = CStr(row(App.ManifestDataHolder.GetString2(135666)))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(140516)).Value = CStr(row(App.ManifestDataHolder.GetString2(42269)))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(37937)).Value = App.DoubleConverter.ToDouble(row(App.ManifestDataHolder.GetString2(45848)))
                        ' RowTagid is set to the same looked-up constant on every row rather than
                        ' from the row.
                        cmd.Parameters(App.ManifestDataHolder.GetString2(140556)).Value = App.EnumLookup.GetInt(413608)
                        cmd.Parameters(App.ManifestDataHolder.GetString2(140573)).Value = App.DoubleConverter.ToDouble(row(App.ManifestDataHolder.GetString2(140600)))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(140625)).Value = App.DoubleConverter.ToDouble(row(App.ManifestDataHolder.GetString2(140650)))
                        cmd.Parameters(App.ManifestDataHolder.GetString2(140673)).Value = CStr(row(App.ManifestDataHolder.GetString2(42294)))
                        cmd.CommandText = App.ManifestDataHolder.GetString2(505041)
                        If Not (CInt(_remoteServer.ExecuteNonQuery2017(App.AppSettings.Connection, cmd.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.ParametersToStringArray(cmd))) > App.EnumLookup.GetInt(413612) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(413616) <> 0) = App.EnumLookup.GetInt(413620)) Then
                            Dim r As MsgBoxResult = MsgBox(App.AppSettings.ConnectionStatus, CType(App.EnumLookup.GetInt(413624), MsgBoxStyle))
                        End If
                    Next
                End If
                If App.AppSettings.EmptyText = "" Then
                    App.SessionState.HideProgress()
                End If
                ' SuppressPrompt skips both the DisplayMode follow-up and the completion message.
                If Not SuppressPrompt Then
                    If DisplayMode = App.EnumLookup.GetInt(413632) Then
                        ' _dataTable is dropped only after SaveRowsToDatabase returns, so any use
                        ' that call makes of it still sees the old table.
                        SaveRowsToDatabase()
                        DisplayMode = App.EnumLookup.GetInt(413636)
                        _dataTable = Nothing
                    End If
                    If App.AppSettings.EmptyText = "" Then
                        Dim r As MsgBoxResult = MsgBox(App.ManifestDataHolder.GetString2(265497), CType(App.EnumLookup.GetInt(413644), MsgBoxStyle), App.ManifestDataHolder.GetString2(99458))
                        ' SelectedKeys is cleared only together with the completion message. With
                        ' EmptyText set or prompts suppressed, the keys survive into the next
                        ' call.
                        App.ListClearer.Clear(SelectedKeys)
                    End If
                End If
            End If
        Else
            ' ComboValue comes from the combo's text plus a looked-up constant when AmountText is
            ' non-empty, and from its selected value otherwise. CInt rounds half to even, so 2.5
            ' becomes 2 and 3.5 becomes 4.
            If App.StringConverter2.AsString(AmountText) <> "" Then
                ComboValue = CInt(App.DoubleConverter.ToDouble(App.ComboSelectedIndexReader.GetComboText(ComboBox2)) + App.EnumLookup.GetConstant(413652))
            Else
                ComboValue = CInt(App.DoubleConverter.ToDouble(App.ComboSelectionReader.GetSelectedValue(ComboBox2)))
            End If
            ' One statement carries ReferenceCode and OperatorId twice, plus CurrentRound and
            ' ComboValue. It uses the same success test as above, and the code below runs whether
            ' it succeeded or not.
            If CInt(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(505443) & App.SessionState.ToStr(App.SessionState.Clean(ReferenceCode)) & App.ManifestDataHolder.GetString2(505498) & App.SessionState.ToStr(OperatorId) & App.ManifestDataHolder.GetString2(505535) & CurrentRound & App.ManifestDataHolder.GetString2(505606) & ComboValue & App.ManifestDataHolder.GetString2(505635) & App.SessionState.ToStr(App.SessionState.Clean(ReferenceCode)) & App.ManifestDataHolder.GetString2(505712) & App.SessionState.ToStr(OperatorId) & App.ManifestDataHolder.GetString2(322526), App.AppSettings.ConnectionStatus, Nothing)) > App.EnumLookup.GetInt(413716) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(413720) <> 0) = App.EnumLookup.GetInt(413724) Then
                If App.AppSettings.EmptyText = "" Then
                    ' The completion message appears here only when ResultTable is empty at this
                    ' point. When it has rows, the message comes after the write loop instead.
                    If ResultTable.Rows.Count = 0 Then
                        Dim r As MsgBoxResult = MsgBox(App.ManifestDataHolder.GetString2(265497), CType(App.EnumLookup.GetInt(413732), MsgBoxStyle), App.ManifestDataHolder.GetString2(99458))
                    End If
                End If
            Else
                Dim r As MsgBoxResult = MsgBox(App.AppSettings.ConnectionStatus, CType(App.EnumLookup.GetInt(413736), MsgBoxStyle))
            End If
            ' AppendGridRows runs before ResultTable is counted, so anything it adds to that table
            ' is counted and written below.
            AppendGridRows()
            If ResultTable.Rows.Count > App.EnumLookup.GetInt(413740) Then
                ' The built row is added to ResultTable itself, so it is written by the loop along
                ' with the other rows. It also stays in the table, and each later call adds
                ' another one.
                newRow = ResultTable.NewRow()
                newRow(App.ManifestDataHolder.GetString2(362122)) = App.ManifestDataHolder.GetString2(505751)
                newRow(App.ManifestDataHolder.GetString2(135666)) = App.ManifestDataHolder.GetString2(505776)
                newRow(App.ManifestDataHolder.GetString2(351251)) = _reportCode
                newRow(App.ManifestDataHolder.GetString2(45848)) = App.EnumLookup.GetInt(413744)
                newRow(App.ManifestDataHolder.GetString2(21383)) = App.ComboSelection.GetSelectedText(cmb_Round)
                newRow(App.ManifestDataHolder.GetString2(218258)) = App.ManifestDataHolder.GetString2(4552)
                newRow(App.ManifestDataHolder.GetString2(219197)) = App.ManifestDataHolder.GetString2(4552)
                newRow(App.ManifestDataHolder.GetString2(362086)) = App.EnumLookup.GetInt(413748)
                ResultTable.Rows.Add(newRow)
                ' This cmd has no parameters yet, since the first branch did not run. The set here
                ' adds element, reportType, tagid and round to the ones that branch uses.
                Dim element As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330678), "")
                Dim defid As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(329971), "")
                Dim details As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(37901), "")
                Dim scale As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330705), "")
                Dim reportType As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330230), "")
                Dim refyr As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(28440), "")
                Dim refpr As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(131109), "")
                Dim required As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(37937), CType(App.EnumLookup.GetInt(413752), OleDbType), App.EnumLookup.GetInt(413756))
                Dim tagid As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(331940), CType(App.EnumLookup.GetInt(413760), OleDbType), App.EnumLookup.GetInt(413764))
                Dim roundParam As OleDbParameter = cmd.Parameters.Add(App.ManifestDataHolder.GetString2(331346), CType(App.EnumLookup.GetInt(413768), OleDbType), App.EnumLookup.GetInt(413772))
                Dim key_id As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330742), "")
                If App.AppSettings.EmptyText = "" Then
                    App.SessionState.StartProgress(App.EnumLookup.GetInt(413780), ResultTable.Rows.Count)
                End If
                For Each row As DataRow In ResultTable.Rows
                    If App.AppSettings.EmptyText = "" Then
                        App.SessionState.ToStr(App.ManifestDataHolder.GetString2(343146) & CStr(row(App.ManifestDataHolder.GetString2(362122))) & App.ManifestDataHolder.GetString2(26516), App.EnumLookup.GetInt(413788), App.EnumLookup.GetInt(413792))
                    End If
                    cmd.Parameters(App.ManifestDataHolder.GetString2(330678)).Value = CStr(row(App.ManifestDataHolder.GetString2(362122)))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(329971)).Value = CStr(row(App.ManifestDataHolder.GetString2(218258)))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(37901)).Value = CStr(row(App.ManifestDataHolder.GetString2(135666)))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(330705)).Value = CStr(row(App.ManifestDataHolder.GetString2(219197)))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(330230)).Value = CStr(row(App.ManifestDataHolder.GetString2(351251)))
                    ' refyr takes a fixed string when the selected round text compares equal to a
                    ' given string. Otherwise it takes the row's own column value.
                    cmd.Parameters(App.ManifestDataHolder.GetString2(28440)).Value = IIf(App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(cmb_Round), App.ManifestDataHolder.GetString2(78515), App.EnumLookup.GetInt(413796) <> 0) = App.EnumLookup.GetInt(413800), App.ManifestDataHolder.GetString2(505805), CStr(row(App.ManifestDataHolder.GetString2(28060))))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(131109)).Value = row(App.ManifestDataHolder.GetString2(21383))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(37937)).Value = App.DoubleConverter.ToDouble(row(App.ManifestDataHolder.GetString2(45848)))
                    cmd.Parameters(App.ManifestDataHolder.GetString2(331940)).Value = App.DoubleConverter.ToDouble(row(App.ManifestDataHolder.GetString2(362086)))
                    ' Every row gets the same ComboValue computed before the statement above.
                    cmd.Parameters(App.ManifestDataHolder.GetString2(331346)).Value = ComboValue
                    cmd.Parameters(App.ManifestDataHolder.GetString2(330742)).Value = OperatorId
                    cmd.CommandText = App.ManifestDataHolder.GetString2(331957)
                    ' As in the first branch, a failed row only shows the status, and the loop
                    ' continues.
                    If Not (CInt(_remoteServer.ExecuteNonQuery2017(App.AppSettings.Connection, cmd.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.ParametersToStringArray(cmd))) > App.EnumLookup.GetInt(413804) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(413808) <> 0) = App.EnumLookup.GetInt(413812)) Then
                        Dim r As MsgBoxResult = MsgBox(App.AppSettings.ConnectionStatus, CType(App.EnumLookup.GetInt(413816), MsgBoxStyle))
                    End If
                Next
                If App.AppSettings.EmptyText = "" Then
                    App.SessionState.HideProgress()
                End If
                If Not SuppressPrompt Then
                    If DisplayMode = App.EnumLookup.GetInt(413824) Then
                        SaveRowsToDatabase()
                        _dataTable = Nothing
                        DisplayMode = App.EnumLookup.GetInt(413828)
                    End If
                    If App.AppSettings.EmptyText = "" Then
                        Dim r As MsgBoxResult = MsgBox(App.ManifestDataHolder.GetString2(265497), CType(App.EnumLookup.GetInt(413836), MsgBoxStyle), App.ManifestDataHolder.GetString2(99458))
                    End If
                End If
            End If
        End If
        ' Runs at the end of both branches, even when nothing was written.
        UpdateMenuColors()
    End Sub

    ''' <summary>
    ''' Runs only when CurrentRemark is non-empty and IsInitialised is set. It first sends a
    ''' statement with CurrentRemark and OperatorId, then one insert per row of ComboBox2's data
    ''' source. IsInitialised is reassigned on every exit, whether the method succeeds or fails.
    ''' </summary>
    Private Sub InsertComboItems()
        Dim cmd As OleDbCommand
        Dim comboTable As DataTable
        Try
            If CurrentRemark <> "" Then
                If IsInitialised Then
                    _remoteServer.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.SourcePath, App.AppPaths2.DatabasePath(), App.EnumLookup.GetInt(413844))
                    ' The result of this success test is stored in isUpdated, and the item inserts
                    ' below run regardless of it.
                    Dim isUpdated As Boolean = CInt(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(505816) & App.SessionState.ToStr(App.SessionState.Clean(CurrentRemark)) & App.ManifestDataHolder.GetString2(379385) & App.SessionState.ToStr(OperatorId) & App.ManifestDataHolder.GetString2(505885), App.AppSettings.ConnectionStatus, Nothing)) > App.EnumLookup.GetInt(413872) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(413876) <> 0) = App.EnumLookup.GetInt(413880)
                    cmd = App.CommandFactory.CreateCommand()
                    ' CType throws if the data source is not a DataTable, and For Each throws if
                    ' it is Nothing. Both exceptions land in the Catch below.
                    comboTable = CType(App.DataSourceReader.GetDataSource(ComboBox2), DataTable)
                    For Each row As DataRow In comboTable.Rows
                        ' Here parameters are created fresh for each item, and details combines
                        ' fixed text, the item's numeric value and CurrentRemark.
                        Dim details As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(37901), App.ManifestDataHolder.GetString2(12799) & App.DoubleConverter.ToDouble(row(App.ManifestDataHolder.GetString2(96981))) & App.ManifestDataHolder.GetString2(126228) & CurrentRemark)
                        Dim element As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330678), "")
                        Dim defid As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(329971), App.ManifestDataHolder.GetString2(345221))
                        Dim scale As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330705), "")
                        Dim reportType As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330230), CurrentRemark)
                        Dim refyr As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(28440), _reportCode)
                        Dim refpr As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(131109), CStr(row(App.ManifestDataHolder.GetString2(25774))))
                        Dim headid2 As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(140543), App.EnumLookup.GetInt(413884))
                        Dim key_id As OleDbParameter = cmd.Parameters.AddWithValue(App.ManifestDataHolder.GetString2(330742), OperatorId)
                        cmd.CommandText = App.ManifestDataHolder.GetString2(505956)
                        ' The result is kept only in a local, so no per-item status box is shown
                        ' here, unlike in SaveRecords.
                        Dim result As Object = _remoteServer.ExecuteNonQuery2017(App.AppSettings.Connection, cmd.CommandText, App.AppSettings.ConnectionStatus, App.SessionState.ParametersToStringArray(cmd))
                        ' Parameters are added inside the loop, so without this Clear each pass
                        ' would add a second set under the same names.
                        cmd.Parameters.Clear()
                    Next
                End If
            End If
            ' Also reached when CurrentRemark is empty or IsInitialised was already false, so
            ' IsInitialised is reset in those cases too.
            IsInitialised = App.EnumLookup.GetInt(413888) <> 0
        Catch ex As Exception
            ' Any exception sets IsInitialised from a different lookup and shows the message.
            ' Items already inserted stay in the database.
            IsInitialised = App.EnumLookup.GetInt(413892) <> 0
            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(506416) & ex.Message)
        End Try
    End Sub

End Class
