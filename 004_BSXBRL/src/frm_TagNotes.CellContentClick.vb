Imports AdvancedDataGridView

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when an edit in CalendarTree ends, even though the method's name mentions a content
    ''' click. The edited cell is tested against four columns in a fixed order: first, second, label
    ''' and footnote. Each test is chained through Else, so at most one branch does work on a given
    ''' edit. A branch runs only when its column index matches and the cell's text differs from the
    ''' matching stored text: _firstCellText, _secondCellText, _labelText or _footNoteText. The
    ''' lbl_Message section at the end sits outside that Try and runs on every call.
    ''' </summary>
    Private Sub HandleCellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CalendarTree.CellEndEdit
        ' The two enumerators are declared here, outside their Try blocks, so each Finally can
        ' still reach them and dispose them after a loop throws. The unprefixed locals below serve
        ' the second-column branch. The label-prefixed copies serve the label-column branch and
        ' are filled in the same pattern.
        Dim noteRows As IEnumerator = Nothing
        Dim amountNode As TreeGridNode = Nothing
        Dim labelRows As IEnumerator = Nothing
        Dim labelAmountNode As TreeGridNode = Nothing
        ' Every path that reaches one of the two final ExecuteNonQueryNew calls assigns sqlText
        ' first. Those calls therefore never send this starting value.
        Dim sqlText As String = ""
        Dim noteTable As DataTable
        Dim noteRow As DataRow
        Dim rowNumber As String
        Dim detailRows As DataRow()
        Dim detailIndex As Integer
        Dim detailRow As DataRow
        Dim targetNode, totalNode As TreeGridNode
        Dim amountRows As DataRow()
        Dim amountIndex As Integer
        Dim amountRow As DataRow
        Dim labelTable As DataTable
        Dim labelRow As DataRow
        Dim labelRowNumber As String
        Dim labelDetailRows As DataRow()
        Dim labelDetailIndex As Integer
        Dim labelDetailRow As DataRow
        Dim labelTargetNode, labelTotalNode As TreeGridNode
        Dim labelAmountRows As DataRow()
        Dim labelAmountIndex As Integer
        Dim labelAmountRow As DataRow
        ' Everything up to the Catch is one guarded block. A throw anywhere stops the rest of that
        ' edit's work: in a cell read, a Double conversion, a node lookup or a remote call.
        ' Statements already sent to the server are not undone, and tables already changed in
        ' memory stay changed.
        Try
            ' The column test for the first branch compares the edited cell's column index, taken
            ' from the event arguments, with an index supplied by EnumLookup.GetInt.
            Dim isFirstColumn As Boolean = AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(326448)
            ' The branch needs the column match and a text comparison whose result is not the
            ' EnumLookup value. That comparison uses the edited cell's value after unwrapping,
            ' cleaning and normalizing, against _firstCellText. And, unlike AndAlso, evaluates
            ' both sides, so this cell is read and converted on every edit in any column. A throw
            ' on the right-hand side goes straight to the Catch, and no later branch is tried for
            ' that edit.
            If isFirstColumn And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e))))))), _firstCellText, AppHelpers.EnumLookup.GetInt(326452) <> 0) <> AppHelpers.EnumLookup.GetInt(326456) Then
                ' This branch sends a single statement. FilterBuilder2.Build assembles it from
                ' four parts in this order: a fixed opening text, the edited cell's text, a fixed
                ' closing text and the current node's key.
                Dim server As RemoteClass.RemoteServer = _remoteServer
                Dim connection As String = AppHelpers.AppSettings.Connection
                ' sqlStart and sqlEnd are fixed texts from ManifestDataHolder. Only the cell text
                ' and the key between them change from one edit to the next.
                Dim sqlStart As String = AppHelpers.ManifestDataHolder.GetString2(447647)
                ' cellText is the raw cell value passed through KeyConverter.ToKey and
                ' SessionState.ToText. It is not the normalized form used in the comparison above.
                ' If Normalize changes the text, the stored value can therefore differ from the
                ' one that was compared.
                Dim cellText As String = AppHelpers.SessionState.ToText(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e)))))
                Dim sqlEnd As String = AppHelpers.ManifestDataHolder.GetString2(447724)
                ' The node key is read late-bound. keyArgs is sized and filled with values from
                ' EnumLookup and then handed to LateIndexReader.InvokeGet together with the
                ' current node's Cells. The same three-step pattern recurs below wherever a node
                ' key is needed, each time with its own EnumLookup indexes.
                Dim keyCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                Dim keyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326460) - 1) {}
                keyArgs(AppHelpers.EnumLookup.GetInt(326464)) = AppHelpers.EnumLookup.GetInt(326468)
                ' ExecuteNonQueryNew's return value is converted to Integer, and
                ' AppSettings.ConnectionStatus is read after the call. The statement is treated as
                ' successful if either the count exceeds the EnumLookup bound or the status,
                ' compared with an empty string, gives the EnumLookup result. The status text is
                ' shown only when neither of those holds. Or here does not short-circuit, so the
                ' status comparison is evaluated even after a large count.
                If Not (AppHelpers.IntConverter.ToInteger(server.ExecuteNonQueryNew(connection, AppHelpers.FilterBuilder2.Build(sqlStart, cellText, sqlEnd, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(keyCells, keyArgs, Nothing))), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(326472) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(326476) <> 0) = AppHelpers.EnumLookup.GetInt(326480)) Then
                    ' The dialog's return value is not acted on. The branch ends after the message
                    ' whether or not the statement took effect.
                    Dim result As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                End If
            Else
                ' The second branch is reached only when the first test failed. It uses the same
                ' column-and-text test, this time against _secondCellText and another EnumLookup
                ' column index.
                Dim isSecondColumn As Boolean = AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(326484)
                If isSecondColumn And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e))))))), _secondCellText, AppHelpers.EnumLookup.GetInt(326488) <> 0) <> AppHelpers.EnumLookup.GetInt(326492) Then
                    ' noteKey is what LookupNoteValue returns for the normalized value of one cell
                    ' of the current node, picked by an EnumLookup index. It decides between two
                    ' paths. One sends the statements built from deleteSql and insertParts. The
                    ' other, in the Else below, updates stored rows and recalculates the tree.
                    Dim noteKey As String = LookupNoteValue(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(326496)))))))
                    ' noteKey is compared with a fixed text from ManifestDataHolder. A result of 0
                    ' takes the deleteSql and insertParts path; any other result takes the
                    ' recalculation path.
                    If AppHelpers.StringComparer.CompareString(noteKey, AppHelpers.ManifestDataHolder.GetString2(129496), AppHelpers.EnumLookup.GetInt(326500) <> 0) = 0 Then
                        Dim deleteServer As RemoteClass.RemoteServer = _remoteServer
                        Dim deleteConnection As String = AppHelpers.AppSettings.Connection
                        ' deleteSql is a fixed text. FilterBuilder.BuildFilter attaches the
                        ' current node's key to it, read with the late-bound pattern and its own
                        ' EnumLookup indexes.
                        Dim deleteSql As String = AppHelpers.ManifestDataHolder.GetString2(447751)
                        Dim deleteCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                        Dim deleteArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326504) - 1) {}
                        deleteArgs(AppHelpers.EnumLookup.GetInt(326508)) = AppHelpers.EnumLookup.GetInt(326512)
                        Dim deletedCount As Integer = AppHelpers.IntConverter.ToInteger(deleteServer.ExecuteNonQueryNew(deleteConnection, AppHelpers.FilterBuilder.BuildFilter(deleteSql, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(deleteCells, deleteArgs, Nothing))), AppHelpers.AppSettings.ConnectionStatus, Nothing))
                        ' This check ignores the returned count, unlike the other checks in this
                        ' method. The status is shown whenever it compares non-zero with an empty
                        ' string, and execution continues to the insertParts statement either way.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(326516) <> 0) <> 0 Then
                            Dim deleteResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                        ' The second statement of this path runs after the first, whatever the
                        ' first's outcome. It is made by joining insertParts, an array whose
                        ' length and slot positions all come from EnumLookup. The order of the
                        ' pieces in the final text is therefore fixed by those indexes, not by the
                        ' order of the assignments below.
                        Dim insertServer As RemoteClass.RemoteServer = _remoteServer
                        Dim insertConnection As String = AppHelpers.AppSettings.Connection
                        Dim insertParts As String() = New String(AppHelpers.EnumLookup.GetInt(326520) - 1) {}
                        ' Fixed fragments from ManifestDataHolder fill some slots. Values from the
                        ' grid and from AppSettings fill the others.
                        insertParts(AppHelpers.EnumLookup.GetInt(326524)) = AppHelpers.ManifestDataHolder.GetString2(447836)
                        Dim insertCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                        Dim insertArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326532) - 1) {}
                        insertArgs(AppHelpers.EnumLookup.GetInt(326536)) = AppHelpers.EnumLookup.GetInt(326540)
                        ' This slot receives the current node's key, read through insertCells and
                        ' insertArgs in the same late-bound way as before.
                        insertParts(AppHelpers.EnumLookup.GetInt(326528)) = AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(insertCells, insertArgs, Nothing))
                        insertParts(AppHelpers.EnumLookup.GetInt(326544)) = AppHelpers.ManifestDataHolder.GetString2(447955)
                        ' This slot holds the cleaned text of another cell of the current node,
                        ' chosen by an EnumLookup index and passed through SessionState.ToText
                        ' before joining.
                        insertParts(AppHelpers.EnumLookup.GetInt(326548)) = AppHelpers.SessionState.ToText(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(326552)))))))
                        insertParts(AppHelpers.EnumLookup.GetInt(326556)) = AppHelpers.ManifestDataHolder.GetString2(95323)
                        ' AppSettings.Original enters the statement as it stands, without the
                        ' Clean or ToText steps applied to the grid values.
                        insertParts(AppHelpers.EnumLookup.GetInt(326560)) = AppHelpers.AppSettings.Original
                        insertParts(AppHelpers.EnumLookup.GetInt(326564)) = AppHelpers.ManifestDataHolder.GetString2(43345)
                        ' This is the same two-part success test as in the first branch. The
                        ' dialog appears only when the count is not above the bound and the status
                        ' comparison misses its expected result.
                        If Not (AppHelpers.IntConverter.ToInteger(insertServer.ExecuteNonQueryNew(insertConnection, AppHelpers.ArrayJoiner.JoinValues(insertParts), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(326568) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(326572) <> 0) = AppHelpers.EnumLookup.GetInt(326576)) Then
                            Dim insertResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                    Else
                        ' _roundingDigits works as a switch for this path. When it is 0, every row
                        ' of a table taken from the current node's cells is passed to
                        ' WriteNoteRow. When it is anything else, those rows are skipped and the
                        ' field is set to an EnumLookup value, which the next edit then tests.
                        If _roundingDigits = 0 Then
                            ' DataTableDuplicator.Collect receives the current node's cell item at
                            ' an EnumLookup index and returns the DataTable walked below. The loop
                            ' reads from that returned table rather than from the grid rows
                            ' themselves.
                            noteTable = AppHelpers.DataTableDuplicator.Collect(AppHelpers.IndexedItemReader.GetItem(AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode), AppHelpers.EnumLookup.GetInt(326580)))
                            Try
                                ' The rows are enumerated by hand, with MoveNext and GetCurrent,
                                ' over that table's Rows. The enumerator is kept in noteRows so
                                ' the Finally can dispose it.
                                noteRows = AppHelpers.EnumeratorFactory4.GetEnumerator(AppHelpers.RowCollectionProvider.GetRows(noteTable))
                                While AppHelpers.EnumeratorMoveNext.MoveNext(noteRows)
                                    noteRow = AppHelpers.EnumeratorCurrent.GetCurrent(noteRows)
                                    ' Each row has its own Try with an empty Catch. A row with a
                                    ' missing or unreadable field is skipped, and the remaining
                                    ' rows are still passed to WriteNoteRow.
                                    Try
                                        ' rowNumber is the cleaned value of one named column of
                                        ' the row, and WriteNoteRow receives it as a string.
                                        rowNumber = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(noteRow, AppHelpers.ManifestDataHolder.GetString2(297277))))
                                        WriteNoteRow(rowNumber)
                                    Catch rowEx As Exception
                                    End Try
                                End While
                            Finally
                                ' This runs after the last row or after a throw escapes the loop.
                                ' The enumerator is disposed only when it implements IDisposable.
                                If TypeOf noteRows Is IDisposable Then
                                    AppHelpers.ComponentCleaner.DisposeUtil(TryCast(noteRows, IDisposable))
                                End If
                            End Try
                        Else
                            ' With a non-zero switch nothing is rewritten on this edit. The
                            ' existence check and the final statement below still run.
                            _roundingDigits = AppHelpers.EnumLookup.GetInt(326584)
                        End If
                        ' The existence check looks at one TagData table, chosen by an EnumLookup
                        ' index. It counts rows matching a filter built from a fixed opening and
                        ' the current node's key. If that count exceeds an EnumLookup bound, the
                        ' clearSql statement is sent. Otherwise the Else may send a new-row
                        ' statement first.
                        Dim noteDataTable As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(326588))
                        Dim filterStart As String = AppHelpers.ManifestDataHolder.GetString2(43199)
                        Dim filterCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                        Dim filterArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326592) - 1) {}
                        filterArgs(AppHelpers.EnumLookup.GetInt(326596)) = AppHelpers.EnumLookup.GetInt(326600)
                        If AppHelpers.RowSelector2.Select(noteDataTable, AppHelpers.FilterBuilder.BuildFilter(filterStart, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(filterCells, filterArgs, Nothing)))).Length > AppHelpers.EnumLookup.GetInt(326604) Then
                            Dim clearServer As RemoteClass.RemoteServer = _remoteServer
                            Dim clearConnection As String = AppHelpers.AppSettings.Connection
                            ' clearSql gets the node key through FilterBuilder.BuildFilter. Its
                            ' status is shown when it compares non-zero with an empty string. The
                            ' final statement is built and sent afterwards either way.
                            Dim clearSql As String = AppHelpers.ManifestDataHolder.GetString2(45985)
                            Dim clearCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim clearArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326608) - 1) {}
                            clearArgs(AppHelpers.EnumLookup.GetInt(326612)) = AppHelpers.EnumLookup.GetInt(326616)
                            Dim clearedCount As Integer = AppHelpers.IntConverter.ToInteger(clearServer.ExecuteNonQueryNew(clearConnection, AppHelpers.FilterBuilder.BuildFilter(clearSql, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(clearCells, clearArgs, Nothing))), AppHelpers.AppSettings.ConnectionStatus, Nothing))
                            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(326620) <> 0) <> 0 Then
                                Dim clearResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            ' sqlParts becomes the final statement for this path. Its slots hold
                            ' fixed fragments around three values: the edited cell converted to
                            ' Double and formatted back to text, the current node's key, and the
                            ' cleaned tree-cell value of another column.
                            Dim sqlParts As String() = New String(AppHelpers.EnumLookup.GetInt(326624) - 1) {}
                            sqlParts(AppHelpers.EnumLookup.GetInt(326628)) = AppHelpers.ManifestDataHolder.GetString2(447964)
                            sqlParts(AppHelpers.EnumLookup.GetInt(326632)) = AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e))))))
                            sqlParts(AppHelpers.EnumLookup.GetInt(326636)) = AppHelpers.ManifestDataHolder.GetString2(4555)
                            Dim sqlCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim sqlArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326644) - 1) {}
                            sqlArgs(AppHelpers.EnumLookup.GetInt(326648)) = AppHelpers.EnumLookup.GetInt(326652)
                            sqlParts(AppHelpers.EnumLookup.GetInt(326640)) = AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(sqlCells, sqlArgs, Nothing))
                            sqlParts(AppHelpers.EnumLookup.GetInt(326656)) = AppHelpers.ManifestDataHolder.GetString2(286000)
                            ' This value is read through TreeCellValueReader.ReadValue, while the
                            ' other cell values here use CellValueReader. Both then go through
                            ' Clean and ToText.
                            sqlParts(AppHelpers.EnumLookup.GetInt(326660)) = AppHelpers.SessionState.ToText(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.TreeCellValueReader.ReadValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(326664))))))
                            sqlParts(AppHelpers.EnumLookup.GetInt(326668)) = AppHelpers.ManifestDataHolder.GetString2(322526)
                            ' The joined text is only stored here. It is sent once, after this If
                            ' and its Else have finished.
                            sqlText = AppHelpers.ArrayJoiner.JoinValues(sqlParts)
                        Else
                            ' When the count did not exceed the bound, the same table and filter
                            ' are checked again. A new-row statement is sent only when no row
                            ' matches at all; otherwise the code goes straight to building the
                            ' final statement.
                            Dim checkTable As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(326672))
                            Dim checkFilterStart As String = AppHelpers.ManifestDataHolder.GetString2(43199)
                            Dim checkCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim checkArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326676) - 1) {}
                            checkArgs(AppHelpers.EnumLookup.GetInt(326680)) = AppHelpers.EnumLookup.GetInt(326684)
                            If AppHelpers.RowSelector2.Select(checkTable, AppHelpers.FilterBuilder.BuildFilter(checkFilterStart, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(checkCells, checkArgs, Nothing)))).Length = 0 Then
                                Dim newRowServer As RemoteClass.RemoteServer = _remoteServer
                                Dim newRowConnection As String = AppHelpers.AppSettings.Connection
                                ' newRowParts follows the same slot layout as sqlParts. Its
                                ' numeric slot holds IndexFormatter's text for an EnumLookup
                                ' constant instead of the edited value, and its leading fragment
                                ' differs. The edited value reaches the server only through the
                                ' final statement sent afterwards.
                                Dim newRowParts As String() = New String(AppHelpers.EnumLookup.GetInt(326688) - 1) {}
                                newRowParts(AppHelpers.EnumLookup.GetInt(326692)) = AppHelpers.ManifestDataHolder.GetString2(448081)
                                newRowParts(AppHelpers.EnumLookup.GetInt(326696)) = AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(326700))
                                newRowParts(AppHelpers.EnumLookup.GetInt(326704)) = AppHelpers.ManifestDataHolder.GetString2(4555)
                                Dim newRowCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                                Dim newRowArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326712) - 1) {}
                                newRowArgs(AppHelpers.EnumLookup.GetInt(326716)) = AppHelpers.EnumLookup.GetInt(326720)
                                newRowParts(AppHelpers.EnumLookup.GetInt(326708)) = AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(newRowCells, newRowArgs, Nothing))
                                newRowParts(AppHelpers.EnumLookup.GetInt(326724)) = AppHelpers.ManifestDataHolder.GetString2(286000)
                                newRowParts(AppHelpers.EnumLookup.GetInt(326728)) = AppHelpers.SessionState.ToText(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.TreeCellValueReader.ReadValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(326732))))))
                                newRowParts(AppHelpers.EnumLookup.GetInt(326736)) = AppHelpers.ManifestDataHolder.GetString2(322526)
                                ' A failed new-row statement is reported through the status
                                ' dialog. The final statement is still built and sent.
                                If Not (AppHelpers.IntConverter.ToInteger(newRowServer.ExecuteNonQueryNew(newRowConnection, AppHelpers.ArrayJoiner.JoinValues(newRowParts), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(326740) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(326744) <> 0) = AppHelpers.EnumLookup.GetInt(326748)) Then
                                    Dim newRowResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                                End If
                            End If
                            ' This sqlParts uses the same fixed fragments and the same three
                            ' values as the If path above. The final statement therefore has the
                            ' same shape whichever way the existence check went; only the
                            ' statements sent before it differ.
                            Dim sqlParts As String() = New String(AppHelpers.EnumLookup.GetInt(326752) - 1) {}
                            sqlParts(AppHelpers.EnumLookup.GetInt(326756)) = AppHelpers.ManifestDataHolder.GetString2(447964)
                            ' This is the same conversion of the edited cell as in the If path, so
                            ' a value the converter cannot handle stops this path here as well.
                            sqlParts(AppHelpers.EnumLookup.GetInt(326760)) = AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e))))))
                            sqlParts(AppHelpers.EnumLookup.GetInt(326764)) = AppHelpers.ManifestDataHolder.GetString2(4555)
                            Dim sqlCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim sqlArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326772) - 1) {}
                            sqlArgs(AppHelpers.EnumLookup.GetInt(326776)) = AppHelpers.EnumLookup.GetInt(326780)
                            sqlParts(AppHelpers.EnumLookup.GetInt(326768)) = AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(sqlCells, sqlArgs, Nothing))
                            sqlParts(AppHelpers.EnumLookup.GetInt(326784)) = AppHelpers.ManifestDataHolder.GetString2(286000)
                            sqlParts(AppHelpers.EnumLookup.GetInt(326788)) = AppHelpers.SessionState.ToText(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.TreeCellValueReader.ReadValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(326792))))))
                            sqlParts(AppHelpers.EnumLookup.GetInt(326796)) = AppHelpers.ManifestDataHolder.GetString2(322526)
                            sqlText = AppHelpers.ArrayJoiner.JoinValues(sqlParts)
                        End If
                        ' The one statement prepared by either path is sent here. A failure is
                        ' reported through the status dialog, but the tree is still recalculated
                        ' below from the grid's own values.
                        If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sqlText, AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(326800) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(326804) <> 0) = AppHelpers.EnumLookup.GetInt(326808)) Then
                            Dim saveResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                        ' saveSelectedNode is called before the recalculation and again after the
                        ' highlight step at the end of this branch.
                        saveSelectedNode()
                        ' targetCellValue comes from the node that ResolveTargetNode returns for
                        ' the current node, not from the current node itself. The tests below mix
                        ' three nodes: that resolved node, the current node and its Parent.
                        Dim targetCellValue As Object = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, AppHelpers.EnumLookup.GetInt(326812)))
                        ' isTotalRow is a normalized comparison of that cell with a fixed key from
                        ' ManifestDataHolder, tested against an EnumLookup result.
                        Dim isTotalRow As Boolean = AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(targetCellValue))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446595)), AppHelpers.EnumLookup.GetInt(326816) <> 0) = AppHelpers.EnumLookup.GetInt(326820)
                        ' IsLinkedNode is asked about the current node itself, not the resolved
                        ' target.
                        Dim isLinked As Boolean = IsLinkedNode(CalendarTree.CurrentNode)
                        ' And binds tighter than Or, so this reads as isTotalRow Or (isLinked And
                        ' the cell test). The cell test compares a cell of the resolved node with
                        ' an empty string. Take isTotalRow False and isLinked True:
                        ' needsParentRows is True only when the cell test gives its EnumLookup
                        ' result. With isLinked False, the cell test cannot make it True.
                        Dim needsParentRows As Boolean = isTotalRow Or isLinked And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, AppHelpers.EnumLookup.GetInt(326824)))))), "", AppHelpers.EnumLookup.GetInt(326828) <> 0) = AppHelpers.EnumLookup.GetInt(326832)
                        ' From here on, each step ORs in one more test: a cell of
                        ' CurrentNode.Parent against a fixed key. Every test reads Parent.Cells.
                        ' If Parent is Nothing, the first read throws, and the outer Catch ends
                        ' the branch before any recalculation.
                        Dim parentTag1 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(326836))))
                        ' matchesParent1 to matchesParent8 form a running OR. Once one test is
                        ' True, every later flag stays True. All the tests are still evaluated,
                        ' because Or does not short-circuit.
                        Dim matchesParent1 As Boolean = needsParentRows Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag1)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446648)), AppHelpers.EnumLookup.GetInt(326840) <> 0) = AppHelpers.EnumLookup.GetInt(326844)
                        Dim currentNode1 As TreeGridNode = CalendarTree.CurrentNode
                        ' Some tests read the Parent through a saved copy of CurrentNode, and
                        ' others read it through CalendarTree.CurrentNode directly. Each read uses
                        ' its own EnumLookup column index.
                        Dim matchesParent2 As Boolean = matchesParent1 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode1.Parent.Cells, AppHelpers.EnumLookup.GetInt(326848)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446711)), AppHelpers.EnumLookup.GetInt(326852) <> 0) = AppHelpers.EnumLookup.GetInt(326856)
                        Dim parentTag2 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(326860))))
                        Dim matchesParent3 As Boolean = matchesParent2 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag2)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446782)), AppHelpers.EnumLookup.GetInt(326864) <> 0) = AppHelpers.EnumLookup.GetInt(326868)
                        Dim currentNode2 As TreeGridNode = CalendarTree.CurrentNode
                        Dim matchesParent4 As Boolean = matchesParent3 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode2.Parent.Cells, AppHelpers.EnumLookup.GetInt(326872)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446845)), AppHelpers.EnumLookup.GetInt(326876) <> 0) = AppHelpers.EnumLookup.GetInt(326880)
                        Dim parentTag3 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(326884))))
                        Dim matchesParent5 As Boolean = matchesParent4 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag3)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446912)), AppHelpers.EnumLookup.GetInt(326888) <> 0) = AppHelpers.EnumLookup.GetInt(326892)
                        Dim currentNode3 As TreeGridNode = CalendarTree.CurrentNode
                        Dim matchesParent6 As Boolean = matchesParent5 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode3.Parent.Cells, AppHelpers.EnumLookup.GetInt(326896)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446959)), AppHelpers.EnumLookup.GetInt(326900) <> 0) = AppHelpers.EnumLookup.GetInt(326904)
                        Dim parentTag4 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(326908))))
                        ' parentTag4 is compared with the same fixed key as parentTag1, but it is
                        ' read through a column index of its own.
                        Dim matchesParent7 As Boolean = matchesParent6 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag4)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446648)), AppHelpers.EnumLookup.GetInt(326912) <> 0) = AppHelpers.EnumLookup.GetInt(326916)
                        Dim currentNode4 As TreeGridNode = CalendarTree.CurrentNode
                        Dim matchesParent8 As Boolean = matchesParent7 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode4.Parent.Cells, AppHelpers.EnumLookup.GetInt(326920)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447034)), AppHelpers.EnumLookup.GetInt(326924) <> 0) = AppHelpers.EnumLookup.GetInt(326928)
                        Dim parentTag5 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(326932))))
                        ' The final test decides the route. If any test matched, AppendNodeRows
                        ' receives the Parent's key. Otherwise WriteNodeAmounts works on the
                        ' current node, and the detail-row copy may follow.
                        If matchesParent8 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag5)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447111)), AppHelpers.EnumLookup.GetInt(326936) <> 0) = AppHelpers.EnumLookup.GetInt(326940) Then
                            Dim parentCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode.Parent)
                            Dim parentArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326944) - 1) {}
                            parentArgs(AppHelpers.EnumLookup.GetInt(326948)) = AppHelpers.EnumLookup.GetInt(326952)
                            ' The Parent's key is read late-bound, converted to Double, rounded
                            ' and then cast with CInt. A key cell holding 42 therefore passes 42.
                            ' A value the converter rejects throws into the outer Catch.
                            AppendNodeRows(CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(parentCells, parentArgs, Nothing))))))
                        Else
                            Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim nodeArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(326956) - 1) {}
                            nodeArgs(AppHelpers.EnumLookup.GetInt(326960)) = AppHelpers.EnumLookup.GetInt(326964)
                            ' WriteNodeAmounts receives both the rounded key of the current node
                            ' and the node itself.
                            WriteNodeAmounts(CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing))))), CalendarTree.CurrentNode)
                            ' Two cells of the resolved target node decide whether the detail copy
                            ' runs. A match on either fixed key is enough, and both cells are read
                            ' before the test is made.
                            Dim totalCellValue As Object = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, AppHelpers.EnumLookup.GetInt(326968)))
                            Dim isSumRow As Boolean = AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(totalCellValue))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447192)), AppHelpers.EnumLookup.GetInt(326972) <> 0) = AppHelpers.EnumLookup.GetInt(326976)
                            Dim typeCellValue As Object = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, AppHelpers.EnumLookup.GetInt(326980)))
                            If isSumRow Or AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(typeCellValue))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447257)), AppHelpers.EnumLookup.GetInt(326984) <> 0) = AppHelpers.EnumLookup.GetInt(326988) Then
                                ' detailRows are the TagData rows that match a fixed filter. The
                                ' loop below copies from at most one of them. It stops at the
                                ' first row whose id resolves to a node under the target, either
                                ' after copying or at one of the Exit For checks.
                                detailRows = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(326992)), AppHelpers.ManifestDataHolder.GetString2(447326))
                                ' Both the start index and the step come from EnumLookup, and the
                                ' rows are read by index up to the last element.
                                For detailIndex = AppHelpers.EnumLookup.GetInt(326996) To detailRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(327344)
                                    detailRow = detailRows(detailIndex)
                                    ' The row's id column is converted to Double, rounded and cast
                                    ' to Integer. GetNode then looks for that id under the
                                    ' resolved target node. Rows whose id finds no node are passed
                                    ' over without effect.
                                    Dim rowId As Integer = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(detailRow, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                                    targetNode = GetNode(rowId, ResolveTargetNode(CalendarTree.CurrentNode))
                                    If targetNode IsNot Nothing Then
                                        ' amountRows come from another fixed filter on a TagData
                                        ' table. The inner loop keeps the first row whose id
                                        ' resolves to a node and stops there.
                                        amountRows = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(327000)), AppHelpers.ManifestDataHolder.GetString2(447445))
                                        For amountIndex = AppHelpers.EnumLookup.GetInt(327004) To amountRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(327008)
                                            amountRow = amountRows(amountIndex)
                                            Dim amountId As Integer = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(amountRow, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                                            amountNode = GetNode(amountId, ResolveTargetNode(CalendarTree.CurrentNode))
                                            If amountNode IsNot Nothing Then
                                                Exit For
                                            End If
                                        Next
                                        ' amountNode is declared at the top of the method and
                                        ' starts as Nothing. If amountRows is empty, or none of
                                        ' its ids resolves, this test ends the outer loop and
                                        ' nothing is copied.
                                        If amountNode Is Nothing Then
                                            Exit For
                                        End If
                                        ' totalNode is looked up by a fixed name under the
                                        ' resolved target node. If no node is found, the outer
                                        ' loop also ends without copying.
                                        totalNode = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(447570), ResolveTargetNode(CalendarTree.CurrentNode), AppHelpers.EnumLookup.GetInt(327012) <> 0)
                                        If totalNode Is Nothing Then
                                            Exit For
                                        End If
                                        ' Two cells of targetNode are overwritten. Each gets the
                                        ' formatted amountNode cell combined by + with the
                                        ' formatted totalNode cell, with both sides passed through
                                        ' SessionState.Clean before NumberConverter.Format.
                                        ' Whether + adds or joins depends on what Format returns.
                                        Dim amountCell1 As DataGridViewCell = AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327016))
                                        Dim amountValue1 As Object = AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(amountNode.Cells, AppHelpers.EnumLookup.GetInt(327020))))
                                        AppHelpers.CellWriter.SetValue(amountCell1, AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(amountValue1))) + AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(totalNode.Cells, AppHelpers.EnumLookup.GetInt(327024))))))))
                                        Dim amountCell2 As DataGridViewCell = AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327028))
                                        Dim amountValue2 As Object = AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(amountNode.Cells, AppHelpers.EnumLookup.GetInt(327032))))
                                        AppHelpers.CellWriter.SetValue(amountCell2, AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(amountValue2))) + AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(totalNode.Cells, AppHelpers.EnumLookup.GetInt(327036))))))))
                                        ' Before new rows are added, the row collections of two
                                        ' tables reached late-bound through targetNode's cells are
                                        ' cleared. Each is reached through its own EnumLookup
                                        ' index.
                                        Dim clearTableCells1 As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim clearTableArgs1 As Object() = New Object(AppHelpers.EnumLookup.GetInt(327040) - 1) {}
                                        clearTableArgs1(AppHelpers.EnumLookup.GetInt(327044)) = AppHelpers.EnumLookup.GetInt(327048)
                                        AppHelpers.DataTableClearer.Clear(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.LateIndexReader.InvokeGet(clearTableCells1, clearTableArgs1, Nothing)))
                                        Dim clearTableCells2 As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim clearTableArgs2 As Object() = New Object(AppHelpers.EnumLookup.GetInt(327052) - 1) {}
                                        clearTableArgs2(AppHelpers.EnumLookup.GetInt(327056)) = AppHelpers.EnumLookup.GetInt(327060)
                                        AppHelpers.DataTableClearer.Clear(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.LateIndexReader.InvokeGet(clearTableCells2, clearTableArgs2, Nothing)))
                                        ' firstValues builds a new row for another table reached
                                        ' through targetNode's cells. Each value sits at its own
                                        ' EnumLookup slot: an EnumLookup constant, a formatted
                                        ' member result, a formatted cleaned cell value, an empty
                                        ' string, a cleaned cell text and a second empty string.
                                        Dim firstCells As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim firstArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327064) - 1) {}
                                        firstArgs(AppHelpers.EnumLookup.GetInt(327068)) = AppHelpers.EnumLookup.GetInt(327072)
                                        Dim firstRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.LateIndexReader.InvokeGet(firstCells, firstArgs, Nothing))
                                        Dim firstValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(327076) - 1) {}
                                        firstValues(AppHelpers.EnumLookup.GetInt(327080)) = AppHelpers.EnumLookup.GetInt(327084)
                                        Dim firstKeyCells As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim firstMemberName As String = AppHelpers.ManifestDataHolder.GetString2(446219)
                                        Dim firstKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327092) - 1) {}
                                        firstKeyArgs(AppHelpers.EnumLookup.GetInt(327096)) = AppHelpers.EnumLookup.GetInt(327100)
                                        ' The member name comes from ManifestDataHolder, and
                                        ' MemberInvoker2.InvokeSheetMember calls it late-bound on
                                        ' the node's cells. The result is turned into a key and
                                        ' formatted before it is stored.
                                        firstValues(AppHelpers.EnumLookup.GetInt(327088)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(firstKeyCells, Nothing, firstMemberName, firstKeyArgs, Nothing, Nothing, Nothing)))
                                        firstValues(AppHelpers.EnumLookup.GetInt(327104)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327108))))))
                                        firstValues(AppHelpers.EnumLookup.GetInt(327112)) = ""
                                        firstValues(AppHelpers.EnumLookup.GetInt(327116)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327120))))))
                                        firstValues(AppHelpers.EnumLookup.GetInt(327124)) = ""
                                        Dim firstNewRow As DataRow = AppHelpers.RowAdder.AddRow(firstRows, firstValues)
                                        ' secondValues repeats the firstValues layout for a
                                        ' further table reached through targetNode's cells, with
                                        ' its own set of EnumLookup indexes.
                                        Dim secondCells As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim secondArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327128) - 1) {}
                                        secondArgs(AppHelpers.EnumLookup.GetInt(327132)) = AppHelpers.EnumLookup.GetInt(327136)
                                        Dim secondRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.LateIndexReader.InvokeGet(secondCells, secondArgs, Nothing))
                                        Dim secondValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(327140) - 1) {}
                                        secondValues(AppHelpers.EnumLookup.GetInt(327144)) = AppHelpers.EnumLookup.GetInt(327148)
                                        Dim secondKeyCells As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim secondMemberName As String = AppHelpers.ManifestDataHolder.GetString2(446219)
                                        Dim secondKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327156) - 1) {}
                                        secondKeyArgs(AppHelpers.EnumLookup.GetInt(327160)) = AppHelpers.EnumLookup.GetInt(327164)
                                        secondValues(AppHelpers.EnumLookup.GetInt(327152)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(secondKeyCells, Nothing, secondMemberName, secondKeyArgs, Nothing, Nothing, Nothing)))
                                        secondValues(AppHelpers.EnumLookup.GetInt(327168)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327172))))))
                                        secondValues(AppHelpers.EnumLookup.GetInt(327176)) = ""
                                        secondValues(AppHelpers.EnumLookup.GetInt(327180)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327184))))))
                                        secondValues(AppHelpers.EnumLookup.GetInt(327188)) = ""
                                        Dim secondNewRow As DataRow = AppHelpers.RowAdder.AddRow(secondRows, secondValues)
                                        ' PrevDtDel and DtDel each receive a shorter row: the node
                                        ' key, read late-bound and converted to Double, plus an
                                        ' empty string.
                                        Dim prevDelRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(PrevDtDel)
                                        Dim prevDelValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(327192) - 1) {}
                                        Dim prevDelCells As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim prevDelArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327200) - 1) {}
                                        prevDelArgs(AppHelpers.EnumLookup.GetInt(327204)) = AppHelpers.EnumLookup.GetInt(327208)
                                        prevDelValues(AppHelpers.EnumLookup.GetInt(327196)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(prevDelCells, prevDelArgs, Nothing)))
                                        prevDelValues(AppHelpers.EnumLookup.GetInt(327212)) = ""
                                        Dim prevDelNewRow As DataRow = AppHelpers.RowAdder.AddRow(prevDelRows, prevDelValues)
                                        Dim delRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(DtDel)
                                        Dim delValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(327216) - 1) {}
                                        Dim delCells As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim delArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327224) - 1) {}
                                        delArgs(AppHelpers.EnumLookup.GetInt(327228)) = AppHelpers.EnumLookup.GetInt(327232)
                                        delValues(AppHelpers.EnumLookup.GetInt(327220)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(delCells, delArgs, Nothing)))
                                        delValues(AppHelpers.EnumLookup.GetInt(327236)) = ""
                                        Dim delNewRow As DataRow = AppHelpers.RowAdder.AddRow(delRows, delValues)
                                        ' Prevdt and TagTable receive rows built like firstValues.
                                        ' Of the six rows added in this step, four share that
                                        ' layout and two carry only the key.
                                        Dim prevRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(Prevdt)
                                        Dim prevValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(327240) - 1) {}
                                        prevValues(AppHelpers.EnumLookup.GetInt(327244)) = AppHelpers.EnumLookup.GetInt(327248)
                                        Dim prevKeyCells As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim prevMemberName As String = AppHelpers.ManifestDataHolder.GetString2(446219)
                                        Dim prevKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327256) - 1) {}
                                        prevKeyArgs(AppHelpers.EnumLookup.GetInt(327260)) = AppHelpers.EnumLookup.GetInt(327264)
                                        prevValues(AppHelpers.EnumLookup.GetInt(327252)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(prevKeyCells, Nothing, prevMemberName, prevKeyArgs, Nothing, Nothing, Nothing)))
                                        prevValues(AppHelpers.EnumLookup.GetInt(327268)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327272))))))
                                        prevValues(AppHelpers.EnumLookup.GetInt(327276)) = ""
                                        prevValues(AppHelpers.EnumLookup.GetInt(327280)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327284))))))
                                        prevValues(AppHelpers.EnumLookup.GetInt(327288)) = ""
                                        Dim prevNewRow As DataRow = AppHelpers.RowAdder.AddRow(prevRows, prevValues)
                                        Dim tagRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(TagTable)
                                        Dim tagValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(327292) - 1) {}
                                        tagValues(AppHelpers.EnumLookup.GetInt(327296)) = AppHelpers.EnumLookup.GetInt(327300)
                                        Dim tagKeyCells As Object = AppHelpers.NodeAccessor.GetCells(targetNode)
                                        Dim tagMemberName As String = AppHelpers.ManifestDataHolder.GetString2(446219)
                                        Dim tagKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327308) - 1) {}
                                        tagKeyArgs(AppHelpers.EnumLookup.GetInt(327312)) = AppHelpers.EnumLookup.GetInt(327316)
                                        tagValues(AppHelpers.EnumLookup.GetInt(327304)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(tagKeyCells, Nothing, tagMemberName, tagKeyArgs, Nothing, Nothing, Nothing)))
                                        tagValues(AppHelpers.EnumLookup.GetInt(327320)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327324))))))
                                        tagValues(AppHelpers.EnumLookup.GetInt(327328)) = ""
                                        tagValues(AppHelpers.EnumLookup.GetInt(327332)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(targetNode.Cells, AppHelpers.EnumLookup.GetInt(327336))))))
                                        tagValues(AppHelpers.EnumLookup.GetInt(327340)) = ""
                                        Dim tagNewRow As DataRow = AppHelpers.RowAdder.AddRow(tagRows, tagValues)
                                        ' After one successful copy the outer loop stops, so later
                                        ' detail rows are never examined.
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' The current node's key is rounded to Integer and passed to
                        ' ApplyNodeHighlight. That call runs whether the route above was
                        ' AppendNodeRows or WriteNodeAmounts.
                        Dim highlightCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                        Dim highlightArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327348) - 1) {}
                        highlightArgs(AppHelpers.EnumLookup.GetInt(327352)) = AppHelpers.EnumLookup.GetInt(327356)
                        Dim highlighted As Boolean = ApplyNodeHighlight(CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(highlightCells, highlightArgs, Nothing))))))
                        ' This is the second call to saveSelectedNode, made after the
                        ' recalculation and the highlight.
                        saveSelectedNode()
                    End If
                Else
                    ' The label-column branch is tried only when neither earlier branch ran. It
                    ' repeats the second branch's recalculation path without the noteKey split. It
                    ' has the same _roundingDigits switch, existence check, final statement, tree
                    ' recalculation and highlight.
                    Dim isLabelColumn As Boolean = AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(327360)
                    If isLabelColumn And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e))))))), _labelText, AppHelpers.EnumLookup.GetInt(327364) <> 0) <> AppHelpers.EnumLookup.GetInt(327368) Then
                        ' This is the same switch as in the second branch. At 0 every row is
                        ' rewritten through WriteNoteRow; any other value is reset to an
                        ' EnumLookup value instead.
                        If _roundingDigits = 0 Then
                            labelTable = AppHelpers.DataTableDuplicator.Collect(AppHelpers.IndexedItemReader.GetItem(AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode), AppHelpers.EnumLookup.GetInt(327372)))
                            Try
                                labelRows = AppHelpers.EnumeratorFactory4.GetEnumerator(AppHelpers.RowCollectionProvider.GetRows(labelTable))
                                While AppHelpers.EnumeratorMoveNext.MoveNext(labelRows)
                                    labelRow = AppHelpers.EnumeratorCurrent.GetCurrent(labelRows)
                                    ' As before, each row's failure is swallowed separately, so
                                    ' one bad row does not stop the rest.
                                    Try
                                        labelRowNumber = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(297277))))
                                        WriteNoteRow(labelRowNumber)
                                    Catch labelEx As Exception
                                    End Try
                                End While
                            Finally
                                ' The enumerator is disposed whether the loop finished or threw,
                                ' but only if it implements IDisposable.
                                If TypeOf labelRows Is IDisposable Then
                                    AppHelpers.ComponentCleaner.DisposeUtil(TryCast(labelRows, IDisposable))
                                End If
                            End Try
                        Else
                            _roundingDigits = AppHelpers.EnumLookup.GetInt(327376)
                        End If
                        ' This is the same existence check as in the second branch, with the same
                        ' filter opening and the node key.
                        Dim labelDataTable As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(327380))
                        Dim filterStart As String = AppHelpers.ManifestDataHolder.GetString2(43199)
                        Dim filterCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                        Dim filterArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327384) - 1) {}
                        filterArgs(AppHelpers.EnumLookup.GetInt(327388)) = AppHelpers.EnumLookup.GetInt(327392)
                        If AppHelpers.RowSelector2.Select(labelDataTable, AppHelpers.FilterBuilder.BuildFilter(filterStart, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(filterCells, filterArgs, Nothing)))).Length > AppHelpers.EnumLookup.GetInt(327396) Then
                            Dim clearServer As RemoteClass.RemoteServer = _remoteServer
                            Dim clearConnection As String = AppHelpers.AppSettings.Connection
                            ' clearSql here comes from a different ManifestDataHolder entry than
                            ' in the second branch, so the label column clears with its own
                            ' statement.
                            Dim clearSql As String = AppHelpers.ManifestDataHolder.GetString2(46176)
                            Dim clearCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim clearArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327400) - 1) {}
                            clearArgs(AppHelpers.EnumLookup.GetInt(327404)) = AppHelpers.EnumLookup.GetInt(327408)
                            Dim clearedCount As Integer = AppHelpers.IntConverter.ToInteger(clearServer.ExecuteNonQueryNew(clearConnection, AppHelpers.FilterBuilder.BuildFilter(clearSql, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(clearCells, clearArgs, Nothing))), AppHelpers.AppSettings.ConnectionStatus, Nothing))
                            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(327412) <> 0) <> 0 Then
                                Dim clearResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            ' This final statement's leading fragment is the one the second branch
                            ' uses for its new-row statement. The label's new-row statement uses
                            ' the second branch's final fragment. The other fragments and the
                            ' three values match the second branch.
                            Dim sqlParts As String() = New String(AppHelpers.EnumLookup.GetInt(327416) - 1) {}
                            sqlParts(AppHelpers.EnumLookup.GetInt(327420)) = AppHelpers.ManifestDataHolder.GetString2(448081)
                            ' As in the second branch, the edited cell is converted to Double and
                            ' formatted, so the statement carries the numeric form of the entry.
                            sqlParts(AppHelpers.EnumLookup.GetInt(327424)) = AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e))))))
                            sqlParts(AppHelpers.EnumLookup.GetInt(327428)) = AppHelpers.ManifestDataHolder.GetString2(4555)
                            Dim sqlCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim sqlArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327436) - 1) {}
                            sqlArgs(AppHelpers.EnumLookup.GetInt(327440)) = AppHelpers.EnumLookup.GetInt(327444)
                            sqlParts(AppHelpers.EnumLookup.GetInt(327432)) = AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(sqlCells, sqlArgs, Nothing))
                            sqlParts(AppHelpers.EnumLookup.GetInt(327448)) = AppHelpers.ManifestDataHolder.GetString2(286000)
                            sqlParts(AppHelpers.EnumLookup.GetInt(327452)) = AppHelpers.SessionState.ToText(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.TreeCellValueReader.ReadValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(327456))))))
                            sqlParts(AppHelpers.EnumLookup.GetInt(327460)) = AppHelpers.ManifestDataHolder.GetString2(322526)
                            sqlText = AppHelpers.ArrayJoiner.JoinValues(sqlParts)
                        Else
                            Dim checkTable As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(327464))
                            Dim checkFilterStart As String = AppHelpers.ManifestDataHolder.GetString2(43199)
                            Dim checkCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim checkArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327468) - 1) {}
                            checkArgs(AppHelpers.EnumLookup.GetInt(327472)) = AppHelpers.EnumLookup.GetInt(327476)
                            ' A new-row statement is sent before the final one only when no
                            ' TagData row matches at all.
                            If AppHelpers.RowSelector2.Select(checkTable, AppHelpers.FilterBuilder.BuildFilter(checkFilterStart, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(checkCells, checkArgs, Nothing)))).Length = 0 Then
                                Dim newRowServer As RemoteClass.RemoteServer = _remoteServer
                                Dim newRowConnection As String = AppHelpers.AppSettings.Connection
                                Dim newRowParts As String() = New String(AppHelpers.EnumLookup.GetInt(327480) - 1) {}
                                newRowParts(AppHelpers.EnumLookup.GetInt(327484)) = AppHelpers.ManifestDataHolder.GetString2(447964)
                                ' The numeric slot of the new-row statement is IndexFormatter's
                                ' text for an EnumLookup constant, not the edited value.
                                newRowParts(AppHelpers.EnumLookup.GetInt(327488)) = AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(327492))
                                newRowParts(AppHelpers.EnumLookup.GetInt(327496)) = AppHelpers.ManifestDataHolder.GetString2(4555)
                                Dim newRowCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                                Dim newRowArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327504) - 1) {}
                                newRowArgs(AppHelpers.EnumLookup.GetInt(327508)) = AppHelpers.EnumLookup.GetInt(327512)
                                newRowParts(AppHelpers.EnumLookup.GetInt(327500)) = AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(newRowCells, newRowArgs, Nothing))
                                newRowParts(AppHelpers.EnumLookup.GetInt(327516)) = AppHelpers.ManifestDataHolder.GetString2(286000)
                                newRowParts(AppHelpers.EnumLookup.GetInt(327520)) = AppHelpers.SessionState.ToText(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.TreeCellValueReader.ReadValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(327524))))))
                                newRowParts(AppHelpers.EnumLookup.GetInt(327528)) = AppHelpers.ManifestDataHolder.GetString2(322526)
                                If Not (AppHelpers.IntConverter.ToInteger(newRowServer.ExecuteNonQueryNew(newRowConnection, AppHelpers.ArrayJoiner.JoinValues(newRowParts), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(327532) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(327536) <> 0) = AppHelpers.EnumLookup.GetInt(327540)) Then
                                    Dim newRowResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                                End If
                            End If
                            ' The fragments and values here match the If path above. The final
                            ' statement has the same shape either way.
                            Dim sqlParts As String() = New String(AppHelpers.EnumLookup.GetInt(327544) - 1) {}
                            sqlParts(AppHelpers.EnumLookup.GetInt(327548)) = AppHelpers.ManifestDataHolder.GetString2(448081)
                            sqlParts(AppHelpers.EnumLookup.GetInt(327552)) = AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e))))))
                            sqlParts(AppHelpers.EnumLookup.GetInt(327556)) = AppHelpers.ManifestDataHolder.GetString2(4555)
                            Dim sqlCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim sqlArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327564) - 1) {}
                            sqlArgs(AppHelpers.EnumLookup.GetInt(327568)) = AppHelpers.EnumLookup.GetInt(327572)
                            sqlParts(AppHelpers.EnumLookup.GetInt(327560)) = AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(sqlCells, sqlArgs, Nothing))
                            sqlParts(AppHelpers.EnumLookup.GetInt(327576)) = AppHelpers.ManifestDataHolder.GetString2(286000)
                            sqlParts(AppHelpers.EnumLookup.GetInt(327580)) = AppHelpers.SessionState.ToText(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.TreeCellValueReader.ReadValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(327584))))))
                            sqlParts(AppHelpers.EnumLookup.GetInt(327588)) = AppHelpers.ManifestDataHolder.GetString2(322526)
                            sqlText = AppHelpers.ArrayJoiner.JoinValues(sqlParts)
                        End If
                        ' The final statement is sent here. A failure is reported, and the
                        ' recalculation still follows.
                        If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sqlText, AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(327592) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(327596) <> 0) = AppHelpers.EnumLookup.GetInt(327600)) Then
                            Dim saveResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                        End If
                        ' From here to the highlight, the steps match the second branch line for
                        ' line. A change to the tree recalculation normally has to be made in both
                        ' places.
                        saveSelectedNode()
                        Dim targetCellValue As Object = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, AppHelpers.EnumLookup.GetInt(327604)))
                        Dim isTotalRow As Boolean = AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(targetCellValue))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446595)), AppHelpers.EnumLookup.GetInt(327608) <> 0) = AppHelpers.EnumLookup.GetInt(327612)
                        Dim isLinked As Boolean = IsLinkedNode(CalendarTree.CurrentNode)
                        ' The precedence is the same as in the second branch: isTotalRow Or
                        ' (isLinked And the cell test).
                        Dim needsParentRows As Boolean = isTotalRow Or isLinked And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, AppHelpers.EnumLookup.GetInt(327616)))))), "", AppHelpers.EnumLookup.GetInt(327620) <> 0) = AppHelpers.EnumLookup.GetInt(327624)
                        ' Each of these tests reads CurrentNode.Parent. A node without a Parent
                        ' throws here, and the outer Catch reports it.
                        Dim parentTag1 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(327628))))
                        Dim matchesParent1 As Boolean = needsParentRows Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag1)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446648)), AppHelpers.EnumLookup.GetInt(327632) <> 0) = AppHelpers.EnumLookup.GetInt(327636)
                        Dim currentNode1 As TreeGridNode = CalendarTree.CurrentNode
                        Dim matchesParent2 As Boolean = matchesParent1 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode1.Parent.Cells, AppHelpers.EnumLookup.GetInt(327640)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446711)), AppHelpers.EnumLookup.GetInt(327644) <> 0) = AppHelpers.EnumLookup.GetInt(327648)
                        Dim parentTag2 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(327652))))
                        Dim matchesParent3 As Boolean = matchesParent2 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag2)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446782)), AppHelpers.EnumLookup.GetInt(327656) <> 0) = AppHelpers.EnumLookup.GetInt(327660)
                        Dim currentNode2 As TreeGridNode = CalendarTree.CurrentNode
                        Dim matchesParent4 As Boolean = matchesParent3 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode2.Parent.Cells, AppHelpers.EnumLookup.GetInt(327664)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446845)), AppHelpers.EnumLookup.GetInt(327668) <> 0) = AppHelpers.EnumLookup.GetInt(327672)
                        Dim parentTag3 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(327676))))
                        Dim matchesParent5 As Boolean = matchesParent4 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag3)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446912)), AppHelpers.EnumLookup.GetInt(327680) <> 0) = AppHelpers.EnumLookup.GetInt(327684)
                        Dim currentNode3 As TreeGridNode = CalendarTree.CurrentNode
                        Dim matchesParent6 As Boolean = matchesParent5 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode3.Parent.Cells, AppHelpers.EnumLookup.GetInt(327688)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446959)), AppHelpers.EnumLookup.GetInt(327692) <> 0) = AppHelpers.EnumLookup.GetInt(327696)
                        Dim parentTag4 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(327700))))
                        Dim matchesParent7 As Boolean = matchesParent6 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag4)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446648)), AppHelpers.EnumLookup.GetInt(327704) <> 0) = AppHelpers.EnumLookup.GetInt(327708)
                        Dim currentNode4 As TreeGridNode = CalendarTree.CurrentNode
                        Dim matchesParent8 As Boolean = matchesParent7 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode4.Parent.Cells, AppHelpers.EnumLookup.GetInt(327712)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447034)), AppHelpers.EnumLookup.GetInt(327716) <> 0) = AppHelpers.EnumLookup.GetInt(327720)
                        Dim parentTag5 As String = AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(327724))))
                        ' Any match among the Parent tests sends the Parent's key to
                        ' AppendNodeRows. Otherwise WriteNodeAmounts and the detail copy run for
                        ' the current node.
                        If matchesParent8 Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(parentTag5)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447111)), AppHelpers.EnumLookup.GetInt(327728) <> 0) = AppHelpers.EnumLookup.GetInt(327732) Then
                            Dim parentCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode.Parent)
                            Dim parentArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327736) - 1) {}
                            parentArgs(AppHelpers.EnumLookup.GetInt(327740)) = AppHelpers.EnumLookup.GetInt(327744)
                            AppendNodeRows(CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(parentCells, parentArgs, Nothing))))))
                        Else
                            Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim nodeArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327748) - 1) {}
                            nodeArgs(AppHelpers.EnumLookup.GetInt(327752)) = AppHelpers.EnumLookup.GetInt(327756)
                            WriteNodeAmounts(CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing))))), CalendarTree.CurrentNode)
                            Dim totalCellValue As Object = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, AppHelpers.EnumLookup.GetInt(327760)))
                            Dim isSumRow As Boolean = AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(totalCellValue))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447192)), AppHelpers.EnumLookup.GetInt(327764) <> 0) = AppHelpers.EnumLookup.GetInt(327768)
                            Dim typeCellValue As Object = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, AppHelpers.EnumLookup.GetInt(327772)))
                            If isSumRow Or AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(typeCellValue))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447257)), AppHelpers.EnumLookup.GetInt(327776) <> 0) = AppHelpers.EnumLookup.GetInt(327780) Then
                                ' This is the same detail-row copy as in the second branch, using
                                ' the label-prefixed locals. At most one detail row is copied.
                                labelDetailRows = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(327784)), AppHelpers.ManifestDataHolder.GetString2(447326))
                                For labelDetailIndex = AppHelpers.EnumLookup.GetInt(327788) To labelDetailRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(328136)
                                    labelDetailRow = labelDetailRows(labelDetailIndex)
                                    Dim rowId As Integer = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelDetailRow, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                                    labelTargetNode = GetNode(rowId, ResolveTargetNode(CalendarTree.CurrentNode))
                                    If labelTargetNode IsNot Nothing Then
                                        labelAmountRows = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(327792)), AppHelpers.ManifestDataHolder.GetString2(447445))
                                        For labelAmountIndex = AppHelpers.EnumLookup.GetInt(327796) To labelAmountRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(327800)
                                            labelAmountRow = labelAmountRows(labelAmountIndex)
                                            Dim amountId As Integer = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelAmountRow, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                                            labelAmountNode = GetNode(amountId, ResolveTargetNode(CalendarTree.CurrentNode))
                                            If labelAmountNode IsNot Nothing Then
                                                Exit For
                                            End If
                                        Next
                                        ' labelAmountNode starts as Nothing, so an empty or
                                        ' unmatched amount list ends the loop before any cell is
                                        ' written.
                                        If labelAmountNode Is Nothing Then
                                            Exit For
                                        End If
                                        ' A missing total node also ends the loop without writing
                                        ' anything.
                                        labelTotalNode = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(447570), ResolveTargetNode(CalendarTree.CurrentNode), AppHelpers.EnumLookup.GetInt(327804) <> 0)
                                        If labelTotalNode Is Nothing Then
                                            Exit For
                                        End If
                                        ' Two cells of the target node get the amount node's value
                                        ' combined by + with the total node's value. Each value is
                                        ' cleaned and formatted first.
                                        Dim amountCell1 As DataGridViewCell = AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(327808))
                                        Dim amountValue1 As Object = AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelAmountNode.Cells, AppHelpers.EnumLookup.GetInt(327812))))
                                        AppHelpers.CellWriter.SetValue(amountCell1, AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(amountValue1))) + AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTotalNode.Cells, AppHelpers.EnumLookup.GetInt(327816))))))))
                                        Dim amountCell2 As DataGridViewCell = AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(327820))
                                        Dim amountValue2 As Object = AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelAmountNode.Cells, AppHelpers.EnumLookup.GetInt(327824))))
                                        AppHelpers.CellWriter.SetValue(amountCell2, AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(amountValue2))) + AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTotalNode.Cells, AppHelpers.EnumLookup.GetInt(327828))))))))
                                        ' Two tables reached through the target node's cells are
                                        ' cleared before the six row additions that follow.
                                        Dim clearTableCells1 As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim clearTableArgs1 As Object() = New Object(AppHelpers.EnumLookup.GetInt(327832) - 1) {}
                                        clearTableArgs1(AppHelpers.EnumLookup.GetInt(327836)) = AppHelpers.EnumLookup.GetInt(327840)
                                        AppHelpers.DataTableClearer.Clear(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.LateIndexReader.InvokeGet(clearTableCells1, clearTableArgs1, Nothing)))
                                        Dim clearTableCells2 As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim clearTableArgs2 As Object() = New Object(AppHelpers.EnumLookup.GetInt(327844) - 1) {}
                                        clearTableArgs2(AppHelpers.EnumLookup.GetInt(327848)) = AppHelpers.EnumLookup.GetInt(327852)
                                        AppHelpers.DataTableClearer.Clear(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.LateIndexReader.InvokeGet(clearTableCells2, clearTableArgs2, Nothing)))
                                        Dim firstCells As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim firstArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327856) - 1) {}
                                        firstArgs(AppHelpers.EnumLookup.GetInt(327860)) = AppHelpers.EnumLookup.GetInt(327864)
                                        Dim firstRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.LateIndexReader.InvokeGet(firstCells, firstArgs, Nothing))
                                        Dim firstValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(327868) - 1) {}
                                        firstValues(AppHelpers.EnumLookup.GetInt(327872)) = AppHelpers.EnumLookup.GetInt(327876)
                                        Dim firstKeyCells As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim firstMemberName As String = AppHelpers.ManifestDataHolder.GetString2(446219)
                                        Dim firstKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327884) - 1) {}
                                        firstKeyArgs(AppHelpers.EnumLookup.GetInt(327888)) = AppHelpers.EnumLookup.GetInt(327892)
                                        firstValues(AppHelpers.EnumLookup.GetInt(327880)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(firstKeyCells, Nothing, firstMemberName, firstKeyArgs, Nothing, Nothing, Nothing)))
                                        firstValues(AppHelpers.EnumLookup.GetInt(327896)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(327900))))))
                                        firstValues(AppHelpers.EnumLookup.GetInt(327904)) = ""
                                        firstValues(AppHelpers.EnumLookup.GetInt(327908)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(327912))))))
                                        firstValues(AppHelpers.EnumLookup.GetInt(327916)) = ""
                                        Dim firstNewRow As DataRow = AppHelpers.RowAdder.AddRow(firstRows, firstValues)
                                        Dim secondCells As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim secondArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327920) - 1) {}
                                        secondArgs(AppHelpers.EnumLookup.GetInt(327924)) = AppHelpers.EnumLookup.GetInt(327928)
                                        Dim secondRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(AppHelpers.LateIndexReader.InvokeGet(secondCells, secondArgs, Nothing))
                                        Dim secondValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(327932) - 1) {}
                                        secondValues(AppHelpers.EnumLookup.GetInt(327936)) = AppHelpers.EnumLookup.GetInt(327940)
                                        Dim secondKeyCells As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim secondMemberName As String = AppHelpers.ManifestDataHolder.GetString2(446219)
                                        Dim secondKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327948) - 1) {}
                                        secondKeyArgs(AppHelpers.EnumLookup.GetInt(327952)) = AppHelpers.EnumLookup.GetInt(327956)
                                        secondValues(AppHelpers.EnumLookup.GetInt(327944)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(secondKeyCells, Nothing, secondMemberName, secondKeyArgs, Nothing, Nothing, Nothing)))
                                        secondValues(AppHelpers.EnumLookup.GetInt(327960)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(327964))))))
                                        secondValues(AppHelpers.EnumLookup.GetInt(327968)) = ""
                                        secondValues(AppHelpers.EnumLookup.GetInt(327972)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(327976))))))
                                        secondValues(AppHelpers.EnumLookup.GetInt(327980)) = ""
                                        Dim secondNewRow As DataRow = AppHelpers.RowAdder.AddRow(secondRows, secondValues)
                                        ' PrevDtDel and DtDel again receive the node key as a
                                        ' Double, plus an empty string.
                                        Dim prevDelRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(PrevDtDel)
                                        Dim prevDelValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(327984) - 1) {}
                                        Dim prevDelCells As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim prevDelArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(327992) - 1) {}
                                        prevDelArgs(AppHelpers.EnumLookup.GetInt(327996)) = AppHelpers.EnumLookup.GetInt(328000)
                                        prevDelValues(AppHelpers.EnumLookup.GetInt(327988)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(prevDelCells, prevDelArgs, Nothing)))
                                        prevDelValues(AppHelpers.EnumLookup.GetInt(328004)) = ""
                                        Dim prevDelNewRow As DataRow = AppHelpers.RowAdder.AddRow(prevDelRows, prevDelValues)
                                        Dim delRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(DtDel)
                                        Dim delValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(328008) - 1) {}
                                        Dim delCells As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim delArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(328016) - 1) {}
                                        delArgs(AppHelpers.EnumLookup.GetInt(328020)) = AppHelpers.EnumLookup.GetInt(328024)
                                        delValues(AppHelpers.EnumLookup.GetInt(328012)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(delCells, delArgs, Nothing)))
                                        delValues(AppHelpers.EnumLookup.GetInt(328028)) = ""
                                        Dim delNewRow As DataRow = AppHelpers.RowAdder.AddRow(delRows, delValues)
                                        Dim prevRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(Prevdt)
                                        Dim prevValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(328032) - 1) {}
                                        prevValues(AppHelpers.EnumLookup.GetInt(328036)) = AppHelpers.EnumLookup.GetInt(328040)
                                        Dim prevKeyCells As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim prevMemberName As String = AppHelpers.ManifestDataHolder.GetString2(446219)
                                        Dim prevKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(328048) - 1) {}
                                        prevKeyArgs(AppHelpers.EnumLookup.GetInt(328052)) = AppHelpers.EnumLookup.GetInt(328056)
                                        prevValues(AppHelpers.EnumLookup.GetInt(328044)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(prevKeyCells, Nothing, prevMemberName, prevKeyArgs, Nothing, Nothing, Nothing)))
                                        prevValues(AppHelpers.EnumLookup.GetInt(328060)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(328064))))))
                                        prevValues(AppHelpers.EnumLookup.GetInt(328068)) = ""
                                        prevValues(AppHelpers.EnumLookup.GetInt(328072)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(328076))))))
                                        prevValues(AppHelpers.EnumLookup.GetInt(328080)) = ""
                                        Dim prevNewRow As DataRow = AppHelpers.RowAdder.AddRow(prevRows, prevValues)
                                        Dim tagRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(TagTable)
                                        Dim tagValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(328084) - 1) {}
                                        tagValues(AppHelpers.EnumLookup.GetInt(328088)) = AppHelpers.EnumLookup.GetInt(328092)
                                        Dim tagKeyCells As Object = AppHelpers.NodeAccessor.GetCells(labelTargetNode)
                                        Dim tagMemberName As String = AppHelpers.ManifestDataHolder.GetString2(446219)
                                        Dim tagKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(328100) - 1) {}
                                        tagKeyArgs(AppHelpers.EnumLookup.GetInt(328104)) = AppHelpers.EnumLookup.GetInt(328108)
                                        tagValues(AppHelpers.EnumLookup.GetInt(328096)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(tagKeyCells, Nothing, tagMemberName, tagKeyArgs, Nothing, Nothing, Nothing)))
                                        tagValues(AppHelpers.EnumLookup.GetInt(328112)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(328116))))))
                                        tagValues(AppHelpers.EnumLookup.GetInt(328120)) = ""
                                        tagValues(AppHelpers.EnumLookup.GetInt(328124)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(labelTargetNode.Cells, AppHelpers.EnumLookup.GetInt(328128))))))
                                        tagValues(AppHelpers.EnumLookup.GetInt(328132)) = ""
                                        Dim tagNewRow As DataRow = AppHelpers.RowAdder.AddRow(tagRows, tagValues)
                                        ' The loop stops after the first detail row that was
                                        ' copied.
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' The highlight step and the second saveSelectedNode call follow, as in
                        ' the second branch.
                        Dim highlightCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                        Dim highlightArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(328140) - 1) {}
                        highlightArgs(AppHelpers.EnumLookup.GetInt(328144)) = AppHelpers.EnumLookup.GetInt(328148)
                        Dim highlighted As Boolean = ApplyNodeHighlight(CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(highlightCells, highlightArgs, Nothing))))))
                        saveSelectedNode()
                    Else
                        ' The footnote-column branch is tried last. Its column test and its
                        ' comparison against _footNoteText work the same way as in the first
                        ' branch.
                        Dim isFootNoteColumn As Boolean = AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(328152)
                        If isFootNoteColumn And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e))))))), _footNoteText, AppHelpers.EnumLookup.GetInt(328156) <> 0) <> AppHelpers.EnumLookup.GetInt(328160) Then
                            Dim firstServer As RemoteClass.RemoteServer = _remoteServer
                            Dim firstConnection As String = AppHelpers.AppSettings.Connection
                            ' Two statements are sent in turn. Each is built by
                            ' FilterBuilder2.Build from a fixed opening, the edited cell's text, a
                            ' shared fixed closing and the current node's key; only the openings
                            ' differ.
                            Dim firstSqlStart As String = AppHelpers.ManifestDataHolder.GetString2(448215)
                            Dim firstCellText As String = AppHelpers.SessionState.ToText(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e)))))
                            Dim firstSqlEnd As String = AppHelpers.ManifestDataHolder.GetString2(448351)
                            Dim firstKeyCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim firstKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(328164) - 1) {}
                            firstKeyArgs(AppHelpers.EnumLookup.GetInt(328168)) = AppHelpers.EnumLookup.GetInt(328172)
                            ' The first statement's status is shown on failure, and the second
                            ' statement is sent regardless of it.
                            If Not (AppHelpers.IntConverter.ToInteger(firstServer.ExecuteNonQueryNew(firstConnection, AppHelpers.FilterBuilder2.Build(firstSqlStart, firstCellText, firstSqlEnd, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(firstKeyCells, firstKeyArgs, Nothing))), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(328176) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(328180) <> 0) = AppHelpers.EnumLookup.GetInt(328184)) Then
                                Dim firstResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            ' The cell text and the key are read again rather than reused from the
                            ' first statement, so the second statement carries them as they stand
                            ' at this point.
                            Dim secondServer As RemoteClass.RemoteServer = _remoteServer
                            Dim secondConnection As String = AppHelpers.AppSettings.Connection
                            Dim secondSqlStart As String = AppHelpers.ManifestDataHolder.GetString2(448386)
                            Dim secondCellText As String = AppHelpers.SessionState.ToText(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetGridCell(CalendarTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e)))))
                            Dim secondSqlEnd As String = AppHelpers.ManifestDataHolder.GetString2(448351)
                            Dim secondKeyCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
                            Dim secondKeyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(328188) - 1) {}
                            secondKeyArgs(AppHelpers.EnumLookup.GetInt(328192)) = AppHelpers.EnumLookup.GetInt(328196)
                            ' This is the same two-part success test. A failure here does not
                            ' change what the first statement did.
                            If Not (AppHelpers.IntConverter.ToInteger(secondServer.ExecuteNonQueryNew(secondConnection, AppHelpers.FilterBuilder2.Build(secondSqlStart, secondCellText, secondSqlEnd, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(secondKeyCells, secondKeyArgs, Nothing))), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(328200) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(328204) <> 0) = AppHelpers.EnumLookup.GetInt(328208)) Then
                                Dim secondResult As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Only ex.Message is shown. Nothing already sent is undone, and execution continues
            ' into the message section below.
            Dim errorResult As DialogResult = AppHelpers.MessageDisplayer.Display(ex.Message)
        End Try
        ' This section runs after every edit, outside the Try above. It depends only on
        ' WebCombo1's text. One fixed choice shows two differences between nodes, and another
        ' shows two values of a single node. Any other choice leaves lbl_Message as it was.
        Dim statementNode, currentNode, addNode As TreeGridNode
        Dim amount As Double
        ' WebCombo1's selected text is compared with a fixed text from ManifestDataHolder, and a
        ' result of 0 picks this block.
        If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(WebCombo1), AppHelpers.ManifestDataHolder.GetString2(218516), AppHelpers.EnumLookup.GetInt(328212) <> 0) = 0 Then
            Try
                ' statementNode is found by name, with Nothing as the starting node. The two nodes
                ' whose cells are subtracted are then looked up under it. If a lookup gives
                ' Nothing, the cell reads below throw and the Catch clears the label.
                statementNode = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(296165), Nothing, AppHelpers.EnumLookup.GetInt(328216) <> 0)
                currentNode = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(296222), statementNode, AppHelpers.EnumLookup.GetInt(328220) <> 0)
                addNode = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(296251), statementNode, AppHelpers.EnumLookup.GetInt(328224) <> 0)
                Dim messageLabel As Label = lbl_Message
                Dim formulaPrefix As String = AppHelpers.ManifestDataHolder.GetString2(448505)
                ' The first difference is a cell of currentNode minus a cell of addNode, each at
                ' its own EnumLookup column. For example, 5,000 in the first cell and 3,000 in the
                ' second give 2,000.
                amount = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(328228))))) - AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(addNode.Cells, AppHelpers.EnumLookup.GetInt(328232)))))
                ' The first difference is formatted into formulaAmount before amount is reused. If
                ' the formatting were moved after the second subtraction, the second figure would
                ' be shown twice.
                Dim formulaAmount As String = AppHelpers.DoubleBoxer.FormatAmount(amount)
                Dim subFormulaPrefix As String = AppHelpers.ManifestDataHolder.GetString2(296379)
                ' The second difference comes from another pair of columns of the same two nodes.
                ' It is formatted inline when the label text is built.
                amount = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(328236))))) - AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(addNode.Cells, AppHelpers.EnumLookup.GetInt(328240)))))
                ' The label text joins four pieces with FilterBuilder2.Build: a fixed prefix, the
                ' first difference, a fixed middle text and the second difference.
                AppHelpers.LabelTextSetter.SetText(messageLabel, AppHelpers.FilterBuilder2.Build(formulaPrefix, formulaAmount, subFormulaPrefix, AppHelpers.DoubleBoxer.FormatAmount(amount)))
            Catch ex As Exception
                ' On any failure the label is emptied, so no figure from an earlier edit stays on
                ' screen, and a fixed message is displayed.
                AppHelpers.LabelTextSetter.SetText(lbl_Message, "")
                Dim result As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.ManifestDataHolder.GetString2(296418))
            End Try
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(WebCombo1), AppHelpers.ManifestDataHolder.GetString2(218543), AppHelpers.EnumLookup.GetInt(328244) <> 0) = 0 Then
            Try
                ' This is the second fixed choice. A node found by name from the top, and a child
                ' found under it, supply two cell values, which are shown as they are without
                ' subtraction.
                Dim equityNode As TreeGridNode = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(112381), Nothing, AppHelpers.EnumLookup.GetInt(328248) <> 0)
                Dim componentsNode As TreeGridNode = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(296507), equityNode, AppHelpers.EnumLookup.GetInt(328252) <> 0)
                Dim messageLabel As Label = lbl_Message
                Dim formulaPrefix As String = AppHelpers.ManifestDataHolder.GetString2(296534)
                ' amount takes the first cell and is formatted before being overwritten with the
                ' second, so the same ordering rule applies as in the first choice.
                amount = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(componentsNode.Cells, AppHelpers.EnumLookup.GetInt(328256)))))
                Dim formulaAmount As String = AppHelpers.DoubleBoxer.FormatAmount(amount)
                Dim subFormulaPrefix As String = AppHelpers.ManifestDataHolder.GetString2(296379)
                amount = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(componentsNode.Cells, AppHelpers.EnumLookup.GetInt(328260)))))
                ' The label text has the same four-part form as the first choice, with its own
                ' prefix and the same middle text.
                AppHelpers.LabelTextSetter.SetText(messageLabel, AppHelpers.FilterBuilder2.Build(formulaPrefix, formulaAmount, subFormulaPrefix, AppHelpers.DoubleBoxer.FormatAmount(amount)))
            Catch ex As Exception
                ' A failure clears the label and shows a fixed message, which comes from a
                ' different ManifestDataHolder entry than the first choice's.
                AppHelpers.LabelTextSetter.SetText(lbl_Message, "")
                Dim result As DialogResult = AppHelpers.MessageDisplayer.Display(AppHelpers.ManifestDataHolder.GetString2(296605))
            End Try
        End If
    End Sub
End Class
