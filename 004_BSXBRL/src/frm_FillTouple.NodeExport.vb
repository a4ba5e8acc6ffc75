' Exports rows of a tree grid into an OWC11 spreadsheet and fills the category combo box from
' query results; every string, index and flag comes from the App lookup services rather than from
' literals. RefreshCategories queries the remote server, fills CategoryCombo and rebuilds
' _cellTable. ExportTreeNode walks a node's subtree, skips any node that ExistsInDatabase reports,
' and hands the rest to WriteNodeToSheet. WriteNodeToSheet writes each node into its own column
' and then advances the shared _columnIndex and _rowIndex cursors, so calls must run in export
' order. _columnList, filled by LoadColumnIndexes, picks which font each written cell gets. Within
' this file, _remoteServer is created only in QueryResultValue, and RefreshCategories and
' ExistsInDatabase reuse whatever instance is stored there.
Imports System.Reflection

Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills _columnList with a fixed set of manifest strings. WriteNodeToSheet tests a node's
    ''' converted text for membership in this list to choose between two font names.
    ''' </summary>
    Private Sub LoadColumnIndexes()
        ' A fresh list replaces any earlier one, so calling this again drops entries from a
        ' previous load instead of appending to them.
        _columnList = App.ListFactory.CreateStyle()
        ' The Catch is empty, so if any lookup or add throws, the entries added before it stay in
        ' the list and the rest are silently missing.
        Try
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400578))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400683))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400720))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400765))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400818))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400859))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400894))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400933))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400996))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401059))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401128))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401219))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401282))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401405))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401466))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401571))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401664))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401757))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401864))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(402024))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(402238))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(402361))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(402460))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(402602))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(402713))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(402812))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(402921))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403069))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403110))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403159))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403236))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(138500))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(138646))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(138987))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403353))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(138086))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(138987))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(138796))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(138646))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403410))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403461))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403508))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403545))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403600))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403641))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403678))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403713))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403758))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403825))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(403959))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404084))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404111))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404142))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404217))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404084))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404111))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404298))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404367))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404298))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404367))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404422))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404475))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404536))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404583))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404628))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404697))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404752))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404805))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404868))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404917))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404964))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(404999))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405094))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405185))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405264))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405315))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405384))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405455))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405526))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405569))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405638))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405743))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405826))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400933))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(400996))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401059))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(401128))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405927))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(405970))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406079))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406182))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406263))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406334))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406435))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406617))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406797))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406870))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406913))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(406974))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407011))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407114))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407205))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407290))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407448))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407539))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407626))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407681))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407752))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407821))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407906))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(407989))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(131487))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408070))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408155))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408210))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408279))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408332))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408395))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408444))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408497))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408560))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408621))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408684))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(101512))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408745))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408784))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408891))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(408922))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409003))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409092))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409137))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409242))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409337))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409509))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409572))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409601))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409632))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409671))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409716))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409789))

            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409868))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409915))
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(409968))
            ' This is the last entry added; anything thrown after the Try began leaves the list
            ' shorter than this sequence rather than surfacing an error.
            App.ListIndexer.AddItem(_columnList, App.ManifestDataHolder.GetString2(410025))

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds _allowedCodes from manifest strings, converting each to upper case before storing it.
    ''' Each AddItem result is kept in a local variable named for its entry.
    ''' </summary>
    Private Sub LoadFilterIndexes()
        ' The list is recreated on each call. Unlike LoadColumnIndexes there is no Try, so a
        ' failing lookup propagates to the caller and leaves _allowedCodes partly filled.
        _allowedCodes = App.ListFactory.CreateStyle()

        ' Because each entry is upper-cased, any case-sensitive comparison against this list
        ' matches only upper-case input.
        Dim index_empty As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(323597)))
        Dim index_StorageUnit As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(323522)))
        Dim index_page As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(323449)))

        Dim index_default As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(410074)))
        Dim index_Errcode As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(400083)))
        Dim index_Ermsg As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(400168)))
        Dim index_hms As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(399735)))
        Dim index_Del As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(410111)))
        Dim index_and As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(328227)))
        Dim index_color As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(410154)))
        Dim index_colspan As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(410219)))
        Dim index_does As Integer = App.ListIndexer.AddItem(_allowedCodes, App.UpperCaseConverter.ToUpper(App.ManifestDataHolder.GetString2(328339)))

    End Sub

    ''' <summary>
    ''' Reloads CategoryCombo for the key e. It builds a query whose middle parts depend on
    ''' lbl_Name, reads a DataTable, adds one combo item per row, and maps one column to another in
    ''' _cellTable. It then reselects the previous value when there is one.
    ''' </summary>
    Private Sub RefreshCategories(e As Double)
        Dim IsActiveMontern As Boolean = CBool(App.EnumLookup.GetInt(279748))
        Dim YearVal As String = ""
        Try

            ' The label text picks both the YearVal fragment placed in the query and the caption
            ' shown in Label1, so the query and the caption always change together.
            If App.StringComparer.CompareString(App.LabelTextReader.GetText(lbl_Name), App.ManifestDataHolder.GetString2(410290), CBool(App.EnumLookup.GetInt(279752))) = 0 Then
                YearVal = App.ManifestDataHolder.GetString2(410407)
                App.LabelTextSetter.SetText(Label1, App.ManifestDataHolder.GetString2(410444))
            Else
                YearVal = App.ManifestDataHolder.GetString2(410495)
                App.LabelTextSetter.SetText(Label1, App.ManifestDataHolder.GetString2(410528))
            End If

            ' The query is assembled from an array of fragments: fixed text, YearVal, more fixed
            ' text, e, fixed text, _scaleFactor and closing text. The slot indexes come from
            ' EnumLookup, so the array size and every slot index must agree or an IndexOutOfRange
            ' exception is raised and reported by the outer Catch.
            Dim str_array As String() = New String(App.EnumLookup.GetInt(279756) - 1) {}
            str_array(App.EnumLookup.GetInt(279760)) = App.ManifestDataHolder.GetString2(410571)
            str_array(App.EnumLookup.GetInt(279764)) = YearVal
            str_array(App.EnumLookup.GetInt(279768)) = App.ManifestDataHolder.GetString2(410676)
            str_array(App.EnumLookup.GetInt(279772)) = App.DoubleFormatter.ToText(e)
            str_array(App.EnumLookup.GetInt(279776)) = App.ManifestDataHolder.GetString2(410717)
            str_array(App.EnumLookup.GetInt(279780)) = App.DoubleFormatter.ToText(_scaleFactor)
            str_array(App.EnumLookup.GetInt(279784)) = App.ManifestDataHolder.GetString2(410740)
            ' ArrayJoiner combines the slots in array order, so the fragment order is set by the
            ' slot indexes, not by the order of the assignments above.
            Dim strq As String = App.ArrayJoiner.JoinValues(str_array)

            ' The connection string is built from the configured connection string, the company id
            ' and a fixed fragment. _remoteServer must already hold an instance, since this method
            ' does not create one.
            _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.EnumLookup.GetInt(279788))

            IsActiveMontern = CBool(App.EnumLookup.GetInt(279792))
            Dim dtAllCashFlowsresults As DataTable = App.DataTableFactory.CreateTable()

            ' The result rows are loaded into dtAllCashFlowsresults, which starts empty for each
            ' call.
            _remoteServer.GetDataTable(App.AppSettings.Connection, strq, App.AppSettings.ConnectionStatus, dtAllCashFlowsresults, App.ManifestDataHolder.GetString2(5448))
            ' Items are cleared before refilling, so repeated refreshes do not accumulate
            ' duplicate entries from earlier runs.
            App.ComboItemsClearer.ClearItems(App.ComboItemsProvider.GetItems(CategoryCombo))
            ' A fixed filler item is always added first, so data rows start after it in the combo
            ' list.
            Dim fillerIndex As Integer = App.CodeIndexer.AddItem(App.ComboItemsProvider.GetItems(CategoryCombo), App.ManifestDataHolder.GetString2(410777))

            Dim intIterator2 As Integer = App.EnumLookup.GetInt(279796)
            ' _cellTable is replaced rather than cleared, so any code still holding the old table
            ' sees stale entries.
            _cellTable = App.HashtableFactory.Create()

            ' Each row adds one combo item from one column and one _cellTable entry keyed by a
            ' second column holding a third column's value. If any add throws, the loop stops, the
            ' outer Catch shows the message, and the selection step below is never reached.
            For Each row As DataRow In App.RowCollectionProvider.GetRows(dtAllCashFlowsresults)

                Dim lst As Integer = App.CodeIndexer.AddItem(App.ComboItemsProvider.GetItems(CategoryCombo), App.KeyConverter.ToKey(App.ColumnReader.GetItem(row, App.EnumLookup.GetInt(279800))))
                App.HashAdder.AddEntry(_cellTable, App.KeyConverter.ToKey(App.ColumnReader.GetItem(row, App.EnumLookup.GetInt(279804))), App.KeyConverter.ToKey(App.ColumnReader.GetItem(row, App.EnumLookup.GetInt(279808))))

                intIterator2 = intIterator2 + App.EnumLookup.GetInt(279812)
            Next
            Try
                ' A non-empty cleaned _currentValue means a category was chosen before, so the
                ' combo is set to that value. Otherwise it falls back to a fixed index.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(_currentValue))), "", CBool(App.EnumLookup.GetInt(279816))) <> 0 Then
                    App.ComboTextSetter.SelectValue(CategoryCombo, App.ValueUnwrapper.GetObject(_currentValue))
                Else
                    App.ComboIndexSelector.SetSelectedIndex(CategoryCombo, App.EnumLookup.GetInt(279820))
                End If
            Catch ex As Exception
                ' If restoring the previous value throws, for example because the value is no
                ' longer among the items, a fixed index is selected instead and the error is not
                ' reported.
                App.ComboIndexSelector.SetSelectedIndex(CategoryCombo, App.EnumLookup.GetInt(279824))
            End Try
        Catch ex As Exception
            ' Any failure in the query or the fill is shown to the user as a formatted message,
            ' and the method returns with the combo in whatever state it reached.
            App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(ex))
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Exports node e and its descendants depth-first. A node is skipped, together with its whole
    ''' subtree, when the number read from one of its cells is reported by ExistsInDatabase.
    ''' Children are written before their parent, so the parent's column ends up to the right of its
    ''' children's columns.
    ''' </summary>
    Private Sub ExportTreeNode(e As AdvancedDataGridView.TreeGridNode)
        Try

            Dim f As AdvancedDataGridView.TreeGridNode
            ' The cells are read through a late-bound indexed get with a single argument taken
            ' from EnumLookup, and the value is converted to a number for the database check.
            Dim cells As Object = App.NodeAccessor.GetCells(e)
            Dim cellArgs As Object() = New Object(App.EnumLookup.GetInt(279828) - 1) {}
            cellArgs(App.EnumLookup.GetInt(279832)) = App.EnumLookup.GetInt(279836)
            ' When the check succeeds nothing happens for this node, and because recursion only
            ' occurs in the other branch, none of its children are exported either.
            If ExistsInDatabase(App.NumberConverter.Format(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, cellArgs, Nothing)))) Then

            Else
                If e.HasChildren = True Then
                    f = New AdvancedDataGridView.TreeGridNode
                    ' Each child runs its own ExportTreeNode with its own Try, so an error in one
                    ' child shows a message and the remaining siblings are still exported.
                    For Each f In e.Nodes
                        ExportTreeNode(f)
                    Next
                    ' A parent is written only when its normalized cell text does not contain the
                    ' fixed manifest substring. Its children have already been exported either
                    ' way.
                    If Not App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.EnumLookup.GetInt(279840))))), App.ManifestDataHolder.GetString2(76424)) Then
                        WriteNodeToSheet(e)
                    End If
                Else
                    ' A leaf is always written once it passes the database check; the substring
                    ' test applies only to nodes with children.
                    WriteNodeToSheet(e)
                End If

            End If
        Catch ex As Exception
            ' Errors are shown per node, so a deep tree can raise several messages during one
            ' export.
            App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Writes node e into the current worksheet column and then moves the shared cursors on. Every
    ''' cell is addressed as columnLetter joined with a fixed row suffix, so each node fills one
    ''' column, with its fields in fixed rows. The first of those cells is also styled.
    ''' </summary>
    Private Sub WriteNodeToSheet(e As AdvancedDataGridView.TreeGridNode)
        Try
            Dim columnLetter As String
            ' Above the threshold the index is rebased and a fixed prefix is placed before the
            ' converted letter, producing a longer column name. For threshold T, _columnIndex = T
            ' + 2 gives offset 2 - (the subtracted constant - T), which is then shifted by the
            ' added base before conversion.
            If _columnIndex > App.EnumLookup.GetInt(279844) Then
                Dim offset As Integer = _columnIndex - App.EnumLookup.GetInt(279848)
                columnLetter = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(offset + App.EnumLookup.GetInt(279852))))
            Else
                ' At or below the threshold the index is converted directly into a column name.
                columnLetter = App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(_columnIndex))
            End If

            ' The row object at _rowIndex comes from the worksheet's Rows collection. The member
            ' named by memberName is then set on it with one argument through a late-bound call.
            Dim rowTarget As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetRows(App.SheetAccessor.GetWorksheet(ExcelObj)), _rowIndex, App.ValueUnwrapper.GetObject(Missing.Value))
            Dim memberName As String = App.ManifestDataHolder.GetString2(43724)
            Dim rowArgs As Object() = New Object(App.EnumLookup.GetInt(279856) - 1) {}
            rowArgs(App.EnumLookup.GetInt(279860)) = App.EnumLookup.GetInt(279864)
            ' The two trailing flags are passed straight to the late-bound setter and control how
            ' it handles the argument array and the result. Both come from EnumLookup.
            App.LateComplexSetter.Invoke(rowTarget, Nothing, memberName, rowArgs, Nothing, Nothing, CBool(App.EnumLookup.GetInt(279868)), CBool(App.EnumLookup.GetInt(279872)))

            ' The first field is the node's text from a fixed cell, converted with the VbStrConv
            ' mode and locale from EnumLookup. This same cell is the one styled below.
            App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), App.TextCaseConverter.Convert(App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.EnumLookup.GetInt(279876)))), CType(App.EnumLookup.GetInt(279880), VbStrConv), App.EnumLookup.GetInt(279884)))
            Dim valueArgs As Object() = New Object(App.EnumLookup.GetInt(279888) - 1) {}
            valueArgs(App.EnumLookup.GetInt(279892)) = App.EnumLookup.GetInt(279896)
            ' The second field reads a node cell through the late-bound indexer, so the index
            ' argument goes through valueArgs rather than through e.Cells.
            App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(77933)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(e), valueArgs, Nothing)))
            ' The third field comes from the grid column _columnIndex2, which must be a valid
            ' column index for e.Cells or this Try is abandoned with no message.
            App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(80673)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, _columnIndex2))))
            Dim codeArgs As Object() = New Object(App.EnumLookup.GetInt(279900) - 1) {}
            codeArgs(App.EnumLookup.GetInt(279904)) = App.EnumLookup.GetInt(279908)
            ' The fourth field turns a node cell into a rounded integer code and writes the text
            ' GetColumnText finds for it. An unknown code writes an empty string instead of
            ' failing.
            App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(128674)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), GetColumnText(CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(e), codeArgs, Nothing)))))))
            ' Font size, colour, font name, pattern, vertical alignment and border colour are all
            ' applied to the same first-field cell written above.
            App.RangeFontSizeSetter.SetSize(App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))), App.EnumLookup.GetConstant(279912))
            App.FontColorSetter.SetColor(App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))), App.ManifestDataHolder.GetString2(25327))
            ' The font name depends on whether the converted node text is in _columnList, so
            ' LoadColumnIndexes must run before any export for the first font name to ever be
            ' chosen.
            If App.ListContainsChecker.Contains(_columnList, App.TextCaseConverter.Convert(App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.EnumLookup.GetInt(279920)))), CType(App.EnumLookup.GetInt(279924), VbStrConv), App.EnumLookup.GetInt(279928))) Then
                App.FontApplier.SetName(App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))), App.ManifestDataHolder.GetString2(128697))
            Else
                App.FontApplier.SetName(App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))), App.ManifestDataHolder.GetString2(128682))
            End If
            App.InteriorStyleSetter.SetPattern(App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))), App.ManifestDataHolder.GetString2(43757))
            App.VerticalAlignSetter.SetAlignment(App.AlignmentProvider.GetTarget(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))), CType(App.EnumLookup.GetInt(279932), OWC11.XlVAlign))
            App.BorderColorSetter.SetColor(App.BordersProvider.GetBorders(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))), App.ColorFactory4.FromRgb(App.EnumLookup.GetInt(279936), App.EnumLookup.GetInt(279940), App.EnumLookup.GetInt(279944)))
            ' Both cursors advance after every node. The next call therefore writes into the next
            ' column and sets its member on the next row object.
            _columnIndex = _columnIndex + App.EnumLookup.GetInt(279948)
            _rowIndex = _rowIndex + App.EnumLookup.GetInt(279952)

            ' columnLetter still holds the column just written. If its cell in a fixed row equals
            ' the manifest value, a number format is applied down that column.
            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.IndexFormatter.ToText(App.EnumLookup.GetInt(279956))), App.ValueUnwrapper.GetObject(Missing.Value))))), App.ManifestDataHolder.GetString2(134400), CBool(App.EnumLookup.GetInt(279960))) = 0 Then
                ' Formatting runs from the start row up to AppSettings.ScrollOffsetY. If that
                ' setting is below the start row, no cells are formatted.
                For rowNumber As Integer = App.EnumLookup.GetInt(279964) To App.AppSettings.ScrollOffsetY Step App.EnumLookup.GetInt(279968)

                    App.NumberFormatSetter.ApplyFormat(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(columnLetter, App.IndexFormatter.ToText(rowNumber)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ManifestDataHolder.GetString2(6098))
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns display text for code e by selecting rows in one table of _dataSet that match a
    ''' filter built from a fixed fragment and the boxed code. It takes one element of the selection
    ''' and reads a fixed column.
    ''' </summary>
    Private Function GetColumnText(e As Integer) As String
        Try
            ' The value is cleaned through SessionState and normalized before it is returned, so
            ' callers always get text and never a raw database value.
            Return App.TextConverter.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.EnumLookup.GetInt(279972)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.Box(e)))(App.EnumLookup.GetInt(279976)), App.ManifestDataHolder.GetString2(79519)))))
        Catch ex As Exception
            ' Any exception during the lookup yields an empty string, so WriteNodeToSheet writes a
            ' blank cell instead of stopping the node.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Runs a scalar query keyed by e and returns one configured flag when the query yields a value
    ''' and the other flag when it yields Nothing.
    ''' </summary>
    Private Function ExistsInDatabase(e As Double) As Boolean
        Try

            ' The connection is reinitialised on each call, and ExportTreeNode calls this once per
            ' visited node.
            _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.EnumLookup.GetInt(279980))

            ' The query text is the fixed prefix, e formatted as text, and a fixed suffix, joined
            ' in that order.
            Dim Strq As String = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(410794), App.DoubleFormatter.ToText(e), App.ManifestDataHolder.GetString2(410877))
            ' Only a Nothing result, after unwrapping, selects the second flag; any other returned
            ' object selects the first.
            If Not App.ValueUnwrapper.GetObject(_remoteServer.executeScalarNew(App.AppSettings.Connection, Strq, App.AppSettings.ConnectionStatus, Nothing)) Is Nothing Then
                Return CBool(App.EnumLookup.GetInt(279984))
            Else
                Return CBool(App.EnumLookup.GetInt(279988))
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Walks the worksheet's Columns collection from a start index up to AppSettings.ScrollOffsetY
    ''' and sets one named member to an empty string on each column object. The variable names say
    ''' rows, but the collection read is columns.
    ''' </summary>
    Private Sub ClearWorksheets()
        Try
            Dim rowNumber As Integer
            ' The Try wraps the whole loop, so the first failure ends the loop and the remaining
            ' columns are left unchanged without any message.
            For rowNumber = App.EnumLookup.GetInt(279992) To App.AppSettings.ScrollOffsetY Step App.EnumLookup.GetInt(280012)
                ' Each column object is fetched by number through the COM item accessor, with
                ' Missing for the optional argument.
                Dim rowTarget As Object = App.ComInvoker.GetItem(App.SheetColumnsGetter.GetColumns(App.SheetAccessor.GetWorksheet(ExcelObj)), rowNumber, App.ValueUnwrapper.GetObject(Missing.Value))
                Dim memberName As String = App.ManifestDataHolder.GetString2(6338)
                Dim rowArgs As Object() = New Object(App.EnumLookup.GetInt(279996) - 1) {}
                rowArgs(App.EnumLookup.GetInt(280000)) = ""
                ' The empty string in the single argument slot is the value given to the named
                ' member on each column.
                App.LateComplexSetter.Invoke(rowTarget, Nothing, memberName, rowArgs, Nothing, Nothing, CBool(App.EnumLookup.GetInt(280004)), CBool(App.EnumLookup.GetInt(280008)))
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens a new RemoteServer, runs one of two scalar queries keyed by e and _scaleFactor, and
    ''' updates _fillIndex when the result passes a threshold. It returns _fillIndex in either case.
    ''' </summary>
    Private Function QueryResultValue(e As Double) As Double
        ' A new instance replaces _remoteServer on every call, and RefreshCategories and
        ' ExistsInDatabase later use this instance.
        _remoteServer = New RemoteClass.RemoteServer
        _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.EnumLookup.GetInt(280016))
        Dim Strq As String
        ' When _isDirty is set and _cachedText holds a value, the first query template is used;
        ' otherwise the second. Both place e, the same fixed fragment and _scaleFactor in the same
        ' positions.
        If _isDirty And _cachedText IsNot Nothing Then
            Strq = App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(410920), App.DoubleFormatter.ToText(e), App.ManifestDataHolder.GetString2(410717), App.DoubleFormatter.ToText(_scaleFactor))
        Else
            Strq = App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(411037), App.DoubleFormatter.ToText(e), App.ManifestDataHolder.GetString2(410717), App.DoubleFormatter.ToText(_scaleFactor))
        End If
        ' There is no Try here, so a failed connection or query, or a result too large for CInt,
        ' propagates to the caller.
        Dim result As Integer = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(_remoteServer.executeScalarNew(App.AppSettings.Connection, Strq, App.AppSettings.ConnectionStatus, Nothing))))))

        ' Only results above the threshold replace _fillIndex; the conversion through Double keeps
        ' the integer unchanged.
        If (result > App.EnumLookup.GetInt(280020)) Then
            _fillIndex = CInt(App.IntegerConverter.Round(App.DoubleConverter.ToDouble(result)))
        End If

        ' Returns the previous _fillIndex when the new result did not pass the threshold. For
        ' example, if _fillIndex was 7 and the query gives a value not above the threshold, 7 is
        ' returned again.
        Return _fillIndex
    End Function
End Class
