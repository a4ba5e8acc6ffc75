Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports AdvancedDataGridView
Imports System.Math

Partial Public Class Frm_CstmTaggingWord
    Inherits Form

#Region "************ Variable Declaration ********************"

#End Region

    ''' <summary>
    ''' Writes one tagged value for the grid node e through three commands sent one after another on
    ''' a single OleDbCommand. The first two have text assembled from fragments, with a cell of the
    ''' node, the selected cmb_Name key and tagValue spliced in. The third is parameterised and
    ''' carries elementId, contextRef, tagValue and _searchText. A command that reports failure only
    ''' shows AppSettings.ConnectionStatus and does not stop the next one. An exception skips the
    ''' remaining commands and the reload.
    ''' </summary>
    Private Sub WriteTagRecord(e As TreeGridNode, contextRef As String, tagValue As Double, elementId As String)
        Dim DBCmd As OleDbCommand
        Dim Query As String()
        Dim CellArgs As Object()
        Try
            Dim label As String = App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(239676))))
            DBCmd = App.CommandFactory.CreateCommand()

            ' The statement text is built as a string array whose length and slot positions all
            ' come from ManifestKeyHolder. ArrayJoiner joins the slots in index order, so each
            ' fragment's place in the final text is set by those keys, not by the order of the
            ' assignments below.
            Query = New String(App.ManifestKeyHolder.GetInt(239680) - 1) {}
            Query(App.ManifestKeyHolder.GetInt(239684)) = App.ManifestDataHolder.GetString2(387256)
            CellArgs = New Object(App.ManifestKeyHolder.GetInt(239692) - 1) {}
            ' CellArgs carries the index argument for the late-bound read of e's Cells on the next
            ' line, so the cell read is chosen by this key-holder value.
            CellArgs(App.ManifestKeyHolder.GetInt(239696)) = App.ManifestKeyHolder.GetInt(239700)
            ' The cell value is unwrapped and passed through SessionState.ToStr before it is
            ' placed in the text, so whatever that conversion returns is what lands in the
            ' statement.
            Query(App.ManifestKeyHolder.GetInt(239688)) = App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(e), CellArgs, Nothing)))
            Query(App.ManifestKeyHolder.GetInt(239704)) = App.ManifestDataHolder.GetString2(387351)
            ' The statement uses the key stored in cmb_Name.ItemData1 at the combo's current list
            ' index, so it targets whichever item is selected when this method runs.
            Query(App.ManifestKeyHolder.GetInt(239708)) = App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetListIndex(cmb_Name)))
            Query(App.ManifestKeyHolder.GetInt(239712)) = App.ManifestDataHolder.GetString2(37681)
            ' Here tagValue enters the statement as text produced by DoubleFormatter, while the
            ' third command binds the same value as a typed parameter.
            Query(App.ManifestKeyHolder.GetInt(239716)) = App.DoubleFormatter.Format(tagValue)
            App.CommandTextSetter.SetText(DBCmd, App.ArrayJoiner.JoinValues(Query))
            ' The connection is initialised again before each of the three executions. Each call
            ' passes the same connection, the filter built from ConnectionString and SourcePath,
            ' and the directory from AppPaths2; only the last integer argument comes from a
            ' different key-holder entry.
            _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetDirectory(), App.ManifestKeyHolder.GetInt(239720))
            ' Two tests feed this check: the ExecuteNonQueryNew result compared with a key-holder
            ' value, and ConnectionStatus compared with the empty string. BoolConverter.Combine
            ' merges them, and the status text is shown only when the merged result converts to
            ' False.
            If Not App.BoolConverter2.ToBool(App.BoolConverter.Combine(App.OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.Prepare(DBCmd), App.AppSettings.ConnectionStatus, Nothing), App.ManifestKeyHolder.GetInt(239724), App.ManifestKeyHolder.GetInt(239728) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.ManifestKeyHolder.GetInt(239732) <> 0) = App.ManifestKeyHolder.GetInt(239736))) Then
                ' The dialog result is not used further, and execution goes on to the next command
                ' whatever the user clicks.
                Dim retres As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
            End If

            ' The second statement repeats the layout of the first using its own key-holder sizes
            ' and slots. It again splices a cell of e, the selected cmb_Name key and the formatted
            ' tagValue.
            Query = New String(App.ManifestKeyHolder.GetInt(239740) - 1) {}
            Query(App.ManifestKeyHolder.GetInt(239744)) = App.ManifestDataHolder.GetString2(387384)
            CellArgs = New Object(App.ManifestKeyHolder.GetInt(239752) - 1) {}
            CellArgs(App.ManifestKeyHolder.GetInt(239756)) = App.ManifestKeyHolder.GetInt(239760)
            Query(App.ManifestKeyHolder.GetInt(239748)) = App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(e), CellArgs, Nothing)))
            Query(App.ManifestKeyHolder.GetInt(239764)) = App.ManifestDataHolder.GetString2(387351)
            Query(App.ManifestKeyHolder.GetInt(239768)) = App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetListIndex(cmb_Name)))
            Query(App.ManifestKeyHolder.GetInt(239772)) = App.ManifestDataHolder.GetString2(37681)
            Query(App.ManifestKeyHolder.GetInt(239776)) = App.DoubleFormatter.Format(tagValue)
            App.CommandTextSetter.SetText(DBCmd, App.ArrayJoiner.JoinValues(Query))
            _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetDirectory(), App.ManifestKeyHolder.GetInt(239780))
            ' Checked the same way as the first command, with both the result value and the
            ' ConnectionStatus text taking part.
            If Not App.BoolConverter2.ToBool(App.BoolConverter.Combine(App.OperatorEqualityComparer.CompareEqual(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.Prepare(DBCmd), App.AppSettings.ConnectionStatus, Nothing), App.ManifestKeyHolder.GetInt(239784), App.ManifestKeyHolder.GetInt(239788) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.ManifestKeyHolder.GetInt(239792) <> 0) = App.ManifestKeyHolder.GetInt(239796))) Then
                Dim retres As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
            End If

            ' DBCmd is reused with only its text replaced, and the values below go in as
            ' parameters rather than being spliced into the text. OLE DB binds parameters by
            ' position, so the order of the additions that follow must match the placeholders in
            ' this command text.
            App.CommandTextSetter.SetText(DBCmd, App.ManifestDataHolder.GetString2(387463))
            App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(DBCmd), App.ManifestDataHolder.GetString2(329971), elementId)
            CellArgs = New Object(App.ManifestKeyHolder.GetInt(239800) - 1) {}
            CellArgs(App.ManifestKeyHolder.GetInt(239804)) = App.ManifestKeyHolder.GetInt(239808)
            ' The cell of e read here is picked by its own CellArgs index, which need not be the
            ' cell spliced into the two earlier statements.
            App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(DBCmd), App.ManifestDataHolder.GetString2(37901), App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(e), CellArgs, Nothing)))
            App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(DBCmd), App.ManifestDataHolder.GetString2(28440), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetListIndex(cmb_Name))))
            App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(DBCmd), App.ManifestDataHolder.GetString2(37926), contextRef)
            ' tagValue is added with an explicit OleDbType taken from the key holder, not a type
            ' inferred from the value, and its value is then set on the returned parameter.
            App.ParameterSetter.SetValue(App.ParameterFactory.AddTyped(App.CommandAccessor.GetParameters(DBCmd), App.ManifestDataHolder.GetString2(37937), CType(App.ManifestKeyHolder.GetInt(239812), OleDbType)), tagValue)
            ' _searchText is the same field LoadTaxonomyNodes uses to filter its rows, so the
            ' record carries the search text current at the time of the call.
            App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(DBCmd), App.ManifestDataHolder.GetString2(387761), _searchText)
            _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetDirectory(), App.ManifestKeyHolder.GetInt(239816))
            ' The parameter values reach the server as the bytes produced by
            ' SessionState.GetParameterBytes. Unlike the two earlier checks, this one looks only
            ' at the execution result and not at ConnectionStatus.
            If Not App.ResultChecker.IsEqual(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.Prepare(DBCmd), App.AppSettings.ConnectionStatus, App.SessionState.GetParameterBytes(DBCmd)), App.ManifestKeyHolder.GetInt(239820), App.ManifestKeyHolder.GetInt(239824) <> 0) Then
                Dim retres As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
            End If

            ' The reload is reached only when none of the steps above threw, so _dataSet then
            ' reflects the writes just made.
            RefreshData()
        Catch ex As Exception
            ' Any exception while building or sending the commands is logged and handed to
            ' ErrorHandler.Recover. The remaining commands and the reload are then skipped.
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
        ' This sits after the Try block, so SaveFlag is set both after a normal run and after an
        ' exception that the Catch handled.
        App.AppSettings.SaveFlag = App.ManifestKeyHolder.GetInt(239828) <> 0
    End Sub

#Region "***************** Other Functions   **********************"
    ''' <summary>
    ''' Replaces one table of _dataSet with a fresh copy fetched through _remoteServer. The same
    ''' name string is given to GetDataTable and to Remove, so the old table of that name is taken
    ''' out before the new one is added. TableCleaner.Clean then runs over the whole data set.
    ''' </summary>
    Public Sub RefreshData(Optional ByRef con As OleDbConnection = Nothing)
        Dim tblConcepts As DataTable = App.DataTableFactory.NewTable()
        ' The query text and the table name both come from ManifestDataHolder. The rows land in
        ' tblConcepts, and any status text is left in AppSettings.ConnectionStatus.
        _remoteServer.GetDataTable(App.AppSettings.Connection, App.ManifestDataHolder.GetString2(218339), App.AppSettings.ConnectionStatus, tblConcepts, App.ManifestDataHolder.GetString2(19827))
        App.DataTableRemover.Remove(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19827))
        App.TableAdder.Add(App.DataSetAccessor.GetTables(_dataSet), tblConcepts)
        App.TableCleaner.Clean(_dataSet)
    End Sub

    ''' <summary>
    ''' Recreates _taggingTable with its twelve columns and resets _rowCounter, so each fill of the
    ''' taxonomy tree starts from an empty table. Column names and their type names come from
    ''' ManifestDataHolder and are resolved to types through TypeResolver2.
    ''' </summary>
    Private Sub BuildTaggingColumns()
        Dim Columns As DataColumn
        _rowCounter = App.ManifestKeyHolder.GetInt(239832)
        _taggingTable = App.DataTableFactory.NewTable()
        ' Five columns, the first four and the last, share one resolved type name, and the seven
        ' in between share another. The variable Columns only holds the most recently added
        ' column.
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(26016), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(76066)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(219181), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(76066)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(128536), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(76066)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(219188), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(76066)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(135666), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(219197), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(28060), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(21113), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(81708), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(81691), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(36402), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Columns = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_taggingTable), App.ManifestDataHolder.GetString2(21383), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(76066)))
        ' AcceptChanges leaves the newly built table with no pending changes before any rows are
        ' added to it.
        App.TableChangesAccepter.AcceptChanges(_taggingTable)
    End Sub

    ''' <summary>
    ''' Rebuilds tgv_Taxonomy from the rows of one _dataSet table that match a filter built around
    ''' _searchText. For each matching row it adds a top-level node, copies row values into the
    ''' node's cells, lets BuildTaggingTree fill the subtree and reports the child count. Afterwards
    ''' it expands a node and, when AppSettings.TargetName is set, moves to that target. Each row's
    ''' exceptions are logged, so one bad row does not stop the others.
    ''' </summary>
    Private Sub LoadTaxonomyNodes()
        Dim dr As DataRow()
        Dim nd_n As TreeGridNode
        Dim detachObj As TreeNode
        Dim Args As Object()
        Dim CopyBack As Boolean()
        ' Shared state is reset first: _nodeList, _taggingTable (through BuildTaggingColumns),
        ' _pathBuilder, _indexByPath and _fieldMap all start new for this build.
        _nodeList = App.ListFactory.CreateStyle()
        BuildTaggingColumns()
        _pathBuilder = App.ReportBuilderFactory.Create()
        tgv_Taxonomy.Nodes.Clear()
        _indexByPath = App.HashtableFactory.Create()
        _fieldMap = App.HashtableFactory.Create()
        tgv_Taxonomy.Nodes.Clear()
        _fieldMap = App.HashtableFactory.Create()
        Dim message As String = App.ManifestDataHolder.GetString2(387778)
        ' The count covers every row of the source table before the search filter is applied. It
        ' is shown through SessionState.ShowError with a message from ManifestDataHolder.
        Dim rowIndex As Integer = App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(20559))))
        App.SessionState.ShowError(App.FilterBuilder.BuildFilter(message, App.IndexBoxer.Box(rowIndex)))

        ' The filter wraps _searchText between two ManifestDataHolder fragments, so only rows that
        ' match the current search text become top-level nodes.
        dr = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(20559)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(387813), _searchText, App.ManifestDataHolder.GetString2(12688)))

        rowIndex = App.ManifestKeyHolder.GetInt(239836)
        Do While rowIndex < dr.Length
            Dim drRow As DataRow = dr(rowIndex)
            Try
                ' After the add, the node worked on is read back from tgv_Taxonomy.Nodes at an
                ' index taken from the key holder.
                tgv_Taxonomy.Nodes.Add(App.ManifestDataHolder.GetString2(4552))
                nd_n = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(239840))

                ' detachObj is a TreeNode that is never added to a tree. It only holds the row's
                ' text, tag and name so the text can be copied into the grid node's cell further
                ' down.
                detachObj = App.TreeNodeFactory.Create()
                App.TreeNodeTextSetter.SetText(detachObj, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(21130))))
                ' The tag is set to the text just assigned, so both hold the same converted key.
                App.NodeKeySetter.SetTag(detachObj, App.NodeKeyProvider.GetText(detachObj))

                ' Each grid node gets its own new list object as its tag.
                App.NodeTagSetter.SetTag(nd_n, App.ListFactory.CreateStyle())

                Args = New Object(App.ManifestKeyHolder.GetInt(239844) - 1) {}
                Args(App.ManifestKeyHolder.GetInt(239848)) = App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(26016))
                CopyBack = New Boolean(App.ManifestKeyHolder.GetInt(239852) - 1) {}
                CopyBack(App.ManifestKeyHolder.GetInt(239856)) = App.ManifestKeyHolder.GetInt(239860) <> 0
                ' A member of the node's Cells collection, named by a ManifestDataHolder string,
                ' is called late-bound with the row value as its argument. The CopyBack array asks
                ' the binder to report whether that argument was changed by reference.
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_n), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, CopyBack, App.ManifestKeyHolder.GetInt(239864) <> 0)
                ' When the binder reports a changed argument, the changed value is written back
                ' into the same column of drRow, so the row and the cell hold the same value.
                If CopyBack(App.ManifestKeyHolder.GetInt(239868)) Then
                    App.RowValueWriter.SetRowValue(drRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(Args(App.ManifestKeyHolder.GetInt(239872)))))
                End If

                ' The same late-bound call and write-back is repeated for a second column of the
                ' row.
                Args = New Object(App.ManifestKeyHolder.GetInt(239876) - 1) {}
                Args(App.ManifestKeyHolder.GetInt(239880)) = App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(218176))
                CopyBack = New Boolean(App.ManifestKeyHolder.GetInt(239884) - 1) {}
                CopyBack(App.ManifestKeyHolder.GetInt(239888)) = App.ManifestKeyHolder.GetInt(239892) <> 0
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_n), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, CopyBack, App.ManifestKeyHolder.GetInt(239896) <> 0)
                If CopyBack(App.ManifestKeyHolder.GetInt(239900)) Then
                    App.RowValueWriter.SetRowValue(drRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(Args(App.ManifestKeyHolder.GetInt(239904)))))
                End If

                ' The name is read from the row after the first late-bound call, so it sees any
                ' value that call wrote back into that column.
                App.NodeNameSetter.SetName(detachObj, App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(26016))))

                Try
                    ' This cell write has its own Try, so a failure here is logged and the node
                    ' still gets its image index and subtree.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nd_n.Cells, App.ManifestKeyHolder.GetInt(239908)), App.NodeKeyProvider.GetText(detachObj))
                Catch ex As Exception
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try

                nd_n.ImageIndex = App.ManifestKeyHolder.GetInt(239912)
                ' ApplyNodeCellText runs before the subtree is built; FillTaxonomyTree does not
                ' make this call.
                ApplyNodeCellText(nd_n)
                ' BuildTaggingTree receives the row, the new node, the whole source table and an
                ' empty string. FillTaxonomyTree passes a ManifestDataHolder string in that
                ' position instead.
                BuildTaggingTree(drRow, nd_n, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(20559)), "", App.ManifestKeyHolder.GetInt(239916))

                Dim childCount As Integer = nd_n.Nodes.Count
                ' The child count is read after BuildTaggingTree returns, so it counts the direct
                ' children added under this row's node.
                App.SessionState.ShowError(App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(387840), App.NodeKeyProvider.GetText(detachObj), App.ManifestDataHolder.GetString2(157575), App.IndexBoxer.Box(childCount)))

            Catch ex As Exception
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
            End Try
            ' The loop advances by a key-holder step rather than a literal increment.
            rowIndex += App.ManifestKeyHolder.GetInt(239920)
        Loop

        Try
            ' Indexing Nodes fails when no row passed the filter and the tree is empty. This Try
            ' keeps that failure from reaching the focus step below.
            tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(239924)).Expand()
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
        Try
            ' The target block runs only when AppSettings.TargetName is not empty. Because
            ' _indexByPath was recreated at the start of this method, the lookup can only find
            ' entries added during this build.
            If App.StringComparer.CompareString(App.AppSettings.TargetName, "", App.ManifestKeyHolder.GetInt(239928) <> 0) <> 0 Then
                Dim Srate As String = App.StringConverter.ToText(App.HashLookup.GetValue(_indexByPath, App.AppSettings.TargetName))
                ' After AddNodeByPath, Expand is called on tgv_Taxonomy.CurrentNode. If there is
                ' no current node at that point, the call raises and the Catch below reports it.
                AddNodeByPath(Srate, "", App.ManifestKeyHolder.GetInt(239932) <> 0, App.ManifestKeyHolder.GetInt(239936) <> 0)
                Dim retun As Boolean = tgv_Taxonomy.CurrentNode.Expand()
                ' Clearing TargetName makes the focus request one-shot: a later fill or MoveFocus
                ' will not jump to the same target again unless TargetName is set anew.
                App.AppSettings.TargetName = ""
            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            ' Unlike the other handlers in this method, this one also shows the formatted
            ' exception message to the user before recovering.
            Dim retres As DialogResult = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(ex))
            App.ErrorHandler.Recover()
        End Try
    End Sub

    Public Sub SaveNotesData(ByVal data As String)
    End Sub

    ''' <summary>
    ''' Rebuilds tgv_Taxonomy in the same way as LoadTaxonomyNodes, with three differences. It
    ''' selects rows with a fixed ManifestDataHolder filter instead of one built around _searchText,
    ''' reports no row or child counts, and skips ApplyNodeCellText. The same shared state is reset
    ''' first, and the same TargetName focus step ends the method.
    ''' </summary>
    Public Sub FillTaxonomyTree()
        Dim dr As DataRow()
        Dim nd_n As TreeGridNode
        Dim detachObj As TreeNode
        Dim Args As Object()
        Dim CopyBack As Boolean()
        _nodeList = App.ListFactory.CreateStyle()
        BuildTaggingColumns()
        _pathBuilder = App.ReportBuilderFactory.Create()
        tgv_Taxonomy.Nodes.Clear()
        _indexByPath = App.HashtableFactory.Create()
        _fieldMap = App.HashtableFactory.Create()
        tgv_Taxonomy.Nodes.Clear()
        _fieldMap = App.HashtableFactory.Create()

        ' No search text is involved here, so the row set depends only on the stored filter
        ' string.
        dr = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(26001))

        Dim rowIndex As Integer = App.ManifestKeyHolder.GetInt(239940)
        Do While rowIndex < dr.Length
            Dim drRow As DataRow = dr(rowIndex)
            Try
                tgv_Taxonomy.Nodes.Add(App.ManifestDataHolder.GetString2(4552))
                nd_n = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(239944))

                detachObj = App.TreeNodeFactory.Create()
                App.TreeNodeTextSetter.SetText(detachObj, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(21130))))
                App.NodeKeySetter.SetTag(detachObj, App.NodeKeyProvider.GetText(detachObj))

                App.NodeTagSetter.SetTag(nd_n, App.ListFactory.CreateStyle())

                Args = New Object(App.ManifestKeyHolder.GetInt(239948) - 1) {}
                Args(App.ManifestKeyHolder.GetInt(239952)) = App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(26016))
                CopyBack = New Boolean(App.ManifestKeyHolder.GetInt(239956) - 1) {}
                CopyBack(App.ManifestKeyHolder.GetInt(239960)) = App.ManifestKeyHolder.GetInt(239964) <> 0
                ' As in LoadTaxonomyNodes, the late-bound call may change its argument by
                ' reference, and a changed value is written back into the row column.
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_n), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, CopyBack, App.ManifestKeyHolder.GetInt(239968) <> 0)
                If CopyBack(App.ManifestKeyHolder.GetInt(239972)) Then
                    App.RowValueWriter.SetRowValue(drRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(Args(App.ManifestKeyHolder.GetInt(239976)))))
                End If

                Args = New Object(App.ManifestKeyHolder.GetInt(239980) - 1) {}
                Args(App.ManifestKeyHolder.GetInt(239984)) = App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(218176))
                CopyBack = New Boolean(App.ManifestKeyHolder.GetInt(239988) - 1) {}
                CopyBack(App.ManifestKeyHolder.GetInt(239992)) = App.ManifestKeyHolder.GetInt(239996) <> 0
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_n), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, CopyBack, App.ManifestKeyHolder.GetInt(240000) <> 0)
                If CopyBack(App.ManifestKeyHolder.GetInt(240004)) Then
                    App.RowValueWriter.SetRowValue(drRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(Args(App.ManifestKeyHolder.GetInt(240008)))))
                End If

                App.NodeNameSetter.SetName(detachObj, App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(26016))))

                Try
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nd_n.Cells, App.ManifestKeyHolder.GetInt(240012)), App.NodeKeyProvider.GetText(detachObj))
                Catch ex As Exception
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try

                nd_n.ImageIndex = App.ManifestKeyHolder.GetInt(240016)

                ' The fourth argument here is a ManifestDataHolder string, where LoadTaxonomyNodes
                ' passes the empty string.
                Call BuildTaggingTree(drRow, nd_n, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(387865), App.ManifestKeyHolder.GetInt(240020))

            Catch ex As Exception
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
            End Try
            rowIndex += App.ManifestKeyHolder.GetInt(240024)
        Loop

        Try
            ' This guards the case where no rows were selected and the tree has no node at this
            ' index.
            tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(240028)).Expand()
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
        Try
            ' This is the same one-shot focus step as in LoadTaxonomyNodes. It looks up TargetName
            ' in the rebuilt _indexByPath, goes to that path, expands the current node and clears
            ' TargetName.
            If App.StringComparer.CompareString(App.AppSettings.TargetName, "", App.ManifestKeyHolder.GetInt(240032) <> 0) <> 0 Then
                Dim Srate As String = App.StringConverter.ToText(App.HashLookup.GetValue(_indexByPath, App.AppSettings.TargetName))
                Call AddNodeByPath(Srate, "", App.ManifestKeyHolder.GetInt(240036) <> 0, App.ManifestKeyHolder.GetInt(240040) <> 0)
                Dim retun As Boolean = tgv_Taxonomy.CurrentNode.Expand()
                App.AppSettings.TargetName = ""
            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            Dim retres As DialogResult = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(ex))
            App.ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Runs only the focus step on the tree as it stands, without rebuilding it, so a TargetName
    ''' set after a fill can still be honoured. The path comes from the existing _indexByPath, and
    ''' TargetName is cleared once used.
    ''' </summary>
    Public Sub MoveFocus()

        Try
            If App.StringComparer.CompareString(App.AppSettings.TargetName, "", App.ManifestKeyHolder.GetInt(240044) <> 0) <> 0 Then
                Dim Srate As String = App.StringConverter.ToText(App.HashLookup.GetValue(_indexByPath, App.AppSettings.TargetName))
                Call AddNodeByPath(Srate, "", App.ManifestKeyHolder.GetInt(240048) <> 0, App.ManifestKeyHolder.GetInt(240052) <> 0)
                Dim retun As Boolean = tgv_Taxonomy.CurrentNode.Expand()
                ' TargetName is cleared only when the lookup, AddNodeByPath and Expand all
                ' succeeded. If any of them throws, TargetName stays set and the error is shown.
                App.AppSettings.TargetName = ""
            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            Dim ret As DialogResult = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(ex))
            App.ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Recursively adds child grid nodes under NodesObj for the rows of oSet that the filter links
    ''' to DtRow, sorted by a ManifestDataHolder sort string. Each child gets cell values from its
    ''' row, a possible label trim and sums from matching rows of another _dataSet table. It may
    ''' also get an entry in _lookupMap, and is either passed to ChildNodeAdder or added to
    ''' _nodeList. The method then calls itself for that child, and recursion ends at rows whose
    ''' filter matches nothing.
    ''' </summary>
    Private Sub PopulateTreeNodes(ByVal DtRow As DataRow, ByVal NodesObj As TreeGridNode, ByVal oSet As DataTable, Optional ByVal parent As String = "")
        Dim DlyDr As DataRow()
        ' With an empty parent, the filter uses two values of DtRow. With a non-empty parent, the
        ' parent text goes in front of those same two values, so a caller can narrow the children
        ' by parent.
        If App.StringComparer.CompareString(parent, "", App.ManifestKeyHolder.GetInt(240056) <> 0) = 0 Then
            Dim Query As String() = New String(App.ManifestKeyHolder.GetInt(240060) - 1) {}
            Query(App.ManifestKeyHolder.GetInt(240064)) = App.ManifestDataHolder.GetString2(360108)
            Query(App.ManifestKeyHolder.GetInt(240068)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(27604)))
            Query(App.ManifestKeyHolder.GetInt(240072)) = App.ManifestDataHolder.GetString2(387904)
            Query(App.ManifestKeyHolder.GetInt(240076)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(28060)))
            Query(App.ManifestKeyHolder.GetInt(240080)) = App.ManifestDataHolder.GetString2(12688)
            ' SelectRows takes the joined filter and a sort string, so children are added in that
            ' sort order.
            DlyDr = App.RowSelector.SelectRows(oSet, App.ArrayJoiner.JoinValues(Query), App.ManifestDataHolder.GetString2(128608))
        Else
            Dim Query As String() = New String(App.ManifestKeyHolder.GetInt(240084) - 1) {}
            Query(App.ManifestKeyHolder.GetInt(240088)) = App.ManifestDataHolder.GetString2(219526)
            Query(App.ManifestKeyHolder.GetInt(240092)) = parent
            Query(App.ManifestKeyHolder.GetInt(240096)) = App.ManifestDataHolder.GetString2(387949)
            Query(App.ManifestKeyHolder.GetInt(240100)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(27604)))
            Query(App.ManifestKeyHolder.GetInt(240104)) = App.ManifestDataHolder.GetString2(387904)
            Query(App.ManifestKeyHolder.GetInt(240108)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(DtRow, App.ManifestDataHolder.GetString2(28060)))
            Query(App.ManifestKeyHolder.GetInt(240112)) = App.ManifestDataHolder.GetString2(12688)
            DlyDr = App.RowSelector.SelectRows(oSet, App.ArrayJoiner.JoinValues(Query), App.ManifestDataHolder.GetString2(128608))
        End If

        Dim rowIndex As Integer = App.ManifestKeyHolder.GetInt(240116)
        ' The loop index starts and steps by key-holder values, as in the fill methods.
        Do While rowIndex < DlyDr.Length
            Dim Drw As DataRow = DlyDr(rowIndex)
            Try
                NodesObj.Nodes.Add("")
                ' The new child is read back from NodesObj.Nodes at Count minus a key-holder
                ' offset.
                Dim nd_node As TreeGridNode = NodesObj.Nodes(NodesObj.Nodes.Count - App.ManifestKeyHolder.GetInt(240120))
                ' nodeText is read before any cell is set and may be cut further down before it is
                ' written to the display cell.
                Dim nodeText As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(21130)))
                Dim Args As Object()
                Dim CopyBack As Boolean()

                App.NodeTagSetter.SetTag(nd_node, App.ListFactory.CreateStyle())

                Args = New Object(App.ManifestKeyHolder.GetInt(240124) - 1) {}
                Args(App.ManifestKeyHolder.GetInt(240128)) = App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(26016))
                CopyBack = New Boolean(App.ManifestKeyHolder.GetInt(240132) - 1) {}
                CopyBack(App.ManifestKeyHolder.GetInt(240136)) = App.ManifestKeyHolder.GetInt(240140) <> 0
                ' This is the same late-bound call with write-back as in the fill methods, applied
                ' to the first column of the child row.
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_node), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, CopyBack, App.ManifestKeyHolder.GetInt(240144) <> 0)
                If CopyBack(App.ManifestKeyHolder.GetInt(240148)) Then
                    App.RowValueWriter.SetRowValue(Drw, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(Args(App.ManifestKeyHolder.GetInt(240152)))))
                End If

                ' The second column is normalised and compared with two stored strings. Each match
                ' puts a fixed replacement value into the cells instead of the row value. Only the
                ' fallback branch passes the row value and writes a by-reference change back to
                ' the row.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(240156) <> 0) = 0 Then
                    Args = New Object(App.ManifestKeyHolder.GetInt(240160) - 1) {}
                    Args(App.ManifestKeyHolder.GetInt(240164)) = App.ManifestDataHolder.GetString2(218210)
                    ' No CopyBack array is passed for a fixed replacement value, since nothing
                    ' needs to go back into the row.
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_node), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(240168) <> 0)
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(240172) <> 0) = 0 Then
                    Args = New Object(App.ManifestKeyHolder.GetInt(240176) - 1) {}
                    Args(App.ManifestKeyHolder.GetInt(240180)) = App.ManifestDataHolder.GetString2(218228)
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_node), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(240184) <> 0)
                Else
                    Args = New Object(App.ManifestKeyHolder.GetInt(240188) - 1) {}
                    Args(App.ManifestKeyHolder.GetInt(240192)) = App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218176))
                    CopyBack = New Boolean(App.ManifestKeyHolder.GetInt(240196) - 1) {}
                    CopyBack(App.ManifestKeyHolder.GetInt(240200)) = App.ManifestKeyHolder.GetInt(240204) <> 0
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_node), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, CopyBack, App.ManifestKeyHolder.GetInt(240208) <> 0)
                    If CopyBack(App.ManifestKeyHolder.GetInt(240212)) Then
                        App.RowValueWriter.SetRowValue(Drw, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(Args(App.ManifestKeyHolder.GetInt(240216)))))
                    End If
                End If

                Args = New Object(App.ManifestKeyHolder.GetInt(240220) - 1) {}
                ' A third column is copied the same way; it is the same column later used to set
                ' _currentTag.
                Args(App.ManifestKeyHolder.GetInt(240224)) = App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(27604))
                CopyBack = New Boolean(App.ManifestKeyHolder.GetInt(240228) - 1) {}
                CopyBack(App.ManifestKeyHolder.GetInt(240232)) = App.ManifestKeyHolder.GetInt(240236) <> 0
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_node), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, CopyBack, App.ManifestKeyHolder.GetInt(240240) <> 0)
                If CopyBack(App.ManifestKeyHolder.GetInt(240244)) Then
                    App.RowValueWriter.SetRowValue(Drw, App.ManifestDataHolder.GetString2(27604), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(Args(App.ManifestKeyHolder.GetInt(240248)))))
                End If

                Args = New Object(App.ManifestKeyHolder.GetInt(240252) - 1) {}
                Args(App.ManifestKeyHolder.GetInt(240256)) = App.ManifestKeyHolder.GetInt(240260)
                ' Two more late-bound calls pass plain key-holder integers and have no write-back.
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_node), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(240264) <> 0)

                Args = New Object(App.ManifestKeyHolder.GetInt(240268) - 1) {}
                Args(App.ManifestKeyHolder.GetInt(240272)) = App.ManifestKeyHolder.GetInt(240276)
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nd_node), Nothing, App.ManifestDataHolder.GetString2(32923), Args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(240280) <> 0)

                ' When a fourth column matches a stored string, _currentTag is taken from the row
                ' and nodeText is cut to start at a marker string's position plus a key-holder
                ' offset. Rows that do not match keep the _currentTag left by the last matching
                ' row, in this call or an earlier one. That value is then used in the queries
                ' below.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(219576)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(240284) <> 0) = 0 Then
                    _currentTag = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(27604)))
                    nodeText = App.StringConverter2.AsString(App.StringSlicer.Substring(nodeText, App.IndexFinder.IndexOf(nodeText, App.ManifestDataHolder.GetString2(26361)) + App.ManifestKeyHolder.GetInt(240288)))
                End If
                ' The possibly cut nodeText is what goes into the display cell.
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nd_node.Cells, App.ManifestKeyHolder.GetInt(240292)), nodeText)

                ' A failing add is caught here, for example a repeated key if the map rejects
                ' duplicates, so the node is still built.
                Try
                    ' Only rows with a non-empty value in this column get an entry in _lookupMap.
                    ' The entry is keyed by that value and holds the node's full index path as
                    ' computed by tgv_Financial.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(21113))))), "", App.ManifestKeyHolder.GetInt(240296) <> 0) <> 0 Then
                        App.HashAdder.AddEntry(_lookupMap, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(21113))), tgv_Financial.FullIndexPath(nd_node))
                    End If
                Catch ex As Exception
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try

                Try
                    ' Matching rows are found in a _dataSet table chosen by index. The filter
                    ' joins nodeText, _currentTag and AppSettings.Original between stored
                    ' fragments.
                    Dim Query As String() = New String(App.ManifestKeyHolder.GetInt(240304) - 1) {}
                    Query(App.ManifestKeyHolder.GetInt(240308)) = App.ManifestDataHolder.GetString2(12716)
                    Query(App.ManifestKeyHolder.GetInt(240312)) = App.SessionState.ToStr(nodeText)
                    Query(App.ManifestKeyHolder.GetInt(240316)) = App.ManifestDataHolder.GetString2(360075)
                    Query(App.ManifestKeyHolder.GetInt(240320)) = App.SessionState.ToStr(_currentTag)
                    Query(App.ManifestKeyHolder.GetInt(240324)) = App.ManifestDataHolder.GetString2(21329)
                    Query(App.ManifestKeyHolder.GetInt(240328)) = App.AppSettings.Original
                    Dim Matches As DataRow() = App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(240300)), App.ArrayJoiner.JoinValues(Query))
                    Dim matchIndex As Integer
                    Dim dr As DataRow
                    matchIndex = App.ManifestKeyHolder.GetInt(240332)
                    ' Each matching row adds its value from one column to a cell of the node. The
                    ' cell is read late-bound, both values go through DoubleConverter and the sum
                    ' is written back. For example, a cell holding 100 with two matches holding 20
                    ' and 30 ends at 150.
                    Do While matchIndex < Matches.Length
                        dr = Matches(matchIndex)
                        Dim SetArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(240336) - 1) {}
                        SetArgs(App.ManifestKeyHolder.GetInt(240340)) = App.ManifestKeyHolder.GetInt(240344)
                        Dim GetArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(240352) - 1) {}
                        GetArgs(App.ManifestKeyHolder.GetInt(240356)) = App.ManifestKeyHolder.GetInt(240360)
                        ' GetArgs picks the cell to read, while SetArgs holds both the cell index
                        ' and the new value. The read and write indexes therefore come from
                        ' separate key-holder entries.
                        SetArgs(App.ManifestKeyHolder.GetInt(240348)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nd_node), GetArgs, Nothing))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(21383))))
                        App.LateIndexSetter.Invoke(App.NodeAccessor.GetCells(nd_node), SetArgs, Nothing, App.ManifestKeyHolder.GetInt(240364) <> 0, App.ManifestKeyHolder.GetInt(240368) <> 0)
                        matchIndex += App.ManifestKeyHolder.GetInt(240372)
                    Loop

                    ' The second pass repeats the sum with AppSettings.Current in place of
                    ' AppSettings.Original. It again works against a table picked by index and
                    ' adds into a cell chosen by its own key-holder entries.
                    Query = New String(App.ManifestKeyHolder.GetInt(240380) - 1) {}
                    Query(App.ManifestKeyHolder.GetInt(240384)) = App.ManifestDataHolder.GetString2(12716)
                    Query(App.ManifestKeyHolder.GetInt(240388)) = App.SessionState.ToStr(nodeText)
                    Query(App.ManifestKeyHolder.GetInt(240392)) = App.ManifestDataHolder.GetString2(360075)
                    Query(App.ManifestKeyHolder.GetInt(240396)) = App.SessionState.ToStr(_currentTag)
                    Query(App.ManifestKeyHolder.GetInt(240400)) = App.ManifestDataHolder.GetString2(21329)
                    Query(App.ManifestKeyHolder.GetInt(240404)) = App.AppSettings.Current
                    Dim CurrentMatches As DataRow() = App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(240376)), App.ArrayJoiner.JoinValues(Query))
                    Dim currentIndex As Integer = App.ManifestKeyHolder.GetInt(240408)
                    Do While currentIndex < CurrentMatches.Length
                        Dim currentRow As DataRow = CurrentMatches(currentIndex)
                        Dim SetArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(240412) - 1) {}
                        SetArgs(App.ManifestKeyHolder.GetInt(240416)) = App.ManifestKeyHolder.GetInt(240420)
                        Dim GetArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(240428) - 1) {}
                        GetArgs(App.ManifestKeyHolder.GetInt(240432)) = App.ManifestKeyHolder.GetInt(240436)
                        SetArgs(App.ManifestKeyHolder.GetInt(240424)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nd_node), GetArgs, Nothing))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(currentRow, App.ManifestDataHolder.GetString2(21383))))
                        App.LateIndexSetter.Invoke(App.NodeAccessor.GetCells(nd_node), SetArgs, Nothing, App.ManifestKeyHolder.GetInt(240440) <> 0, App.ManifestKeyHolder.GetInt(240444) <> 0)
                        currentIndex += App.ManifestKeyHolder.GetInt(240448)
                    Loop

                    ' When the normalised value in this column lacks a stored marker, the node's
                    ' DefaultCellStyle and a value from NodeStyleColorProvider.CreateDefault are
                    ' passed to ChildNodeAdder.AddNode. Otherwise the node is collected in
                    ' _nodeList, which the fill methods reset before each build.
                    If Not App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)) Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(nd_node), App.NodeStyleColorProvider.CreateDefault())
                    Else
                        App.ListIndexer.Add(_nodeList, nd_node)
                    End If
                Catch ex As Exception
                    ' A failure in the summing or styling steps is logged, and the child still
                    ' gets its subtree below.
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try

                ' The recursion always passes an empty parent, so grandchildren are selected with
                ' the two-value filter whatever parent the outer call used.
                Call PopulateTreeNodes(Drw, nd_node, oSet, "")

            Catch ex As Exception
                ' An exception anywhere else in a row's handling skips that row's remaining steps
                ' and its subtree, and the loop moves on to the next row.
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
            End Try
            ' The loop advances by a key-holder step here as well.
            rowIndex += App.ManifestKeyHolder.GetInt(240452)
        Loop

    End Sub
#End Region

End Class
