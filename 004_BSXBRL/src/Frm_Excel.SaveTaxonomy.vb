Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds three empty in-memory tables: dt_SaveData, _sourceTable and dt_taxonomy. Column names
    ''' and types come from ManifestDataHolder keys. Several keys repeat across the tables (218258,
    ''' 135666, 219197 and 28060 each appear in more than one), so those columns carry identical
    ''' names. Later code reads these columns by the same keys, so this must run before anything
    ''' that reads or fills them.
    ''' </summary>
    Private Sub InitializeTables()

        ' dt_SaveData holds the rows SaveTaxonomyData sends one at a time as command parameters.
        ' Every column created here is read by name in that loop, so renaming or dropping one
        ' breaks the parameter mapping there.
        dt_SaveData = DataTableFactory.NewTable()
        ' Only two type keys are used, 12530 and 76066. Columns that share a type key get the same
        ' resolved type.
        Dim F_C = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(218258), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim Context_ID = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(135666), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim Dim_Rel = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(219197), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim Element_ID = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(28060), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim Element_Namespace = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(21383), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        Dim ReportingDate = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(45848), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        Dim Rowname = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(362086), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        Dim P_Name = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(351251), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ' P_Name, ida and ss are only local handles. The save loop reaches these columns by name,
        ' and the parameter each one fills does not follow these local names: ss feeds the
        ' parameter held in arp_Element_ida, and ida feeds the one held in Dim_Rel.
        Dim ida = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(362101), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim ss = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_SaveData), ManifestDataHolder.GetString2(362122), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ' Accepting changes right after adding columns leaves the new table with no pending row
        ' states.
        TableChangesAccepter.AcceptChanges(dt_SaveData)

        ' _sourceTable reuses five of dt_SaveData's column names. SaveTaxonomyData reads 45848,
        ' 218258 and 135666 from it to decide which statements to run for each row.
        _sourceTable = DataTableFactory.NewTable()
        Dim frame = ColumnFactory.AddColumn(SchemaReader.GetColumns(_sourceTable), ManifestDataHolder.GetString2(218258), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim CTE = ColumnFactory.AddColumn(SchemaReader.GetColumns(_sourceTable), ManifestDataHolder.GetString2(135666), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim DimRel = ColumnFactory.AddColumn(SchemaReader.GetColumns(_sourceTable), ManifestDataHolder.GetString2(219197), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim ELm = ColumnFactory.AddColumn(SchemaReader.GetColumns(_sourceTable), ManifestDataHolder.GetString2(28060), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim p_Id = ColumnFactory.AddColumn(SchemaReader.GetColumns(_sourceTable), ManifestDataHolder.GetString2(45848), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        ' _rowCounter is reset from a stored key each time the tables are rebuilt.
        _rowCounter = ManifestKeyHolder.GetInt(215144)
        ' dt_taxonomy has thirteen columns. Of these, 135666, 219197, 28060 and 21383 share names
        ' with dt_SaveData.
        dt_taxonomy = DataTableFactory.NewTable()
        Dim tName = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(26016), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        Dim url = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(219181), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        Dim tCol3 = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(128536), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        Dim tCol4 = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(219188), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        Dim tContext = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(135666), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim tDimRel = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(219197), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim tElement = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(28060), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim tCol8 = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(21113), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim tCol9 = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(81708), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim tCol10 = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(81691), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim tCol11 = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(36402), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        Dim tNamespace = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(21383), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        Dim tCol13 = ColumnFactory.AddColumn(SchemaReader.GetColumns(dt_taxonomy), ManifestDataHolder.GetString2(27604), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ' The schema is committed before any rows exist, as with dt_SaveData.
        TableChangesAccepter.AcceptChanges(dt_taxonomy)
        ' Runs on every call, after all three tables exist.
        SessionState.ShowError(ManifestDataHolder.GetString2(362147))

    End Sub
    ''' <summary>
    ''' Sends the pending rows of _sourceTable and dt_SaveData through _remoteServer, then empties
    ''' both tables and reloads. _sourceTable rows produce text statements built by joining strings,
    ''' while dt_SaveData rows go through one parameterized command reused for every row. Any
    ''' exception jumps to the Catch, which skips the clearing and reload, so those rows stay in the
    ''' tables and are sent again on the next call.
    ''' </summary>
    Private Sub SaveTaxonomyData()
        ' oCmd1 is created once and carries the parameter set shared by every dt_SaveData row
        ' below.
        Dim oCmd1 As OleDbCommand
        Try

            oCmd1 = CommandFactory.CreateCommand()

            ' Every ExecuteNonQueryNew call below passes the same AppSettings.ReportSubtitle this
            ' connection is initialised with, so it has to come before both loops.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetDataPath(), ManifestKeyHolder.GetInt(215148))

            ' The _sourceTable loop runs only when its row count exceeds the stored threshold.
            ' Otherwise the method goes straight to dt_SaveData.
            If RowCounter.CountOf(RowCollectionProvider.GetRows(_sourceTable)) > ManifestKeyHolder.GetInt(215152) Then
                ' Row values are read by the same stored column keys InitializeTables created.
                For Each KVP As DataRow In RowCollectionProvider.GetRows(_sourceTable)
                    ' Branches on whether column 45848 is non-empty after SessionState.Clean.
                    ' CompareString returns non-zero when the text differs from "", so a filled
                    ' value takes this branch and is joined onto each statement. An empty one
                    ' takes the Else branch, which uses a different suffix and joins nothing on.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(45848))))), "", ManifestKeyHolder.GetInt(215156) <> 0) <> 0 Then
                        ' Within this branch, a non-empty 218258 selects the statement pair keyed
                        ' 362198 and 362293, built from that value. An empty 218258 falls back to
                        ' the pair keyed 362404 and 362485, built from column 135666.
                        If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(218258))))), "", ManifestKeyHolder.GetInt(215160) <> 0) <> 0 Then
                            ' Every statement is checked the same way. The LastMessage box appears
                            ' only when the returned count does not exceed its threshold and the
                            ' LastMessage comparison also misses its expected key. A failed
                            ' statement therefore reports and execution continues with the next
                            ' statement rather than stopping.
                            If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(362198), SessionState.ToText(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(218258)))), ManifestDataHolder.GetString2(37681)), RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(45848)))), AppSettings.LastMessage, CType(Nothing, Byte()))) > ManifestKeyHolder.GetInt(215164) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215168) <> 0) = ManifestKeyHolder.GetInt(215172)) Then MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(215176), MsgBoxStyle), Nothing)
                            ' The second statement of the pair uses the same row values as the
                            ' first and runs whether or not the first reported a message.
                            If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(362293), SessionState.ToText(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(218258)))), ManifestDataHolder.GetString2(37681)), RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(45848)))), AppSettings.LastMessage, CType(Nothing, Byte()))) > ManifestKeyHolder.GetInt(215180) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215184) <> 0) = ManifestKeyHolder.GetInt(215188)) Then MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(215192), MsgBoxStyle), Nothing)
                        Else
                            ' Same two-statement pattern as above, keyed on column 135666 instead
                            ' of 218258.
                            If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(362404), SessionState.ToText(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(135666)))), ManifestDataHolder.GetString2(37681)), RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(45848)))), AppSettings.LastMessage, CType(Nothing, Byte()))) > ManifestKeyHolder.GetInt(215196) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215200) <> 0) = ManifestKeyHolder.GetInt(215204)) Then MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(215208), MsgBoxStyle), Nothing)
                            If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(362485), SessionState.ToText(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(135666)))), ManifestDataHolder.GetString2(37681)), RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(45848)))), AppSettings.LastMessage, CType(Nothing, Byte()))) > ManifestKeyHolder.GetInt(215212) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215216) <> 0) = ManifestKeyHolder.GetInt(215220)) Then MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(215224), MsgBoxStyle), Nothing)
                        End If
                    Else
                        ' With 45848 empty, the same choice between 218258 and 135666 is made.
                        ' Here the statements end with the suffix keyed 12688 and no 45848 value
                        ' is joined on.
                        If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(218258))))), "", ManifestKeyHolder.GetInt(215228) <> 0) <> 0 Then
                            If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(362198), SessionState.ToText(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(218258)))), ManifestDataHolder.GetString2(12688)), AppSettings.LastMessage, CType(Nothing, Byte()))) > ManifestKeyHolder.GetInt(215232) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215236) <> 0) = ManifestKeyHolder.GetInt(215240)) Then MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(215244), MsgBoxStyle), Nothing)
                            If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(362293), SessionState.ToText(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(218258)))), ManifestDataHolder.GetString2(12688)), AppSettings.LastMessage, CType(Nothing, Byte()))) > ManifestKeyHolder.GetInt(215248) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215252) <> 0) = ManifestKeyHolder.GetInt(215256)) Then MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(215260), MsgBoxStyle), Nothing)
                        Else
                            ' Pair used when both 45848 and 218258 are empty, built from 135666.
                            If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(362404), SessionState.ToText(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(135666)))), ManifestDataHolder.GetString2(12688)), AppSettings.LastMessage, CType(Nothing, Byte()))) > ManifestKeyHolder.GetInt(215264) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215268) <> 0) = ManifestKeyHolder.GetInt(215272)) Then MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(215276), MsgBoxStyle), Nothing)
                            If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(362485), SessionState.ToText(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(135666)))), ManifestDataHolder.GetString2(12688)), AppSettings.LastMessage, CType(Nothing, Byte()))) > ManifestKeyHolder.GetInt(215280) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215284) <> 0) = ManifestKeyHolder.GetInt(215288)) Then MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(215292), MsgBoxStyle), Nothing)
                        End If
                    End If
                Next
            End If

            ' The dt_SaveData part likewise runs only above its own stored row-count threshold.
            If RowCounter.CountOf(RowCollectionProvider.GetRows(dt_SaveData)) > ManifestKeyHolder.GetInt(215296) Then
                ' Parameters are added once, before the loop, in this fixed order. Inside the loop
                ' they are found again by name and only their values change, so the parameter list
                ' does not grow per row. Typed parameters take their OleDbType and size from
                ' stored keys, while the four AddWithValue ones start with empty strings.
                Dim arp_Namespace = TypedParameterAdder.AddParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(329971), CType(ManifestKeyHolder.GetInt(215300), OleDbType), ManifestKeyHolder.GetInt(215304))
                Dim arp_Name = ParameterValueAdder.AddWithValue(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(37901), "")
                Dim arp_Id = TypedParameterAdder.AddParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(330705), CType(ManifestKeyHolder.GetInt(215308), OleDbType), ManifestKeyHolder.GetInt(215312))
                Dim arp_Context_Id = TypedParameterAdder.AddParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(28440), CType(ManifestKeyHolder.GetInt(215316), OleDbType), ManifestKeyHolder.GetInt(215320))
                Dim arp_Value = TypedParameterAdder.AddParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(131109), CType(ManifestKeyHolder.GetInt(215324), OleDbType), ManifestKeyHolder.GetInt(215328))
                Dim arp_Period_Id = TypedParameterAdder.AddParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(37937), CType(ManifestKeyHolder.GetInt(215332), OleDbType), ManifestKeyHolder.GetInt(215336))
                Dim arp_Element_ida = ParameterValueAdder.AddWithValue(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(330678), "")
                Dim arp_Row = TypedParameterAdder.AddParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(331940), CType(ManifestKeyHolder.GetInt(215340), OleDbType), ManifestKeyHolder.GetInt(215344))
                Dim arp_P_Name = ParameterValueAdder.AddWithValue(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(330230), "")
                Dim Dim_Rel = ParameterValueAdder.AddWithValue(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(330742), "")
                ' Each row fills the ten parameters from its ten columns and runs the same
                ' statement. A failure shows LastMessage for that row and moves on to the next
                ' row.
                For Each KVP As DataRow In RowCollectionProvider.GetRows(dt_SaveData)


                    ' Columns 218258, 135666, 219197 and 28060 go through KeyConverter.ToKey, and
                    ' 21383 and 45848 are converted to Double. The last four columns are passed
                    ' through ValueUnwrapper.GetObject with no converter call.
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(329971)), KeyConverter.ToKey(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(218258))))
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(37901)), KeyConverter.ToKey(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(135666))))
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(330705)), KeyConverter.ToKey(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(219197))))
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(28440)), KeyConverter.ToKey(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(28060))))
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(131109)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(21383)))))
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(37937)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(45848)))))
                    ' The parameter held by arp_Element_ida receives column 362122, and the one
                    ' held by arp_Row receives 362086. Match on the keys, not the local names.
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(330678)), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(362122))))
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(331940)), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(362086))))
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(330230)), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(351251))))
                    ParameterSetter.SetValue(CommandParameterReader.GetParameter(CommandAccessor.GetParameters(oCmd1), ManifestDataHolder.GetString2(330742)), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(KVP, ManifestDataHolder.GetString2(362101))))

                    ' The command text is set on every pass, always to the same stored statement.
                    ' It must be set before CommandTextReader.GetText reads it below.
                    CommandTextSetter.SetText(oCmd1, ManifestDataHolder.GetString2(362582))

                    ' SessionState.GetParameterData takes oCmd1's current parameter values for the
                    ' remote call, so all ten values above must be assigned before this line.
                    If Not (IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetText(oCmd1), AppSettings.LastMessage, SessionState.GetParameterData(oCmd1))) > ManifestKeyHolder.GetInt(215348) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215352) <> 0) = ManifestKeyHolder.GetInt(215356)) Then MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(215360), MsgBoxStyle), Nothing)
                Next

            End If
            ' Both tables are emptied only after every row has been sent. Rows that triggered a
            ' message box in either loop are still removed here.
            DataTableClearer.ClearRows(RowCollectionProvider.GetRows(_sourceTable))
            DataTableClearer.ClearRows(RowCollectionProvider.GetRows(dt_SaveData))
            ' LoadDataTables receives a connection variable that is Nothing.
            Dim oconnNew As OleDbConnection = Nothing
            LoadDataTables(oconnNew)

            ' Reached only on the success path. An exception earlier skips it along with the
            ' reload.
            ShowDifferenceMessage()

        Catch ex As Exception
            ' Any failure in either loop lands here, is logged, and ErrorHandler.Recover is
            ' called. The tables are not cleared in this case.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
        ' This sits outside the Try, so ShowHeaders is set whether the save succeeded or failed.
        AppSettings.ShowHeaders = ManifestKeyHolder.GetInt(215364) <> 0

    End Sub


    ''' <summary>
    ''' Turns a zero-based column index into spreadsheet letters. valueIn \ 26 gives the prefix,
    ''' valueIn Mod 26 gives the last letter, and adding 65 maps 0..25 to A..Z. Examples: 0 gives A
    ''' and 25 gives Z. 26 gives NewChar 1 and temp 0, so the result is GetExcelColumn(0) &amp; "A"
    ''' = "AA". 701 gives 26 and 25, so "ZZ". 702 gives 27 and 0, so "AA" &amp; "A" = "AAA".
    ''' </summary>
    Private Function GetExcelColumn(valueIn As Integer) As String
        Try
            ' Integer division. For valueIn 52, NewChar is 2 and temp is 0, giving
            ' GetExcelColumn(1) & "A" = "BA".
            Dim NewChar As Integer = valueIn \ 26
            Dim temp As Integer = valueIn Mod 26
            temp += 65
            Dim charx As Char = ChrW(temp)
            Select Case NewChar
                Case Is > 0 'Concat
                    ' Subtracting one makes the prefix zero-based too, so a NewChar of 1 maps to A
                    ' rather than B.
                    Return GetExcelColumn(NewChar - 1) & charx
                Case Else   'One Letter
                    ' The Char converts implicitly to a one-character String.
                    Return charx
            End Select
        Catch ex As Exception
            ' After an exception there is no Return on this path, so the function yields Nothing.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Function
    ''' <summary>
    ''' Divides Value by the number of rows in the ExportData table keyed 12130 that match the
    ''' filter built from sndex. Result keeps its stored starting constant when that count is not
    ''' above the threshold, and becomes a different stored constant on any exception.
    ''' </summary>
    Private Function ComputeRatio(ByVal Value As Double, ByVal sndex As Integer) As Double
        Dim Result As Double
        Try
            Result = ManifestKeyHolder.GetConstant(215368)
            ' The filter text is the stored prefix followed by sndex as text, so each sndex
            ' selects its own rows.
            Dim Value1 = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(363072), IndexFormatter.ToText(sndex))
            ' Only counts the matching rows; no row is added or changed.
            Dim lenth As Integer = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), Value1).Length
            If lenth > ManifestKeyHolder.GetInt(215376) Then
                ' Dividing, formatting to text and parsing back through ParseRoundedValue applies
                ' that function's rounding. For example, Value 90 over 4 matching rows is 22.5
                ' before rounding.
                Result = ParseRoundedValue(DoubleFormatter.ToText(DoubleConverter.ToDouble(Value / lenth)), "")
            End If
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            Result = ManifestKeyHolder.GetConstant(215380)
            ErrorHandler.Recover()
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Runs up to two statements for FromStr and sndex. The first, built by joining strings, always
    ''' runs. The second is a parameterized statement that runs only when CalFormula differs from
    ''' the stored key value. CalFormula is 0 when omitted.
    ''' </summary>
    Private Sub InsertRecord(ByVal FromStr As String, ByVal Value As Double, ByVal sndex As Integer, Optional ByVal CalFormula As Integer = 0)
        Try
            ' This first statement runs even when the method exits at the CalFormula check below.
            Dim SaveValues = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(363438), SessionState.ToText(FromStr), ManifestDataHolder.GetString2(21329), IndexFormatter.ToText(sndex)), AppSettings.LastMessage, CType(Nothing, Byte())))
            ' When CalFormula equals the stored key value, only the first statement runs.
            If CalFormula = ManifestKeyHolder.GetInt(215388) Then
                Exit Sub
            End If
            ' A new command is created per call, so parameters from earlier calls never carry
            ' over.
            Dim cmd = CommandFactory.CreateCommand()
            ' The element name is cleaned with SessionState.Clean, while the first statement used
            ' SessionState.ToText on FromStr.
            Dim arp_Element_Name = ParameterValueAdder.AddWithValue(CommandAccessor.GetParameters(cmd), ManifestDataHolder.GetString2(37901), SessionState.Clean(FromStr))
            Dim arp_Value = ParameterValueAdder.AddWithValue(CommandAccessor.GetParameters(cmd), ManifestDataHolder.GetString2(131109), DoubleConverter.ToDouble(Value))
            ' Both Value and sndex are sent as Double.
            Dim arp_Period_Id = ParameterValueAdder.AddWithValue(CommandAccessor.GetParameters(cmd), ManifestDataHolder.GetString2(37937), DoubleConverter.ToDouble(sndex))
            ' The parameter keyed 363517 always gets a stored constant, independent of the
            ' arguments.
            Dim arp_Id = ParameterValueAdder.AddWithValue(CommandAccessor.GetParameters(cmd), ManifestDataHolder.GetString2(363517), ManifestKeyHolder.GetInt(215392))
            CommandTextSetter.SetText(cmd, ManifestDataHolder.GetString2(363536))
            ' msi_Admin_save is True when the returned count exceeds its threshold or LastMessage
            ' matches the expected comparison result. False shows a Critical box.
            Dim msi_Admin_save = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetText(cmd), AppSettings.LastMessage, SessionState.GetParameterData(cmd))) > ManifestKeyHolder.GetInt(215396) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(215400) <> 0) = ManifestKeyHolder.GetInt(215404)
            If Not msi_Admin_save Then MessageBoxHelper.Show(AppSettings.LastMessage, MsgBoxStyle.Critical, Nothing)
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ' Unlike the other handlers here, this one also shows the exception text, behind a
            ' stored prefix.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(363738), ExceptionFormatter.FormatMessage(ex)))
            ErrorHandler.Recover()
        End Try
    End Sub
    ''' <summary>
    ''' Highlights one workbook cell whose location is encoded in FromStr. When FromStr contains the
    ''' marker keyed 363779 and the Value test passes, the cell is filled only if Value equals the
    ''' cell's number or its negation. Otherwise the cell is filled with no comparison. The default
    ''' -0.99999 lets callers omit Value.
    ''' </summary>
    Private Sub FormatCell(ByVal FromStr As String, Optional ByVal Value As Double = -0.99999)
        Try

            ' acr picks the worksheet, and bcr and frm are the two indexes passed to
            ' RowColumnCellReader.GetCell. Each comes from a separate parser over the same FromStr
            ' and is 0 if that parser throws.
            Dim acr = GetStartPosition(FromStr)
            Dim bcr = GetEndPosition(FromStr)
            Dim frm = GetSpanLength(FromStr)

            ' The second test turns "Value equals the stored constant" into 1 or 0 and compares it
            ' with a stored key. That key therefore decides whether the sentinel value or any
            ' other Value enables the comparison branch. And evaluates both sides.
            If StringMatcher.Contains(FromStr, ManifestDataHolder.GetString2(363779)) And If(Value = ManifestKeyHolder.GetConstant(215408), 1, 0) = ManifestKeyHolder.GetInt(215416) Then

                ' Four comparisons against the same cell: its raw value and its display text, each
                ' taken as is and negated. Before conversion, the display text has three stored
                ' substrings replaced. The sheet is found here by acr's text through
                ' WorksheetLookup.
                If Value = NumberConverter.Format(SessionState.Clean(CellContentReader.GetValue(RowColumnCellReader.GetCell(SheetCellsAccessor.GetRange(NamedSheetCellsReader.GetCells(WorksheetLookup.GetWorksheet(SpreadsheetPartReader.GetSheets(Spreadsheet), IndexFormatter.ToText(acr)))), bcr, frm)))) Or
                        Value = -NumberConverter.Format(SessionState.Clean(CellContentReader.GetValue(RowColumnCellReader.GetCell(SheetCellsAccessor.GetRange(NamedSheetCellsReader.GetCells(WorksheetLookup.GetWorksheet(SpreadsheetPartReader.GetSheets(Spreadsheet), IndexFormatter.ToText(acr)))), bcr, frm)))) Or
                        Value = NumberConverter.Format(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(SessionState.Clean(CellDisplayTextReader.GetDisplayText(RowColumnCellReader.GetCell(SheetCellsAccessor.GetRange(NamedSheetCellsReader.GetCells(WorksheetLookup.GetWorksheet(SpreadsheetPartReader.GetSheets(Spreadsheet), IndexFormatter.ToText(acr)))), bcr, frm))), ManifestDataHolder.GetString2(4555), ""), ManifestDataHolder.GetString2(43345), ""), ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934))) Or
                        Value = -NumberConverter.Format(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(SessionState.Clean(CellDisplayTextReader.GetDisplayText(RowColumnCellReader.GetCell(SheetCellsAccessor.GetRange(NamedSheetCellsReader.GetCells(WorksheetLookup.GetWorksheet(SpreadsheetPartReader.GetSheets(Spreadsheet), IndexFormatter.ToText(acr)))), bcr, frm))), ManifestDataHolder.GetString2(4555), ""), ManifestDataHolder.GetString2(43345), ""), ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934))) Then
                    ' The fill goes through IndexedSheetReader with acr as an integer index, while
                    ' the reads above looked the sheet up by acr's text. Both lookups must resolve
                    ' to the same worksheet.
                    CellFillSetter.SetFillColor(RowColumnCellReader.GetCell(SheetCellsAccessor.GetRange(IndexedSheetReader.GetWorksheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), acr)), bcr, frm), HighlightColorProvider.GetHighlightColor())
                End If
            Else
                ' When the marker is absent or the Value test fails, the cell is highlighted with
                ' no comparison.
                CellFillSetter.SetFillColor(RowColumnCellReader.GetCell(SheetCellsAccessor.GetRange(IndexedSheetReader.GetWorksheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), acr)), bcr, frm), HighlightColorProvider.GetHighlightColor())
            End If

        Catch ex As Exception
            ' Errors from the sheet lookups or cell access are logged, and the highlight is
            ' skipped.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try

    End Sub
    ''' <summary>
    ''' Reads the number between the marker keyed 4555 (plus a stored offset) and the marker keyed
    ''' 285665, then subtracts a stored constant. The length passed to Extract is the gap between
    ''' those two positions, so the 285665 marker must come after the 4555 marker. Returns 0 when
    ''' any step throws, because FrmSt keeps its default.
    ''' </summary>
    Private Function GetSpanLength(ByVal formula As String) As Integer
        Dim FrmSt As Integer
        Try
            FrmSt = CInt(NumberConverter.Format(SubstringExtractor.Extract(formula, IndexFinder.IndexOf(formula, ManifestDataHolder.GetString2(4555)) + ManifestKeyHolder.GetInt(215420), (CharIndexFinder.Find(formula, ManifestDataHolder.GetString2(285665)) - (IndexFinder.IndexOf(formula, ManifestDataHolder.GetString2(4555)) + ManifestKeyHolder.GetInt(215424))))) - ManifestKeyHolder.GetConstant(215428))
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
        Return FrmSt
    End Function
    ''' <summary>
    ''' Reads everything after the marker keyed 285665, plus a stored offset, as a number and
    ''' subtracts a stored constant, so this is the last field of FromStr. Returns 0 on failure.
    ''' </summary>
    Private Function GetStartPosition(ByVal formula As String) As Integer
        Dim sddd As Integer
        Try
            sddd = CInt(NumberConverter.Format(StringSlicer.Substring(formula, CharIndexFinder.Find(formula, ManifestDataHolder.GetString2(285665)) + ManifestKeyHolder.GetInt(215436))) - ManifestKeyHolder.GetConstant(215440))
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
        Return sddd
    End Function
    ''' <summary>
    ''' Reads starting just after the marker keyed 59025 and passes the 4555 marker's position as
    ''' Extract's second argument, then converts the text and subtracts a stored constant. Together
    ''' with the two parsers above, FromStr is read as fields following markers 59025, 4555 and
    ''' 285665 in that order. Returns 0 on failure.
    ''' </summary>
    Private Function GetEndPosition(ByVal formula As String) As Integer
        Dim typ As Integer
        Try
            typ = CInt(NumberConverter.Format(SubstringExtractor.Extract(formula, IndexFinder.IndexOf(formula, ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(215448), IndexFinder.IndexOf(formula, ManifestDataHolder.GetString2(4555)))) - ManifestKeyHolder.GetConstant(215452))
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
        Return typ
    End Function
    ''' <summary>
    ''' Reverses FormatCell for the same FromStr. It parses the location with the same three
    ''' functions and resets the fill to ColorFactory3.GetEmptyColor, whatever the cell holds.
    ''' </summary>
    Private Sub ClearCell(ByVal FromStr As String)

        Try
            Dim acr = GetStartPosition(FromStr)
            Dim bcr = GetEndPosition(FromStr)
            Dim frm = GetSpanLength(FromStr)


            ' Uses the same index-based sheet lookup FormatCell fills through, so a cell
            ' highlighted there is cleared here.
            CellFillSetter.SetFillColor(RowColumnCellReader.GetCell(SheetCellsAccessor.GetRange(IndexedSheetReader.GetWorksheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), acr)), bcr, frm), ColorFactory3.GetEmptyColor())

        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the saved totals for one element. It forms a key from Parent's full path and a
    ''' value read from FromNode, deletes the matching ExportData rows, adds three report rows,
    ''' blanks three Parent cells and saves. It then sums three columns over SecondaryTree's nodes
    ''' that have children, writes the sums into FromNode, saves again, and ends with
    ''' SaveTaxonomyData to send the queued rows.
    ''' </summary>
    Private Sub MergeNodeTotals(Parent As TreeGridNode, FromNode As TreeGridNode)
        ' Parent's cells must be an ElementNode or the CType throws. This method has no handler,
        ' so the exception reaches the caller.
        Dim ElementFID = CType(NodeAccessor.GetCells(Parent), ElementNode).FullPath
        Dim Elementt = NodeAccessor.GetCells(FromNode)
        ' indexArgs is the argument list for the late-bound read below. Its size and the one entry
        ' set in it come from stored keys.
        Dim indexArgs(ManifestKeyHolder.GetInt(215460) - 1) As Object
        indexArgs(ManifestKeyHolder.GetInt(215464)) = ManifestKeyHolder.GetInt(215468)
        ' InvokeGet reads FromNode's cells by late binding with indexArgs. The joined text becomes
        ' a key, and one stored substring in it is replaced by another.
        Dim key = StringReplacer.Replace(KeyConverter.ToKey(StringJoiner2.Join(ElementFID, App.LateIndexReader.InvokeGet(Elementt, indexArgs, Nothing))), ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799))
        ' The key goes through SessionState.ToStr before being wrapped in the stored prefix and
        ' suffix that form the Select filter.
        Dim SavedValues As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(key), ManifestDataHolder.GetString2(12688)))
        ' Every matching row is deleted before the AddReportRow calls, so rows already saved under
        ' this key are removed before new ones are added for it.
        For Each KVP In SavedValues
            RowDeleter.DeleteRow(KVP)
        Next
        ' AcceptChanges is called on dt_SaveData here and again after SaveNodeTotals.
        TableChangesAccepter.AcceptChanges(dt_SaveData)
        ' Adds three rows for the same key, one per default format in AppSettings, in date, number
        ' and currency order.
        AddReportRow(key, AppSettings.DefaultDateFormat)
        AddReportRow(key, AppSettings.DefaultNumberFormat)
        AddReportRow(key, AppSettings.DefaultCurrencyFormat)
        ' Three Parent cells are blanked before SaveNodeTotals runs.
        CellWriter.SetValue(CellCollectionAccessor.GetCell(Parent.Cells, ManifestKeyHolder.GetInt(215480)), "")
        CellWriter.SetValue(CellCollectionAccessor.GetCell(Parent.Cells, ManifestKeyHolder.GetInt(215484)), "")
        CellWriter.SetValue(CellCollectionAccessor.GetCell(Parent.Cells, ManifestKeyHolder.GetInt(215488)), "")
        ' Runs between the two AcceptChanges calls, so anything it changes in dt_SaveData is
        ' committed on the next line.
        SaveNodeTotals(Parent, FromNode)
        TableChangesAccepter.AcceptChanges(dt_SaveData)
        ' The three totals start from stored constants rather than a literal zero.
        Dim Value As Double = ManifestKeyHolder.GetConstant(215492)
        Dim Value1 As Double = ManifestKeyHolder.GetConstant(215500)
        Dim Value2 As Double = ManifestKeyHolder.GetConstant(215508)
        ' Only nodes directly in SecondaryTree.Nodes that have children are summed, and the list
        ' is built with ToList before the loop. For example, two such nodes holding 10 and 5 in
        ' the first summed column add 15 to Value.
        For Each sas In (From Dg As TreeGridNode In SecondaryTree.Nodes Where Dg.HasChildren Select Dg).ToList
            ' Each cell is cleaned and converted with NumberConverter.Format before adding. A
            ' conversion error is not caught in this method.
            Value += NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(sas.Cells, ManifestKeyHolder.GetInt(215516))))))
            Value1 += NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(sas.Cells, ManifestKeyHolder.GetInt(215520))))))
            Value2 += NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(sas.Cells, ManifestKeyHolder.GetInt(215524))))))
        Next
        ' The totals are written into FromNode, not Parent.
        CellWriter.SetValue(CellCollectionAccessor.GetCell(FromNode.Cells, ManifestKeyHolder.GetInt(215528)), Value)
        CellWriter.SetValue(CellCollectionAccessor.GetCell(FromNode.Cells, ManifestKeyHolder.GetInt(215532)), Value1)
        CellWriter.SetValue(CellCollectionAccessor.GetCell(FromNode.Cells, ManifestKeyHolder.GetInt(215536)), Value2)

        ' Runs after the totals are written into FromNode's cells.
        SaveNodeValues2(FromNode)


        ' Sends whatever rows _sourceTable and dt_SaveData now hold, then clears and reloads them.
        SaveTaxonomyData()
    End Sub


End Class
